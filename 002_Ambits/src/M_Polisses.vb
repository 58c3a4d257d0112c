Imports OleDb
Imports MelviTor

Public Module M_Polisses

    ''' <summary>
    ''' Deletes the contract with this code. Any error gives False.
    ''' </summary>
    Friend Function Esborrar_Polissa(ByVal CODI As String) As Boolean
        Try
            Dim CMD As OleDbCommand
            CMD = BD.CreateCommand()
            CMD.CommandText = "DELETE * FROM POLISSES WHERE C_CUPS_PO = ?"
            CMD.Parameters.AddWithValue("@CODI", If(CODI, ""))
            CMD.ExecuteNonQuery()
            Esborrar_Polissa = True
        Catch ex As Exception
            Esborrar_Polissa = False
        End Try
    End Function

    ''' <summary>
    ''' Same steps as Crear_Inst for a contract, with the default name "Pòlissa " &amp; code. On error
    ''' it rolls back, shows the message and rethrows.
    ''' </summary>
    Friend Function Crear_Polissa()
        Dim DA As OleDbDataAdapter = New OleDbDataAdapter
        Dim DT As DataTable = New DataTable
        Dim DRow As DataRow
        Dim NomProc As String = "GalriVio: Crear Pòlissa"
        Dim I_CODI As String
        Try
            I_CODI = Nou_Codi("POLISSES")
            TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)

            Dim DCMD As OleDbCommand = BD.CreateCommand
            DCMD.CommandText = "SELECT * FROM POLISSES WHERE C_CUPS_PO = ?"
            DCMD.Parameters.AddWithValue("@CODI", If(I_CODI, ""))
            DCMD.Transaction = TR
            DA.SelectCommand = DCMD
            Dim CMDBLD As OleDbCommandBuilder = New OleDbCommandBuilder(DA)
            DA.InsertCommand = CMDBLD.GetInsertCommand()
            DA.Fill(DT)
            DRow = DT.NewRow()
            DRow.Item("C_CUPS_PO") = I_CODI
            DRow.Item("NOM_PO") = "Pòlissa " & I_CODI
            DT.Rows.Add(DRow)
            DA.Update(DT)
            TR.Commit()
            Crear_Polissa = DRow
        Catch ex As Exception
            If TR IsNot Nothing Then
                TR.Rollback()
            End If
            MessageBox.Show(ex.Message, NomProc, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw
        Finally
            If TR IsNot Nothing Then
                TR.Dispose()
                TR = Nothing
            End If
            DT.Dispose()
            DA.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Builds the WHERE clause from the criteria of F_PolissesSel and adds their values to CMD as
    ''' parameters, in the order of the ? marks. The first filled criterion gets WHERE and the rest
    ''' AND. Installation and àmbit go through the link table POLISSESxINSTALACIONS.
    ''' </summary>
    Public Function GenerarSQLCriteris_FPolissesSel(ByVal FRM As F_PolissesSel, ByVal CMD As OleDbCommand) As String
        Dim SQLSEL As String = ""
        Dim Criteri As String

        'CUPS
        If Len(FRM.TXT_C_CUPS_PO.Text) > 0 And FRM.TXT_C_CUPS_PO.Text <> "%" Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "C_CUPS_PO LIKE ?"
            CMD.Parameters.AddWithValue("@C_CUPS_PO", "%" & FRM.TXT_C_CUPS_PO.Text & "%")
        End If
        'Nom
        If Len(FRM.TXT_NOM_PO.Text) > 0 And FRM.TXT_NOM_PO.Text <> "%" Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "NOM_PO LIKE ?"
            CMD.Parameters.AddWithValue("@NOM_PO", "%" & FRM.TXT_NOM_PO.Text & "%")
        End If
        'Grup
        If Len(FRM.CMB_GRUP_PO.Text) > 0 Then
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & "GRUP_PO = ?"
            CMD.Parameters.AddWithValue("@GRUP_PO", FRM.CMB_GRUP_PO.SelectedValue.ToString)
        End If
        'Instal·lació
        If Len(FRM.CMB_INST.Text) > 0 Then
            Criteri = "C_CUPS_PO IN (SELECT C_CUPS_PI FROM POLISSESxINSTALACIONS WHERE CODI_INST_PI = ?)"
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & Criteri
            CMD.Parameters.AddWithValue("@CODI_INST_PI", FRM.CMB_INST.SelectedValue.ToString)
        End If
        'Àmbit
        If Len(FRM.CMB_AMBIT.Text) > 0 Then
            Criteri = "C_CUPS_PO IN (SELECT C_CUPS_PI FROM POLISSESxINSTALACIONS INNER JOIN INSTALACIONS" & _
                      " ON POLISSESxINSTALACIONS.CODI_INST_PI = INSTALACIONS.CODI_INST WHERE AMBIT_INST = ?)"
            SQLSEL = SQLSEL & IIf(SQLSEL = "", " WHERE ", " AND ") & Criteri
            CMD.Parameters.AddWithValue("@AMBIT_INST", FRM.CMB_AMBIT.SelectedValue.ToString)
        End If

        GenerarSQLCriteris_FPolissesSel = SQLSEL
    End Function

    ''' <summary>
    ''' Returns the contract's name, or "-" when no contract has this code.
    ''' </summary>
    Public Function Nom_Polissa(ByVal codi As String) As String
        Nom_Polissa = Camp_Polissa("NOM_PO", codi)
    End Function

    ''' <summary>
    ''' Returns the contract's address, or "-" when no contract has this code.
    ''' </summary>
    Public Function Adreça_Polissa(ByVal codi As String) As String
        Adreça_Polissa = Camp_Polissa("ADREÇA_PO", codi)
    End Function

    ''' <summary>
    ''' Returns "BT" or "MT" for the contract, or "-" when no contract has this code.
    ''' </summary>
    Public Function Polissa_BT_MT(ByVal codi As String) As String
        Polissa_BT_MT = Camp_Polissa("CONTRACTE_BT_MT_PO", codi)
    End Function

    ''' <summary>
    ''' One column of the contract; a Null value gives "".
    ''' </summary>
    Private Function Camp_Polissa(ByVal CAMP As String, ByVal codi As String) As String
        Dim CMD As OleDbCommand
        Dim DR As OleDbDataReader
        CMD = BD.CreateCommand()
        CMD.CommandText = "SELECT " & CAMP & " FROM POLISSES WHERE C_CUPS_PO = ?"
        CMD.Parameters.AddWithValue("@CODI", If(codi, ""))
        DR = CMD.ExecuteReader()
        If DR.Read Then
            Camp_Polissa = DR.Item(CAMP).ToString
        Else
            Camp_Polissa = "-"
        End If
        DR.Close()
    End Function
End Module
