' Dockable menu form that does no work of its own: each menu item's Click handler passes its
' sender and event args unchanged to a matching public handler on F_Principal, so the actual
' action is performed there. On load, the form's control texts are filled in by
' Carregar_Texts_Form. The four IForms members have empty bodies, so calling them through the
' interface has no effect on this form.
Imports MelviTor.M_Forms
Public Class F_Dock_Mestres
    Implements MelviTor.M_Interfaces.IForms

    ''' <summary>
    ''' Nothing is enabled, disabled or hidden here, so every menu item stays as it was designed.
    ''' </summary>
    Public Sub AplicarPermisos() Implements MelviTor.M_Interfaces.IForms.AplicarPermisos

    End Sub

    Public Sub Finalitzar() Implements MelviTor.M_Interfaces.IForms.Finalitzar

    End Sub

    ''' <summary>
    ''' Registre is ignored, so any row passed in is neither read nor stored.
    ''' </summary>
    Public Sub Guardar(Registre As DataRow) Implements MelviTor.M_Interfaces.IForms.Guardar

    End Sub

    ''' <summary>
    ''' Has no effect, so this form's menu does not change after it has loaded.
    ''' </summary>
    Public Sub Refrescar() Implements MelviTor.M_Interfaces.IForms.Refrescar

    End Sub

    Private Sub M_Exit_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Exit_D.Click
        ' Closes F_Principal, not this dock, so Exit here behaves like exiting the main form.
        F_Principal.Close()
    End Sub

    Private Sub M_ExeConsultes_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_ExeConsultes_D.Click
        ' The target handler receives this dock's menu item as sender, not an item of its own, and
        ' the same holds for every forwarder below.
        F_Principal.M_ExeConsultes_Click(sender, e)
    End Sub
    Private Sub M_UsuarisD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_UsuarisD.Click
        F_Principal.M_Usuaris_Click(sender, e)
    End Sub

    Private Sub M_PerfilsD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_PerfilsD.Click
        F_Principal.M_Perfils_Click(sender, e)
    End Sub

    Private Sub M_ConnexionsD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_ConnexionsD.Click
        F_Principal.M_Connexions_Click(sender, e)
    End Sub

    Private Sub M_ConsultesD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_ConsultesD.Click
        ' ConsultesD goes to M_ConsultesM_Click, which is a different handler from
        ' M_ExeConsultes_Click above, so the two query entries must stay wired separately.
        F_Principal.M_ConsultesM_Click(sender, e)
    End Sub

    Private Sub M_CONFIG_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_CONFIG_D.Click
        F_Principal.M_Config_Click(sender, e)
    End Sub

    Private Sub M_AgrupacionsD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_AgrupacionsD.Click
        F_Principal.M_Agrupacions_Click(sender, e)
    End Sub

    Private Sub M_POLISSES_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_POLISSES_D.Click
        F_Principal.M_POLISSES_Click(sender, e)
    End Sub

    Private Sub M_AMBITS_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_AMBITS_D.Click
        F_Principal.M_Ambits_Click(sender, e)
    End Sub

    Private Sub M_FACTURES_D_Click(sender As System.Object, e As System.EventArgs) Handles M_FACTURES_D.Click
        F_Principal.M_Factures_Click(sender, e)
    End Sub

    Private Sub M_CONSUMS_D_Click(sender As System.Object, e As System.EventArgs) Handles M_CONSUMS_D.Click
        F_Principal.M_Consums_Click(sender, e)
    End Sub
    Private Sub F_Dock_Mestres_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Receives the whole form, so the texts of all the menu items are set once, before the
        ' form is first shown.
        Carregar_Texts_Form(Me)
    End Sub

    Private Sub M_TipusD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_TipusD.Click
        F_Principal.M_Tipus_Click(sender, e)
    End Sub

    Private Sub M_GrupsD_Click(sender As System.Object, e As System.EventArgs) Handles M_GrupsD.Click
        F_Principal.M_Grups_Click(sender, e)
    End Sub

    Private Sub M_TitularsD_Click(sender As System.Object, e As System.EventArgs) Handles M_TitularsD.Click
        F_Principal.M_Titulars_Click(sender, e)
    End Sub

    Private Sub M_RelacionsD_Click(sender As System.Object, e As System.EventArgs) Handles M_RelacionsD.Click
        F_Principal.M_Relacions_Click(sender, e)
    End Sub

    Private Sub M_ComptadorsD_Click(sender As System.Object, e As System.EventArgs) Handles M_ComptadorsD.Click
        F_Principal.M_Comptadors_Click(sender, e)
    End Sub

    Private Sub M_Tipus_InstD_Click(sender As System.Object, e As System.EventArgs) Handles M_Tipus_InstD.Click
        ' Tipus_Inst and INST below go to two different handlers, M_Tipus_Inst_Click and
        ' M_Inst_Click.
        F_Principal.M_Tipus_Inst_Click(sender, e)
    End Sub

    Private Sub M_INSTD_Click(sender As System.Object, e As System.EventArgs) Handles M_INSTD.Click
        F_Principal.M_Inst_Click(sender, e)
    End Sub

    Private Sub M_CRITERIS_D_Click(sender As System.Object, e As System.EventArgs) Handles M_CRITERIS_D.Click
        F_Principal.M_Criteris_Click(sender, e)
    End Sub

    Private Sub M_CE_LECTURES_D_Click(sender As System.Object, e As System.EventArgs) Handles M_CE_LECTURES_D.Click
        ' The CE_ pair here and below forwards to the CE_ handlers, not to the M_Consums_Click
        ' handler used by M_CONSUMS_D.
        F_Principal.M_CE_LECTURES_Click(sender, e)
    End Sub

    Private Sub M_CE_CONSUMS_D_Click(sender As System.Object, e As System.EventArgs) Handles M_CE_CONSUMS_D.Click
        F_Principal.M_CE_CONSUMS_Click(sender, e)
    End Sub

    Private Sub M_RUTES_D_Click(sender As System.Object, e As System.EventArgs) Handles M_RUTES_D.Click
        F_Principal.M_Rutes_Click(sender, e)
    End Sub

    Private Sub M_Lectures_CC_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Lectures_CC_D.Click
        ' Lectures_CC and Consums_CC go to their own _CC handlers, separate from the CE_ handlers
        ' above.
        F_Principal.M_Lectures_CC_Click(sender, e)
    End Sub

    Private Sub M_Consums_CC_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Consums_CC_D.Click
        F_Principal.M_Consums_CC_Click(sender, e)
    End Sub

End Class
