' Deletes and creates INSTALACIONS rows and builds the WHERE clause for the F_InstSel form,
' following the same pattern as the COMPTADORSELEC module, with shared connection BD and shared
' transaction TR. It also adds and removes POLISSA/INSTALACIO pairs in POLISSESXINSTALACIONS with
' single parameterised statements.
Imports OleDb, System.Data
Imports MelviTor

Public Module M_Inst
    ''' <summary>
    ''' Returns True once the DELETE runs, even if no row had that code, and False on any exception.
    ''' Rows in POLISSESXINSTALACIONS are left as they are.
    ''' </summary>
    Friend Function Esborrar_Inst(ByVal CODI As String) As Boolean
        Try
            Dim CMD As OleDbCommand
            CMD = BD.CreateCommand()
            Dim SQL As String = "DELETE * FROM INSTALACIONS WHERE CODI_INST = ?"
            CMD.CommandText = SQL
            CMD.Parameters.AddWithValue("@CODI", If(CODI, ""))
            CMD.ExecuteNonQuery()
            Esborrar_Inst = True
            Exit Function
        Catch ex As Exception
            Esborrar_Inst = False
            Exit Function
        End Try
    End Function
    ''' <summary>
    ''' Inserts a row with a code from Nou_Codi and the name "Instal·lació " followed by that code
    ''' in one transaction on TR, and returns the DataRow as Object. A failure is rolled back, shown
    ''' in a message box and rethrown, and TR is reset to Nothing in every case.
    ''' </summary>
    Friend Function Crear_Inst()
        Dim DA As OleDbDataAdapter = New OleDbDataAdapter
        Dim DT As DataTable = New DataTable

        Dim DRow As DataRow
        Dim NomProc As String = "GalriVio: Crear Instal·lació"
        Dim I_CODI As String
        Try
            I_CODI = Nou_Codi("INSTALACIONS")
            TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)

            Dim DCMD As OleDbCommand = New OleDbCommand
            DCMD = BD.CreateCommand
            DCMD.CommandText = "SELECT * FROM INSTALACIONS WHERE CODI_INST = ?"
            DCMD.Parameters.AddWithValue("@CODI", If(I_CODI, ""))
            DCMD.Transaction = TR
            DA.SelectCommand = DCMD
            Dim CMDBLD As OleDbCommandBuilder = New OleDbCommandBuilder(DA)
            DA.InsertCommand = CMDBLD.GetInsertCommand()
            DA.UpdateCommand = CMDBLD.GetUpdateCommand()
            ' The new code should match no stored row, so the fill mainly supplies the column
            ' schema that NewRow needs.
            DA.Fill(DT)
            DRow = DT.NewRow()
            DRow.Item("CODI_INST") = I_CODI
            DRow.Item("NOM_INST") = "Instal·lació " & I_CODI
            DT.Rows.Add(DRow)
            DA.Fill(DT)
            DA.Update(DT)
            TR.Commit()
            Crear_Inst = DRow
        Catch ex As Exception
            If TR IsNot Nothing Then
                TR.Rollback()
            End If
            MessageBox.Show(ex.Message, NomProc, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw ex
        Finally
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
    ''' Takes the form directly, with no form-name check, and filters on ambit, type, name and
    ''' address. ESAND makes the first active filter start with " WHERE " and each later one with "
    ''' AND ". For example, with only name nau and address Major set, the result is " WHERE NOM_INST
    ''' LIKE '%nau%' AND ADREÇA_INST LIKE '%Major%'".
    ''' </summary>
    Public Function GenerarSQLCriteris_FInstSel(ByVal FRM As F_InstSel) As String
        Const CRITERI_AND As Boolean = True
        Dim SQLAMBIT As String = ""
        Dim SQLTIPUS As String = ""
        Dim SQLNOM As String = ""
        Dim SQLADR As String = ""
        Dim ESAND As Boolean = False
        'Concretem l'Ambit
        If Len(FRM.CMB_AMBIT.Text) > 0 Then
            SQLAMBIT = "AMBIT_INST = '" & FRM.CMB_AMBIT.SelectedValue.ToString.Replace("'", "''") & "'"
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

        'Concretem el Tipus
        If Len(FRM.CMB_TIPUS_INST.Text) > 0 Then
            SQLTIPUS = "TIPUS_INST = '" & FRM.CMB_TIPUS_INST.SelectedValue.ToString.Replace("'", "''") & "'"
            'Si es el primer parametre del where...
            If ESAND = CRITERI_AND Then
                SQLTIPUS = " AND " & SQLTIPUS
            Else
                SQLTIPUS = " WHERE " & SQLTIPUS
                ESAND = CRITERI_AND
            End If
        Else
            SQLTIPUS = ""
        End If
        'Concretem el Nom
        If Len(FRM.TXT_NOM.Text) = 0 Or FRM.TXT_NOM.Text = "%" Then
            SQLNOM = ""
        Else
            SQLNOM = "NOM_INST LIKE '%" & FRM.TXT_NOM.Text.Replace("'", "''") & "%'"
        End If
        If Len(SQLNOM) > 0 Then
            If ESAND = True Then
                SQLNOM = " AND " & SQLNOM
            ElseIf ESAND = False Then
                SQLNOM = " WHERE " & SQLNOM
                ' The address filter still follows, so the name filter must set ESAND; otherwise
                ' the address would start a second WHERE.
                ESAND = True
            End If

        End If

        'Concretem la Adreça
        If Len(FRM.TXT_ADREÇA.Text) = 0 Or FRM.TXT_ADREÇA.Text = "%" Then
            SQLADR = ""
        Else
            SQLADR = "ADREÇA_INST LIKE '%" & FRM.TXT_ADREÇA.Text.Replace("'", "''") & "%'"
        End If
        If Len(SQLADR) > 0 Then
            If ESAND = True Then
                SQLADR = " AND " & SQLADR
            ElseIf ESAND = False Then
                SQLADR = " WHERE " & SQLADR
            End If
        End If

        'Final
        GenerarSQLCriteris_FInstSel = SQLAMBIT & SQLTIPUS & SQLNOM & SQLADR
    End Function

    ''' <summary>
    ''' Removes the rows for one POLISSA/INSTALACIO pair. The ? placeholders bind by position, so
    ''' POLISSA must be added first, for C_CUPS_PI, and INSTALACIO second, for CODI_INST_PI. Returns
    ''' False only when an exception occurs.
    ''' </summary>
    Friend Function Esborrar_Polissa_Inst(ByVal POLISSA As String, ByVal INSTALACIO As String) As Boolean
        Try
            Dim CMD As OleDbCommand
            CMD = BD.CreateCommand()
            Dim SQL As String = "DELETE * FROM POLISSESXINSTALACIONS WHERE C_CUPS_PI = ? AND CODI_INST_PI = ?"
            CMD.CommandText = SQL
            CMD.Parameters.AddWithValue("@POLISSA", If(POLISSA, ""))
            CMD.Parameters.AddWithValue("@INSTALACIO", If(INSTALACIO, ""))
            CMD.ExecuteNonQuery()
            Esborrar_Polissa_Inst = True
            Exit Function
        Catch ex As Exception
            Esborrar_Polissa_Inst = False
            Exit Function
        End Try
    End Function


    ''' <summary>
    ''' Inserts one POLISSA/INSTALACIO pair, with the parameters in the same order as the INSERT
    ''' column list. Any failure is only shown in a message box and then swallowed, so the caller
    ''' cannot tell whether the row was stored.
    ''' </summary>
    Friend Sub Afegir_Polissa_Inst(ByVal POLISSA As String, ByVal INSTALACIO As String)
        Try
            Dim CMD As OleDbCommand
            CMD = BD.CreateCommand()
            Dim SQL As String = "INSERT INTO POLISSESXINSTALACIONS (C_CUPS_PI, CODI_INST_PI) VALUES (?, ?)"
            CMD.CommandText = SQL
            CMD.Parameters.AddWithValue("@POLISSA", If(POLISSA, ""))
            CMD.Parameters.AddWithValue("@INSTALACIO", If(INSTALACIO, ""))
            CMD.ExecuteNonQuery()

        Catch ex As Exception
            MessageBox.Show(ex.Message, "Afegir_Polissa_Inst", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

End Module
