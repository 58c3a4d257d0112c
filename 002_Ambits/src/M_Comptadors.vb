' Deletes, creates and looks up rows of COMPTADORSELEC through the shared OleDb connection BD, and
' turns the filters of the F_ComptadorsSel form into a WHERE clause. Crear_Comptador opens a
' transaction in the shared variable TR, then commits or rolls it back, and always resets TR to
' Nothing afterwards. The lookups and the delete run outside any transaction.
Imports OleDb, System.Data
Imports MelviTor

Public Module M_Comptadors

    Friend Function Esborrar_Comptador(ByVal CODI As String) As Boolean
        Try
            Dim CMD As OleDbCommand
            CMD = BD.CreateCommand()
            Dim SQL As String = "DELETE * FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = ?"
            CMD.CommandText = SQL
            CMD.Parameters.AddWithValue("@CODI", If(CODI, ""))
            CMD.ExecuteNonQuery()
            Esborrar_Comptador = True
            Exit Function
        Catch ex As Exception
            Esborrar_Comptador = False
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Inserts a row with a code from Nou_Codi and the name "Comptador " followed by that code,
    ''' inside TR, and returns the DataRow typed as Object. On failure it rolls back, shows the
    ''' error in a message box and rethrows it, so the caller gets both the message and the
    ''' exception.
    ''' </summary>
    Friend Function Crear_Comptador()
        Dim DA As OleDbDataAdapter = New OleDbDataAdapter
        Dim DT As DataTable = New DataTable

        Dim DRow As DataRow
        Dim NomProc As String = "GalriVio: Crear Comptador"
        Dim I_CODI As String
        Try
            I_CODI = Nou_Codi("COMPTADORSELEC")
            TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)

            Dim DCMD As OleDbCommand = New OleDbCommand
            DCMD = BD.CreateCommand
            DCMD.CommandText = "SELECT * FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = ?"
            DCMD.Parameters.AddWithValue("@CODI", If(I_CODI, ""))
            DCMD.Transaction = TR
            DA.SelectCommand = DCMD
            Dim CMDBLD As OleDbCommandBuilder = New OleDbCommandBuilder(DA)
            DA.InsertCommand = CMDBLD.GetInsertCommand()
            DA.UpdateCommand = CMDBLD.GetUpdateCommand()
            ' The new code should match no stored row, so this fill mainly gives DT the column
            ' schema that NewRow and the Item assignments depend on.
            DA.Fill(DT)
            DRow = DT.NewRow()
            DRow.Item("C_COMPTAEL_COMP") = I_CODI
            DRow.Item("NOM_COMP") = "Comptador " & I_CODI
            DT.Rows.Add(DRow)
            DA.Fill(DT)
            ' Sends the added row through the builder's InsertCommand; nothing is kept unless
            ' TR.Commit succeeds.
            DA.Update(DT)
            TR.Commit()
            Crear_Comptador = DRow
        Catch ex As Exception
            If TR IsNot Nothing Then
                TR.Rollback()
            End If
            MessageBox.Show(ex.Message, NomProc, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw ex
        Finally
            ' Runs after both success and failure, so TR is always Nothing once the method ends.
            If TR IsNot Nothing Then
                TR.Dispose()
                TR = Nothing
            End If
            If DT IsNot Nothing Then
                DT.Dispose()
                DT = Nothing
            End If
            If DA IsNot Nothing Then
                DA.Dispose()
                DA = Nothing
            End If
        End Try
    End Function

    ''' <summary>
    ''' Returns "" for any form whose upper-cased name is not F_COMPTADORSSEL, and also when no
    ''' filter is set. ESAND records whether WHERE has been written, so the first active filter
    ''' starts with " WHERE " and each later one with " AND ". For example, an empty ambit and
    ''' relation, installation value I01 and name text nau give " WHERE CODI_INST_COMP = 'I01' AND
    ''' NOM_COMP LIKE '%nau%'".
    ''' </summary>
    Public Function GenerarSQLCriteris_FComptadorsSel(ByVal FORMULARI As System.Windows.Forms.Form) As String
        Const CRITERI_AND As Boolean = True
        Dim SQLAMBIT As String = ""
        Dim SQLINST As String = ""
        Dim SQLRELACIO As String = ""
        Dim SQLNOM As String = ""
        Dim ESAND As Boolean = False

        Select Case UCase$(FORMULARI.Name)
            Case "F_COMPTADORSSEL"
                Dim FORM As F_ComptadorsSel
                FORM = FORMULARI
                'Concretem l'Ambit
                If Len(FORM.CMB_AMBIT.Text) > 0 Then
                    SQLAMBIT = "AMBIT_COMP = '" & FORM.CMB_AMBIT.SelectedValue.ToString.Replace("'", "''") & "'"
                    'Si es el primer parametre del where...
                    If ESAND = CRITERI_AND Then
                        SQLAMBIT = " AND " & SQLAMBIT
                    Else
                        SQLAMBIT = " WHERE " & SQLAMBIT
                        ESAND = CRITERI_AND
                    End If
                Else
                    SQLAMBIT = ""
                End If

                'Concretem la Instal·lacio
                If Len(FORM.CMB_INST.Text) > 0 Then
                    SQLINST = "CODI_INST_COMP = '" & FORM.CMB_INST.SelectedValue.ToString.Replace("'", "''") & "'"
                    'Si es el primer parametre del where...
                    If ESAND = CRITERI_AND Then
                        SQLINST = " AND " & SQLINST
                    Else

                        SQLINST = " WHERE " & SQLINST
                        ESAND = CRITERI_AND
                    End If
                Else

                    SQLINST = ""
                End If


                'Concretem la Relació Comptador
                If Len(FORM.CMB_RELACIO.Text) > 0 Then
                    SQLRELACIO = "RELACIO_COMP = '" & FORM.CMB_RELACIO.SelectedValue.ToString.Replace("'", "''") & "'"
                    'Si es el primer parametre del where...
                    If ESAND = CRITERI_AND Then
                        SQLRELACIO = " AND " & SQLRELACIO
                    Else

                        SQLRELACIO = " WHERE " & SQLRELACIO
                        ESAND = CRITERI_AND
                    End If
                Else

                    SQLRELACIO = ""
                End If

                'Concretem el NOM
                If Len(FORM.TXT_NOM.Text) = 0 Or FORM.TXT_NOM.Text = "%" Then
                    SQLNOM = ""
                Else
                    SQLNOM = "NOM_COMP LIKE '%" & FORM.TXT_NOM.Text.Replace("'", "''") & "%'"
                End If
                ' The name is the last filter, so ESAND is not updated here.
                If Len(SQLNOM) > 0 Then
                    If ESAND = True Then
                        SQLNOM = " AND " & SQLNOM
                    ElseIf ESAND = False Then
                        SQLNOM = " WHERE " & SQLNOM
                    End If
                End If
                'Final
                GenerarSQLCriteris_FComptadorsSel = SQLAMBIT & SQLINST & SQLRELACIO & SQLNOM

            Case Else
                GenerarSQLCriteris_FComptadorsSel = ""
        End Select

    End Function

    ''' <summary>
    ''' Returns NOM_COMP for the code, or "-" when no row has it. If the row exists with a null
    ''' name, it returns "", because DBNull converts to an empty string. Database errors reach the
    ''' caller.
    ''' </summary>
    Public Function Nom_Comptador(ByVal codi As String) As String
        Dim SQL As String = "SELECT NOM_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = ?"
        Dim CMD As OleDbCommand
        Dim DR As OleDbDataReader
        Nom_Comptador = ""
        CMD = BD.CreateCommand()
        CMD.CommandText = SQL
        CMD.Parameters.AddWithValue("@CODI", If(codi, ""))
        DR = CMD.ExecuteReader()
        If DR.Read Then
            Nom_Comptador = DR.Item("NOM_COMP").ToString
        Else
            Nom_Comptador = "-"
        End If
        DR.Close()
        DR = Nothing
    End Function
    ''' <summary>
    ''' Works like Nom_Comptador but reads UBICACIO_COMP, with the same "-" and "" results.
    ''' </summary>
    Public Function Ubicacio_Comptador(ByVal codi As String) As String
        Dim SQL As String = "SELECT UBICACIO_COMP FROM COMPTADORSELEC WHERE C_COMPTAEL_COMP = ?"
        Dim CMD As OleDbCommand
        Dim DR As OleDbDataReader
        Ubicacio_Comptador = ""
        CMD = BD.CreateCommand()
        CMD.CommandText = SQL
        CMD.Parameters.AddWithValue("@CODI", If(codi, ""))
        DR = CMD.ExecuteReader()
        If DR.Read Then
            Ubicacio_Comptador = DR.Item("UBICACIO_COMP").ToString
        Else
            Ubicacio_Comptador = "-"
        End If
        DR.Close()
        DR = Nothing
    End Function
End Module
