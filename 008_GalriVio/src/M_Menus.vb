Imports System.Windows.Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Forms
Imports MelviTor.M_Permisos

Module M_Menus
 
    ''' <summary>
    ''' Saves the chosen language for the current user. The new language is applied only when
    ''' exactly one user row was updated: every open form is then reloaded and the menu ticks are
    ''' reset.
    ''' </summary>
    Friend Sub CanviIdiomaUsuari(ByVal LANGUAGE As Short)

        Dim comm As OleDb.OleDbCommand = BD.CreateCommand()
        Dim ss As String
        Dim xx As Long
        Dim F As Form
        Dim Ref_tip As ToolTip

        ' A null user code is sent as "", which updates no row, so nothing else changes.
        ss = "UPDATE USUARIS SET IDIOMA_USU = " & LANGUAGE & " WHERE CODI_USU = ?"
        comm.CommandText = ss
        comm.Parameters.Add("CODI_USU", OleDb.OleDbType.VarChar)
        comm.Parameters("CODI_USU").Value = If(U_CODI, "")
        ' Offline the main database is closed and nobody has logged in: no row is updated either.
        If Not OFFLINE Then xx = comm.ExecuteNonQuery()

        If xx = 1 Then

            V_Language = LANGUAGE

            U_IDIOMA = LANGUAGE

            For Each F In My.Application.OpenForms

                Ref_tip = Ref_Tooltip(F)
                Carregar_Form(F, Ref_tip)

            Next

            F_Principal.M_Catala.Checked = False
            F_Principal.M_Castella.Checked = False
            F_Principal.M_Angles.Checked = False

            ' A value other than 0, 1 or 2 leaves no language ticked.
            Select Case V_Language
                Case 0 'Catala
                    F_Principal.M_Catala.Checked = True
                Case 1 'Castella
                    F_Principal.M_Castella.Checked = True
                Case 2 'Angles
                    F_Principal.M_Angles.Checked = True
            End Select

            F_Principal.M_CanviUsuari.Text = U_USUARI

        End If

    End Sub

End Module
