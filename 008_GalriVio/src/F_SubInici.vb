Imports MelviTor.M_Connexio
Imports MelviTor.M_Forms
Imports MelviTor.M_Permisos

''' <summary>
''' Login: the user name and password are checked against USUARIS; the user's language and the
''' permissions of the user's profile (PERFILSCAP) are taken and the menus of MyCaller enabled.
''' Closed without a login, U_USUARI stays empty.
''' </summary>
Public Class F_SubInici
    Implements MelviTor.M_Interfaces.IForms

    Public MyCaller As Form

    Private Sub F_SubInici_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar_Form(Me, Nothing)
    End Sub

    ' Mono makes the active window the Owner of a dialog (this one, and the message boxes shown over it) and,
    ' when such a form is collected undisposed, goes back to its owner from the finalizer thread, which can end
    ' the program: once closed, this dialog keeps no such links.
    Private Sub F_SubInici_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        For Each Missatge As Form In Me.OwnedForms
            Missatge.Dispose()
        Next
        Me.Owner = Nothing
    End Sub

    Private Sub B_Acceptar_Click(sender As Object, e As EventArgs) Handles B_ACCEPTAR.Click

        Dim cmdDB As OleDb.OleDbCommand
        Dim rs As OleDb.OleDbDataReader

        If Len(Trim(TXT_USUARI.Text)) = 0 Or Len(TXT_CONTRASENYA.Text) = 0 Then
            MessageBox.Show(MSG(1), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        cmdDB = BD.CreateCommand
        cmdDB.CommandText = "SELECT USUARIS.*, PERFILSCAP.* FROM USUARIS LEFT JOIN PERFILSCAP ON USUARIS.PERFIL_USU = PERFILSCAP.CODI_PERC WHERE USUARIS.NOM_USU = ?"
        cmdDB.Parameters.AddWithValue("?", Trim(TXT_USUARI.Text))
        rs = cmdDB.ExecuteReader
        ' The password is compared here, case-sensitively
        If Not rs.Read() OrElse rs("CONTRASENYA_USU").ToString <> TXT_CONTRASENYA.Text Then
            rs.Close()
            MessageBox.Show(MSG(2), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            TXT_CONTRASENYA.Text = ""
            TXT_CONTRASENYA.Focus()
            Exit Sub
        End If

        ' No profile (or no value): the area stays "X"
        InicialitzarPermisos()
        For Each Clau As String In DictPermisos.Keys.ToList
            If Not IsDBNull(rs(Clau)) Then DictPermisos(Clau) = rs(Clau)
        Next
        U_USUARI = rs("NOM_USU").ToString
        U_CODI = rs("CODI_USU").ToString
        U_IDIOMA = rs("IDIOMA_USU")
        V_Language = U_IDIOMA
        rs.Close()

        CType(MyCaller, Dependencies.I_Principal).ActivarMenu(False)
        ' Texts of the open windows in the user's language, that language ticked and the user on the menu
        M_Menus.CanviIdiomaUsuari(U_IDIOMA)
        Me.Close()

    End Sub

    Public Sub AplicarPermisos() Implements MelviTor.M_Interfaces.IForms.AplicarPermisos

    End Sub

    Public Sub Finalitzar() Implements MelviTor.M_Interfaces.IForms.Finalitzar

    End Sub

    Public Sub Guardar(Registre As DataRow) Implements MelviTor.M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements MelviTor.M_Interfaces.IForms.Refrescar

    End Sub

End Class
