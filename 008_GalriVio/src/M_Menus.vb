' Switches the logged-in user's language. The new value is stored in USUARIS, and only when
' exactly that user's row is updated are the language globals set, every open form reloaded and
' the matching language ticked in F_Principal's menu.
Imports System.Windows.Forms
Imports MelviTor.M_Connexio
Imports MelviTor.M_Forms
Imports MelviTor.M_Permisos

Module M_Menus
 
    Friend Sub CanviIdiomaUsuari(ByVal LANGUAGE As Short)

        Dim comm As OleDb.OleDbCommand = BD.CreateCommand()
        Dim Actualitzats As Long
        Dim F As Form

        ' LANGUAGE is a Short, so it is written into the SQL as a number; the user code is sent as
        ' a parameter, with Nothing becoming an empty string.
        comm.CommandText = "UPDATE USUARIS SET IDIOMA_USU = " & LANGUAGE & " WHERE CODI_USU = ?"
        comm.Parameters.Add("CODI_USU", OleDb.OleDbType.VarChar)
        comm.Parameters("CODI_USU").Value = If(U_CODI, "")
        ' Offline the main database is closed and nobody has logged in: no row is updated either.
        If Not OFFLINE Then Actualitzats = comm.ExecuteNonQuery()

        ' Actualitzats starts at 0, so offline, an unknown code or a duplicated one leaves both
        ' the setting and the open forms unchanged.
        If Actualitzats = 1 Then

            V_Language = LANGUAGE

            U_IDIOMA = LANGUAGE

            For Each F In My.Application.OpenForms

                Carregar_Form(F, Ref_Tooltip(F))

            Next

            F_Principal.M_Catala.Checked = False
            F_Principal.M_Castella.Checked = False
            F_Principal.M_Angles.Checked = False

            ' A value outside Eidiomes leaves no language ticked.
            Select Case V_Language
                Case MelviTor.M_Comuns.Eidiomes.CATALA
                    F_Principal.M_Catala.Checked = True
                Case MelviTor.M_Comuns.Eidiomes.CASTELLA
                    F_Principal.M_Castella.Checked = True
                Case MelviTor.M_Comuns.Eidiomes.ANGLES
                    F_Principal.M_Angles.Checked = True
            End Select

            F_Principal.M_CanviUsuari.Text = U_USUARI

        End If

    End Sub

End Module
