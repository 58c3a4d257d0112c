' Main MDI window that connects on load, builds its menus and a docked side panel, and opens every
' work form as a docked child. Load sets the caption, calls Conectar, resets permissions, loads
' the layout and shows Dock_Mestres, then online shows the F_SubInici login dialog modally and
' closes the window if no user is left set. ActivarMenu is the single switch for menu state (all
' off, offline, or online by permission), and PermisosDocks copies each menu item's Enabled onto
' its matching Dock_Mestres item. Each menu handler creates a new form, hands it
' GalriVio.M_Principal.AZ_5333883349634344 where it has that member, sets MyCaller to this window,
' shows it in DP and then makes it an MDI child. Closing closes the children and the dock panel
' and then calls Desconectar.
Partial Public Class F_Principal
    Implements MelviTor.M_Interfaces.IForms, MelviTor.M_Interfaces.IForms_TT, Dependencies.I_Principal

    ''' <summary>
    ''' Close raises FormClosing, so exiting from the menu goes through the same cleanup as closing
    ''' the window any other way.
    ''' </summary>
    Friend Sub M_Exit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_Exit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every close path, including the Close call in Load's Catch, so after a failed load
    ''' Desconectar is called here as well as in that Catch.
    ''' </summary>
    Private Sub F_Principal_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing

        Dim frmChild As Form

        ' MdiChildren returns an array, so closing children inside the loop does not change the
        ' sequence being walked.
        For Each frmChild In Me.MdiChildren
            frmChild.Close()
        Next

        ' The field is created with the form, so it is set on every normal path; Close then
        ' Dispose releases the panel together with this window.
        If Not Dock_Mestres Is Nothing Then
            Dock_Mestres.Close()
            Dock_Mestres.Dispose()
        End If

        MelviTor.M_Connexio.Desconectar()

    End Sub

    ''' <summary>
    ''' Created when this form is constructed, before Load, so ActivarMenu and PermisosDocks can use
    ''' it from the first ActivarMenu(True) call; only this one instance is shown, in
    ''' Carregar_Panels.
    ''' </summary>
    Dim Dock_Mestres As New F_Dock_Mestres

    Private Sub F_Principal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Try
            ' Rutina is also the caption of the error box in the Catch below, so it is set before
            ' anything that can throw.
            MelviTor.M_Forms.Rutina = "GalriVio by ZALTAREX 1.23"
            MelviTor.M_Connexio.Conectar()
            ' OFFLINE is read only after Conectar and decides both the caption marker here and the
            ' menu state below.
            If MelviTor.M_Connexio.OFFLINE Then
                Me.Text = "GalriVio by ZALTAREX 1.23 [OFFLINE]"
            Else
                Me.Text = "GalriVio by ZALTAREX 1.23"
            End If

            ' Everything except languages starts disabled, and every area without permission (offline
            ' no login fills them). Offline, the second call enables only M_ExeConsultes. Online, the
            ' menus stay disabled here until ActivarMenu(False) is called after login.
            MelviTor.M_Permisos.InicialitzarPermisos()
            Me.ActivarMenu(True)
            If MelviTor.M_Connexio.OFFLINE Then
                Me.ActivarMenu(False)
            End If

            MelviTor.M_Forms.Carregar_Form(Me, Nothing)
            ' Shows Dock_Mestres inside DP before the DP flags below are set.
            Me.Carregar_Panels()

            ' AmpladaPantalla and AlcadaPantalla are read after Carregar_Form, so this line must stay below that call.
            Me.MinimumSize = New System.Drawing.Size(MelviTor.M_Forms.AmpladaPantalla, MelviTor.M_Forms.AlcadaPantalla)
            ' The tooltip and dock panel are published through the IForms_TT and I_Principal
            ' interfaces, so code that receives this window as an interface can reach them without
            ' this class.
            Me.ControlToolTip = Me.TT
            Me.DPanel = Me.DP
            Me.DP.Visible = True
            ' Users cannot drag or nest panes into new docking positions; the layout stays as the
            ' code sets it.
            Me.DP.AllowEndUserDocking = False
            Me.DP.AllowEndUserNestedDocking = False

            ' Online only: the login dialog blocks until it closes, and MyCaller gives it this
            ' window. For example, if it closes with U_USUARI still empty, Len returns 0, the
            ' exception is thrown, and the Catch shows it, disconnects and closes the window.
            If MelviTor.M_Connexio.OFFLINE = False Then
                Dim FF As New F_SubInici
                FF.MyCaller = Me
                FF.ShowDialog()
                If Len(MelviTor.M_Permisos.U_USUARI) = 0 Then
                    Throw New Exception("You must log in with your credentials!")
                Else
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor

                End If


            End If

        Catch ex As Exception
            ' ex.ToString already contains the message and stack trace, so the message appears
            ' twice in the box.
            MessageBox.Show(ex.ToString + " - " + ex.Message, MelviTor.M_Forms.Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            MelviTor.M_Connexio.Desconectar()
            ' Close from inside Load raises FormClosing, which closes any children and the dock
            ' panel and calls Desconectar a second time.
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Shows the panel inside DP first, then switches it to left auto-hide, so it collapses to a
    ''' tab on the left edge that opens on hover.
    ''' </summary>
    Private Sub Carregar_Panels()

        Me.Dock_Mestres.Show(Me.DP)
        Me.Dock_Mestres.DockState = WeifenLuo.WinFormsUI.Docking.DockState.DockLeftAutoHide

    End Sub

    ''' <summary>
    ''' Friend, so code in this assembly can hide or show the main window.
    ''' </summary>
    Friend Sub FerloVisible(ByVal ARG As Boolean)

        Me.Visible = ARG

    End Sub

    ''' <summary>
    ''' Same pattern as the other openers: a new F_Help on each click, shown in DP and then made an
    ''' MDI child, so it is closed with the other children when this window closes.
    ''' </summary>
    Private Sub M_Ajuda_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_Ajuda.Click

        Dim F1 As New F_Help
        F1.Show(Me.DP)
        F1.MdiParent = Me

    End Sub

    ''' <summary>
    ''' True for any F_Principal instance, not only this one; Nothing gives False because TypeOf is
    ''' false for a null reference.
    ''' </summary>
    Public Function Classe_F_Principal(ByVal Formulari As System.Windows.Forms.Form) As Boolean Implements Dependencies.I_Principal.Classe_F_Principal
        If TypeOf Formulari Is GalriVio.F_Principal Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' These IForms members are empty here; this window's permission state is applied through
    ''' ActivarMenu instead.
    ''' </summary>
    Public Sub AplicarPermisos() Implements MelviTor.M_Interfaces.IForms.AplicarPermisos

    End Sub

    Public Sub Finalitzar() Implements MelviTor.M_Interfaces.IForms.Finalitzar

    End Sub

    Public Sub Guardar(ByVal Registre As System.Data.DataRow) Implements MelviTor.M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements MelviTor.M_Interfaces.IForms.Refrescar

    End Sub

    ''' <summary>
    ''' True turns everything off except languages; False enables by DictPermisos online, or only
    ''' query execution offline. Online, a key whose value is "X" disables its items and any other
    ''' value enables them, e.g. P_CONFIG = "X" gives M_Config.Enabled = False. Some keys drive
    ''' several items: P_FACTURES (Factures, Consums), P_LECTURES (Lectures_CC, Consums_CC),
    ''' P_LECTURESSUB (both CE items), P_CONSULTES (five query items).
    ''' </summary>
    Public Sub ActivarMenu(ByVal Inici As Boolean) Implements Dependencies.I_Principal.ActivarMenu

        If Inici = True Then

            ' Start or logged-out state: no user switching, no dock panel, and every working menu
            ' off, so nothing can open before a login.
            Me.M_CanviUsuari.Enabled = False

            Me.M_Idiomes.Enabled = True
            Me.Dock_Mestres.Enabled = False

            Me.M_Config.Enabled = False
            Me.M_Usuaris.Enabled = False
            Me.M_Perfils.Enabled = False
            Me.M_Tipus.Enabled = False
            Me.M_Grups.Enabled = False
            Me.M_Titulars.Enabled = False
            Me.M_Rutes.Enabled = False
            Me.M_Ambits.Enabled = False
            Me.M_POLISSES.Enabled = False


            Me.M_Factures.Enabled = False
            Me.M_Consums.Enabled = False

            Me.M_Lectures_CC.Enabled = False
            Me.M_Consums_CC.Enabled = False


            Me.M_Relacions.Enabled = False
            Me.M_Comptadors.Enabled = False
            Me.M_Tipus_Inst.Enabled = False
            Me.M_Inst.Enabled = False

            Me.M_CE_LECTURES.Enabled = False
            Me.M_CE_CONSUMS.Enabled = False

            Me.M_Connexions.Enabled = False
            Me.M_Criteris.Enabled = False
            Me.M_ConsultesM.Enabled = False
            Me.M_Agrupacions.Enabled = False
            Me.M_ExeConsultes.Enabled = False


        Else
            ' Offline there are no permissions to read, so the state matches the Inici branch
            ' except that M_ExeConsultes is enabled.
            If MelviTor.M_Connexio.OFFLINE = True Then
                Me.M_CanviUsuari.Enabled = False

                Me.M_Idiomes.Enabled = True
                Me.Dock_Mestres.Enabled = False

                Me.M_Config.Enabled = False
                Me.M_Usuaris.Enabled = False
                Me.M_Perfils.Enabled = False
                Me.M_Tipus.Enabled = False
                Me.M_Grups.Enabled = False
                Me.M_Titulars.Enabled = False
                Me.M_Rutes.Enabled = False
                Me.M_Ambits.Enabled = False
                Me.M_POLISSES.Enabled = False


                Me.M_Factures.Enabled = False
                Me.M_Consums.Enabled = False

                Me.M_Lectures_CC.Enabled = False
                Me.M_Consums_CC.Enabled = False

                Me.M_Relacions.Enabled = False
                Me.M_Comptadors.Enabled = False
                Me.M_Tipus_Inst.Enabled = False
                Me.M_Inst.Enabled = False

                Me.M_CE_LECTURES.Enabled = False
                Me.M_CE_CONSUMS.Enabled = False

                Me.M_Connexions.Enabled = False
                Me.M_Criteris.Enabled = False
                Me.M_ConsultesM.Enabled = False
                Me.M_Agrupacions.Enabled = False
                Me.M_ExeConsultes.Enabled = True

            Else

                ' Change-user and languages are always available once logged in online; the dock
                ' panel is enabled at the end of this branch.
                Me.M_CanviUsuari.Enabled = True

                Me.M_Idiomes.Enabled = True

                ' IIf evaluates both arguments and returns Object, which is converted to Boolean
                ' on assignment.
                Me.M_Config.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_CONFIG") = "X", False, True)
                Me.M_Usuaris.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_USUARIS") = "X", False, True)
                Me.M_Perfils.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_PERFILS") = "X", False, True)
                Me.M_Tipus.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_TIPUS") = "X", False, True)
                Me.M_Grups.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_GRUPS") = "X", False, True)
                Me.M_Titulars.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_TITULARS") = "X", False, True)
                Me.M_Rutes.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_RUTES") = "X", False, True)
                Me.M_Ambits.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_AMBITS") = "X", False, True)
                Me.M_POLISSES.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_POLISSES") = "X", False, True)

                Me.M_Factures.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_FACTURES") = "X", False, True)
                Me.M_Consums.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_FACTURES") = "X", False, True)

                Me.M_Lectures_CC.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_LECTURES") = "X", False, True)
                Me.M_Consums_CC.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_LECTURES") = "X", False, True)

                Me.M_Relacions.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_RELACIONS") = "X", False, True)
                Me.M_Comptadors.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_COMPTADORS") = "X", False, True)
                Me.M_Tipus_Inst.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_TIPUS_INST") = "X", False, True)
                Me.M_Inst.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_INST") = "X", False, True)

                Me.M_CE_LECTURES.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_LECTURESSUB") = "X", False, True)
                Me.M_CE_CONSUMS.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_LECTURESSUB") = "X", False, True)

                Me.M_Connexions.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_CONSULTES") = "X", False, True)
                Me.M_Criteris.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_CONSULTES") = "X", False, True)
                Me.M_ConsultesM.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_CONSULTES") = "X", False, True)
                Me.M_Agrupacions.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_CONSULTES") = "X", False, True)
                Me.M_ExeConsultes.Enabled = IIf(MelviTor.M_Permisos.DictPermisos("P_CONSULTES") = "X", False, True)

                Me.Dock_Mestres.Enabled = True
            End If

        End If
        ' Called after every branch, so each dock item always ends up with the same Enabled as its
        ' menu item.
        PermisosDocks()

    End Sub

    Private Sub M_Catala_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_Catala.Click

        ' All three language items only differ in the Eidiomes value passed to
        ' M_Menus.CanviIdiomaUsuari.
        M_Menus.CanviIdiomaUsuari(MelviTor.M_Comuns.Eidiomes.CATALA)

    End Sub

    Private Sub M_Castella_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_Castella.Click

        M_Menus.CanviIdiomaUsuari(MelviTor.M_Comuns.Eidiomes.CASTELLA)

    End Sub

    Private Sub M_Angles_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_Angles.Click

        M_Menus.CanviIdiomaUsuari(MelviTor.M_Comuns.Eidiomes.ANGLES)

    End Sub

    ''' <summary>
    ''' Order matters: open forms are closed and permissions reset before ActivarMenu(True) disables
    ''' the menus, and U_USUARI is cleared before the login dialog opens. Unlike Load, nothing is
    ''' checked after the dialog, so if it closes without a login the window stays open with the
    ''' menus disabled.
    ''' </summary>
    Private Sub M_CanviUsuari_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles M_CanviUsuari.Click
        MelviTor.M_Forms.TancarFormularis(Me)
        MelviTor.M_Permisos.InicialitzarPermisos()
        Me.ActivarMenu(True)
        MelviTor.M_Permisos.U_USUARI = ""
        Dim FF As New F_SubInici
        FF.MyCaller = Me
        FF.ShowDialog()

    End Sub

    ''' <summary>
    ''' Auto-implemented; Load sets it to TT.
    ''' </summary>
    Public Property ControlToolTip() As System.Windows.Forms.ToolTip Implements MelviTor.M_Interfaces.IForms_TT.ControlToolTip

    Private _DP_I As WeifenLuo.WinFormsUI.Docking.DockPanel

    ''' <summary>
    ''' Load sets this to DP, the same panel every child form is shown in.
    ''' </summary>
    Public Property DPanel() As WeifenLuo.WinFormsUI.Docking.DockPanel Implements Dependencies.I_Principal.DPanel
        Get
            Return _DP_I
        End Get
        Set(ByVal value As WeifenLuo.WinFormsUI.Docking.DockPanel)
            _DP_I = value
        End Set
    End Property

    ''' <summary>
    ''' Each click creates a new instance, so repeated clicks open several windows. Show(Me.DP)
    ''' docks the form before MdiParent is set, and MyCaller gives the form a reference back to this
    ''' window.
    ''' </summary>
    Friend Sub M_Connexions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Connexions.Click
        Dim Forma As New ConsultesSQL.F_ConnexioSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_ConsultesM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_ConsultesM.Click
        Dim Forma As New ConsultesSQL.F_ConsultesSqlMF
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_ExeConsultes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_ExeConsultes.Click
        Dim Forma As New ConsultesSQL.F_ConsultesExecMF
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Refresh repaints at once and DoEvents processes pending messages, so the status text shows
    ''' while long work runs on the UI thread; DoEvents can also run other queued handlers, such as
    ''' menu clicks, during that call.
    ''' </summary>
    Public Sub Text_SS(ByVal Text As String) Implements Dependencies.I_Principal.Text_SS
        Me.SS_LABEL.Text = Text
        Me.Refresh()
        Application.DoEvents()
    End Sub

    Friend Sub M_Usuaris_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Usuaris.Click
        Dim Forma As New Usuaris.F_UsuarisM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_Perfils_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Perfils.Click
        Dim Forma As New Perfils.F_PerfilsM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    ''' <summary>
    ''' A one-to-one mirror: each dock item copies the Enabled of the menu item with the same role,
    ''' so permissions are set in ActivarMenu only.
    ''' </summary>
    Private Sub PermisosDocks()

        Me.Dock_Mestres.M_CONFIG_D.Enabled = Me.M_Config.Enabled
        Me.Dock_Mestres.M_UsuarisD.Enabled = Me.M_Usuaris.Enabled
        Me.Dock_Mestres.M_PerfilsD.Enabled = Me.M_Perfils.Enabled

        Me.Dock_Mestres.M_TipusD.Enabled = Me.M_Tipus.Enabled
        Me.Dock_Mestres.M_GrupsD.Enabled = Me.M_Grups.Enabled
        Me.Dock_Mestres.M_TitularsD.Enabled = Me.M_Titulars.Enabled
        Me.Dock_Mestres.M_RUTES_D.Enabled = Me.M_Rutes.Enabled

        Me.Dock_Mestres.M_AMBITS_D.Enabled = Me.M_Ambits.Enabled
        Me.Dock_Mestres.M_POLISSES_D.Enabled = Me.M_POLISSES.Enabled
        Me.Dock_Mestres.M_FACTURES_D.Enabled = Me.M_Factures.Enabled
        Me.Dock_Mestres.M_CONSUMS_D.Enabled = Me.M_Consums.Enabled
        Me.Dock_Mestres.M_Lectures_CC_D.Enabled = Me.M_Lectures_CC.Enabled
        Me.Dock_Mestres.M_Consums_CC_D.Enabled = Me.M_Consums_CC.Enabled
        Me.Dock_Mestres.M_RelacionsD.Enabled = Me.M_Relacions.Enabled
        Me.Dock_Mestres.M_Tipus_InstD.Enabled = Me.M_Tipus_Inst.Enabled
        Me.Dock_Mestres.M_ComptadorsD.Enabled = Me.M_Comptadors.Enabled
        Me.Dock_Mestres.M_INSTD.Enabled = Me.M_Inst.Enabled

        Me.Dock_Mestres.M_CE_LECTURES_D.Enabled = Me.M_CE_LECTURES.Enabled
        Me.Dock_Mestres.M_CE_CONSUMS_D.Enabled = Me.M_CE_CONSUMS.Enabled

        Me.Dock_Mestres.M_ConnexionsD.Enabled = Me.M_Connexions.Enabled
        Me.Dock_Mestres.M_CRITERIS_D.Enabled = Me.M_Criteris.Enabled
        Me.Dock_Mestres.M_ConsultesD.Enabled = Me.M_ConsultesM.Enabled
        Me.Dock_Mestres.M_AgrupacionsD.Enabled = Me.M_Agrupacions.Enabled
        Me.Dock_Mestres.M_ExeConsultes_D.Enabled = Me.M_ExeConsultes.Enabled


    End Sub

    ''' <summary>
    ''' Unlike the other openers, this form is from this assembly and gets no AZ_5333883349634344
    ''' value.
    ''' </summary>
    Friend Sub M_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Config.Click
        Dim Forma As New GalriVio.F_PConfigMFS
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_Agrupacions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Agrupacions.Click
        Dim Forma As New ConsultesSQL.F_AgrupacionsMF
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub
    Friend Sub M_Ambits_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Ambits.Click
        Dim Forma As New Ambits.F_AmbitsM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_POLISSES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_POLISSES.Click
        Dim Forma As New Ambits.F_PolissesSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_Factures_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Factures.Click
        Dim Forma As New Consums.F_FacturesSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_Consums_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Consums.Click
        Dim Forma As New Consums.F_ConsumsSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        ' Only some openers set VINC to "MENU" before showing the form; M_Factures, M_Rutes and
        ' the query forms do not.
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_Tipus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Tipus.Click
        Dim Forma As New Catalegs.F_TipusM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_Grups_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Grups.Click
        Dim Forma As New Catalegs.F_GrupsM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    Friend Sub M_Titulars_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Titulars.Click
        Dim Forma As New Catalegs.F_TitularsM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me

    End Sub

    Friend Sub M_Relacions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Relacions.Click
        Dim Forma As New Catalegs.F_RelacionsM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me

    End Sub

    Friend Sub M_Comptadors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Comptadors.Click
        Dim Forma As New Ambits.F_ComptadorsSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me

    End Sub
    Friend Sub M_Tipus_Inst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Tipus_Inst.Click
        Dim Forma As New Catalegs.F_Tipus_InstM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me

    End Sub

    Friend Sub M_Inst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Inst.Click
        Dim Forma As New Ambits.F_InstSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.VINC = "MENU"
        Forma.Show(Me.DP)
        Forma.MdiParent = Me

    End Sub

    Friend Sub M_Criteris_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Criteris.Click
        Dim Forma As New ConsultesSQL.F_CriterisMF
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me

    End Sub

    ''' <summary>
    ''' P_LECTURESSUB gates this and M_CE_CONSUMS together, so both openers are always enabled or
    ''' disabled as a pair.
    ''' </summary>
    Friend Sub M_CE_LECTURES_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_CE_LECTURES.Click
        Dim Forma As New ConsumsSubs.F_GrupLecturesSubSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me

    End Sub

    Friend Sub M_CE_CONSUMS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_CE_CONSUMS.Click
        Dim Forma As New ConsumsSubs.F_LecturesSubConsumsSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Same opener pattern as M_Tipus_Click but without setting VINC.
    ''' </summary>
    Friend Sub M_Rutes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles M_Rutes.Click
        Dim Forma As New Catalegs.F_RutesM
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    ''' <summary>
    ''' P_LECTURES enables this and M_Consums_CC together; their dock counterparts follow through
    ''' PermisosDocks.
    ''' </summary>
    Friend Sub M_Lectures_CC_Click(sender As System.Object, e As System.EventArgs) Handles M_Lectures_CC.Click
        Dim Forma As New Consums.F_GrupLecturesSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

    ''' <summary>
    ''' Last opener; like the others it is wired by Handles and follows the Enabled state set in
    ''' ActivarMenu.
    ''' </summary>
    Friend Sub M_Consums_CC_Click(sender As System.Object, e As System.EventArgs) Handles M_Consums_CC.Click
        Dim Forma As New Consums.F_LecturesConsumsSel
        Forma.AZ_5333883349634344 = GalriVio.M_Principal.AZ_5333883349634344
        Forma.MyCaller = Me
        Forma.Show(Me.DP)
        Forma.MdiParent = Me
    End Sub

End Class
