' Imports meter readings from one Excel workbook into two database line tables: readings for codes
' starting with "ES" go to LECTURACUPSLIN, all others to LECTURACOMPTAELLIN. The file is
' registered once under each header table. Each sheet not yet recorded for this file then gets its
' own transaction, a column map read from header row 3, and a pass over the data rows from row 4.
' Each row becomes an inserted record with per-period consumption, totals and power factor. Any
' exception aborts the whole file: the open sheet transaction is rolled back, the group is deleted
' and the workbook is moved to the error folder. On success both file registrations are closed and
' the workbook is moved to the history folder. The current file, sheet, ids, connection,
' transaction and VALIDAT are shared state read and written across the calls here.
Imports OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.Office
Imports Microsoft.Office.Interop
Imports CalreNorDll
Imports MelviTor.M_BD
Imports MelviTor.M_Fitxers
Imports MelviTor.M_Connexio
Imports MelviTor.M_Importar
Imports Dependencies

Partial Public Module M_Importar
    ''' <summary>
    ''' ARXIU and RUTA_ARXIU must be set before the call, and FRM.MdiParent must be an I_Principal,
    ''' because every progress and error message is pushed through its Text_SS as well as the log.
    ''' Errors are not rethrown: the caller sees a failure only through the log, the status text and
    ''' where the file ends up.
    ''' </summary>
    Public Sub Importar_Lectures_Comptadors(FRM As Form)
        Dim sColumnes As String
        Dim cmd_COMPTAEL As OleDbCommand
        Dim cmd_CUPS As OleDbCommand
        Dim i_Columna As Integer
        Dim ES As Boolean
        Dim i_fila As Integer
        Dim xlRng As Interop.Excel.Range
        Dim Error_Detectat As Boolean
        Dim sSQL As String
        Dim sTemp As String
        Dim xlApp As Microsoft.Office.Interop.Excel.Application = Nothing
        Dim xlWorksheet As Microsoft.Office.Interop.Excel.Worksheet
        Dim xlWorkbook As Microsoft.Office.Interop.Excel.Workbook = Nothing
        xlWorksheet = Nothing
        xlRng = Nothing
        cmd_COMPTAEL = Nothing
        cmd_CUPS = Nothing
        sColumnes = ""
        ES = False
        Error_Detectat = False
        Dim OleDbCommandBuilderELCAP As OleDbCommandBuilder
        Dim OleDbCommandBuilderCP As OleDbCommandBuilder
        Dim DataAdapterELCAP As OleDbDataAdapter
        Dim DataAdapterCP As OleDbDataAdapter
        Dim DataTableELCAP As DataTable
        Dim DataTableCP As DataTable
        Dim D_Lectura_P1 As Double
        Dim D_Lectura_P2 As Double
        Dim D_Lectura_P3 As Double
        Dim D_Lectura_P4 As Double
        Dim D_Lectura_P5 As Double
        Dim D_Lectura_P6 As Double
        Dim DT_Data_Lectura As Date
        Dim C_Comptador As String
        Dim OBSR As String
        Dim D_LecturaR_P1 As Double
        Dim D_LecturaR_P2 As Double
        Dim D_LecturaR_P3 As Double
        Dim D_LecturaR_P4 As Double
        Dim D_LecturaR_P5 As Double
        Dim D_LecturaR_P6 As Double
        Dim LecturaActivaP1_Anterior As Double
        Dim LecturaActivaP2_Anterior As Double
        Dim LecturaActivaP3_Anterior As Double
        Dim LecturaActivaP4_Anterior As Double
        Dim LecturaActivaP5_Anterior As Double
        Dim LecturaActivaP6_Anterior As Double
        Dim LecturaReactivaP1_Anterior As Double
        Dim LecturaReactivaP2_Anterior As Double
        Dim LecturaReactivaP3_Anterior As Double
        Dim LecturaReactivaP4_Anterior As Double
        Dim LecturaReactivaP5_Anterior As Double
        Dim LecturaReactivaP6_Anterior As Double
        Dim LecturesAnteriors() As Double
        Dim ConsumP1 As Double
        Dim ConsumP2 As Double
        Dim ConsumP3 As Double
        Dim ConsumP4 As Double
        Dim ConsumP5 As Double
        Dim ConsumP6 As Double
        Dim ConsumRP1 As Double
        Dim ConsumRP2 As Double
        Dim ConsumRP3 As Double
        Dim ConsumRP4 As Double
        Dim ConsumRP5 As Double
        Dim ConsumRP6 As Double
        Dim DataLecturaR As DataRow
        Dim DataLecturaE As DataRow
        Dim Cospi As Double
        Dim T_Consumit_Com As Double
        Dim T_Consumit_Reac As Double
        Dim T_Consumit As Double
        Try
            ' Each milestone is written twice, once to Arxiu_Log and once to the parent form's
            ' status text, so both show the same progress.
            Log("IMPORTANT LLIBRE : " & ARXIU, Arxiu_Log)
            CType(FRM.MdiParent, I_Principal).Text_SS("IMPORTANT LLIBRE : " & ARXIU)
            ' The object created from this ProgId is used as an Excel.Application, so the ProgId
            ' must keep naming a class that supports that interface.
            xlApp = CreateObject("Excel.Application")
            ' Turning off alerts keeps Excel from opening modal prompts on the hidden instance,
            ' for example when the workbook is closed, which would stall the import with no window
            ' to answer them.
            xlApp.AlertBeforeOverwriting = False
            xlApp.DisplayAlerts = False
            xlWorkbook = xlApp.Workbooks.Open(RUTA_ARXIU & "\" & ARXIU)
            ' Both header ids are obtained before any sheet is read, so every sheet row and line
            ' row can be tied to them. The same functions are called again with False only on the
            ' success path in Finally.
            NUM_ARXIU_CE = Registre_LECTURACOMPTAELCAP(ARXIU, True)
            NUM_ARXIU_CC = Registre_LECTURACUPSCAP(ARXIU, True)
            ' The loop reuses the xlWorksheet variable declared above, so Catch and Finally
            ' release whichever sheet it held last.
            For Each xlWorksheet In xlWorkbook.Sheets
                FULL = xlWorksheet.Name
                ' A sheet already recorded under this file id is skipped and logged as imported
                ' earlier. This lets a rerun of the same file go past sheets that earlier runs
                ' committed.
                If FullExists_LECTURACOMPTAEL(NUM_ARXIU_CE, FULL) = False Then
                    Log("IMPORTANT FULL : " & FULL, Arxiu_Log)
                    CType(FRM.MdiParent, I_Principal).Text_SS("IMPORTANT FULL : " & FULL)
                    DataAdapterELCAP = New OleDbDataAdapter
                    DataTableELCAP = New DataTable
                    DataAdapterCP = New OleDbDataAdapter
                    DataTableCP = New DataTable
                    ' One transaction per sheet: each sheet is committed on its own once its rows
                    ' are in, so a later failure can roll back only the sheet being processed.
                    TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)
                    NUM_FULL_CE = Registre_LECTURACOMPTAEL_FULLS(NUM_ARXIU_CE, FULL, True)
                    NUM_FULL_CC = Registre_LECTURACUPSCAP_FULLS(NUM_ARXIU_CC, FULL, True)
                    cmd_COMPTAEL = BD.CreateCommand()
                    ' The query is filtered on the freshly obtained file and sheet ids. Its main
                    ' use is to give the adapter the table's column schema, so NewRow has every
                    ' LECTURACOMPTAELLIN column and the command builder can derive an INSERT.
                    sSQL = "SELECT * FROM LECTURACOMPTAELLIN WHERE ID_LECTURACOMPTAEL_LEL = " & NUM_ARXIU_CE & " AND ID_FULL_LEL = " & NUM_FULL_CE
                    cmd_COMPTAEL.CommandText = sSQL
                    ' With a local transaction pending on BD, an OleDb command that is not given
                    ' that transaction is rejected when executed, so the select is enlisted before
                    ' Fill runs it.
                    If TR IsNot Nothing Then
                        cmd_COMPTAEL.Transaction = TR
                    End If
                    DataAdapterELCAP.SelectCommand = cmd_COMPTAEL
                    OleDbCommandBuilderELCAP = New OleDbCommandBuilder(DataAdapterELCAP)
                    ' Only an INSERT is generated because rows are only ever added here. Updates
                    ' and deletes would need key information that is never requested.
                    DataAdapterELCAP.InsertCommand = OleDbCommandBuilderELCAP.GetInsertCommand()
                    DataAdapterELCAP.Fill(DataTableELCAP)
                    cmd_CUPS = BD.CreateCommand()
                    ' Same setup for the CUPS line table, keyed on the CUPS file and sheet ids
                    ' rather than the COMPTAEL ones.
                    sSQL = "SELECT * FROM LECTURACUPSLIN WHERE ID_LECTURACUPS_LL = " & NUM_ARXIU_CC & " AND ID_FULL_LL = " & NUM_FULL_CC
                    cmd_CUPS.CommandText = sSQL
                    If TR IsNot Nothing Then
                        cmd_CUPS.Transaction = TR
                    End If
                    DataAdapterCP.SelectCommand = cmd_CUPS
                    OleDbCommandBuilderCP = New OleDbCommandBuilder(DataAdapterCP)
                    DataAdapterCP.InsertCommand = OleDbCommandBuilderCP.GetInsertCommand()
                    DataAdapterCP.Fill(DataTableCP)
                    ' The column map is rebuilt for every sheet, because each sheet may order its
                    ' columns differently. Clearing it is required since Dictionary.Add throws on
                    ' a key that is already present.
                    DictCols_LECTURACOMPTAEL.Clear()
                    i_Columna = 1
                    ' sColumnes starts as the list of required headers, and each recognised header
                    ' removes its bracketed token from it. The completeness check after the scan
                    ' passes only if nothing at all is left, so columnes_LECTURES must consist
                    ' solely of tokens matched by the cases below.
                    sColumnes = columnes_LECTURES
                    ' Headers are read from row 3 left to right, stopping at the first empty cell,
                    ' so a column after a gap in the header row is never seen.
                    Do While CStr(CType(xlWorksheet.Cells(3, i_Columna), Interop.Excel.Range).Value) <> ""
                        ' Upper-casing makes the match case-insensitive ("Activa_p1" maps like
                        ' "ACTIVA_P1"). Spaces are not trimmed, and headers that match no case are
                        ' ignored.
                        sTemp = UCase(CStr(CType(xlWorksheet.Cells(3, i_Columna), Interop.Excel.Range).Value))
                        Select Case sTemp
                            Case "ID_COMPTADOR"
                                ' A header repeated in row 3 makes this Add throw on the second
                                ' occurrence, which aborts the whole file through Catch.
                                DictCols_LECTURACOMPTAEL.Add("ID_COMPTADOR", i_Columna)
                                sColumnes = Replace(sColumnes, "[ID_COMPTADOR]", "")
                            Case "DATA_LECTURA"
                                DictCols_LECTURACOMPTAEL.Add("DATA_LECTURA", i_Columna)
                                sColumnes = Replace(sColumnes, "[DATA_LECTURA]", "")
                            Case "ACTIVA_P1"
                                DictCols_LECTURACOMPTAEL.Add("ACTIVA_P1", i_Columna)
                                sColumnes = Replace(sColumnes, "[ACTIVA_P1]", "")
                            Case "ACTIVA_P2"
                                DictCols_LECTURACOMPTAEL.Add("ACTIVA_P2", i_Columna)
                                sColumnes = Replace(sColumnes, "[ACTIVA_P2]", "")
                            Case "ACTIVA_P3"
                                DictCols_LECTURACOMPTAEL.Add("ACTIVA_P3", i_Columna)
                                sColumnes = Replace(sColumnes, "[ACTIVA_P3]", "")
                            Case "ACTIVA_P4"
                                DictCols_LECTURACOMPTAEL.Add("ACTIVA_P4", i_Columna)
                                sColumnes = Replace(sColumnes, "[ACTIVA_P4]", "")
                            Case "ACTIVA_P5"
                                DictCols_LECTURACOMPTAEL.Add("ACTIVA_P5", i_Columna)
                                sColumnes = Replace(sColumnes, "[ACTIVA_P5]", "")
                            Case "ACTIVA_P6"
                                DictCols_LECTURACOMPTAEL.Add("ACTIVA_P6", i_Columna)
                                sColumnes = Replace(sColumnes, "[ACTIVA_P6]", "")
                            Case "REACTIVA_P1"
                                DictCols_LECTURACOMPTAEL.Add("REACTIVA_P1", i_Columna)
                                sColumnes = Replace(sColumnes, "[REACTIVA_P1]", "")
                            Case "REACTIVA_P2"
                                DictCols_LECTURACOMPTAEL.Add("REACTIVA_P2", i_Columna)
                                sColumnes = Replace(sColumnes, "[REACTIVA_P2]", "")
                            Case "REACTIVA_P3"
                                DictCols_LECTURACOMPTAEL.Add("REACTIVA_P3", i_Columna)
                                sColumnes = Replace(sColumnes, "[REACTIVA_P3]", "")
                            Case "REACTIVA_P4"
                                DictCols_LECTURACOMPTAEL.Add("REACTIVA_P4", i_Columna)
                                sColumnes = Replace(sColumnes, "[REACTIVA_P4]", "")
                            Case "REACTIVA_P5"
                                DictCols_LECTURACOMPTAEL.Add("REACTIVA_P5", i_Columna)
                                sColumnes = Replace(sColumnes, "[REACTIVA_P5]", "")
                            Case "REACTIVA_P6"
                                DictCols_LECTURACOMPTAEL.Add("REACTIVA_P6", i_Columna)
                                sColumnes = Replace(sColumnes, "[REACTIVA_P6]", "")
                            Case "OBSR"
                                DictCols_LECTURACOMPTAEL.Add("OBSR", i_Columna)
                                sColumnes = Replace(sColumnes, "[OBSR]", "")
                        End Select
                        i_Columna += 1
                    Loop
                    ' Anything left means a required header was missing. For example, if the
                    ' required list were "[ID_COMPTADOR][DATA_LECTURA]" and only ID_COMPTADOR was
                    ' found, the message would end with "[DATA_LECTURA]".
                    If Len(sColumnes) > 0 Then
                        Throw New Exception("No han estat informats tots els camps! Falten " & sColumnes)
                    End If
                    i_fila = 4
                    ' Data rows run from row 4 until the first row whose column A is empty,
                    ' whatever field column A holds. Rows below a blank line are not read.
                    Do While CStr(CType(xlWorksheet.Cells(i_fila, 1), Interop.Excel.Range).Value) <> ""
                        CType(FRM.MdiParent, I_Principal).Text_SS("Fila " & i_fila & " " & ARXIU & " / " & FULL)
                        C_Comptador = ""

                        DT_Data_Lectura = "01/01/1899"
                        D_Lectura_P1 = 0
                        D_Lectura_P2 = 0
                        D_Lectura_P3 = 0
                        D_Lectura_P4 = 0
                        D_Lectura_P5 = 0
                        D_Lectura_P6 = 0
                        D_LecturaR_P1 = 0
                        D_LecturaR_P2 = 0
                        D_LecturaR_P3 = 0
                        D_LecturaR_P4 = 0
                        D_LecturaR_P5 = 0
                        D_LecturaR_P6 = 0
                        OBSR = ""

                        ' Every mapped column is read for every row. Because of the header check,
                        ' each lookup finds a key, and i_Columna keeps the column last read for
                        ' the error message.
                        i_Columna = DictCols_LECTURACOMPTAEL("ID_COMPTADOR")
                        ' Cell values arrive as Object and are converted implicitly. An empty cell
                        ' gives Nothing, which becomes 0 for the Double readings and Nothing for
                        ' the strings. Non-numeric text in a reading cell throws and aborts the
                        ' file.
                        C_Comptador = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("DATA_LECTURA")
                        ' An empty date cell converts to the default Date, which compares equal to
                        ' Nothing, so the test that follows catches blank dates. Text that cannot
                        ' be read as a date throws during the conversion instead.
                        DT_Data_Lectura = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        If DT_Data_Lectura = Nothing Then
                            Throw New Exception("Data en blanc. Comptador " & C_Comptador)
                        End If
                        i_Columna = DictCols_LECTURACOMPTAEL("ACTIVA_P1")
                        D_Lectura_P1 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("ACTIVA_P2")
                        D_Lectura_P2 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("ACTIVA_P3")
                        D_Lectura_P3 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("ACTIVA_P4")
                        D_Lectura_P4 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("ACTIVA_P5")
                        D_Lectura_P5 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("ACTIVA_P6")
                        D_Lectura_P6 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("REACTIVA_P1")
                        D_LecturaR_P1 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("REACTIVA_P2")
                        D_LecturaR_P2 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("REACTIVA_P3")
                        D_LecturaR_P3 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("REACTIVA_P4")
                        D_LecturaR_P4 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("REACTIVA_P5")
                        D_LecturaR_P5 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("REACTIVA_P6")
                        D_LecturaR_P6 = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value
                        i_Columna = DictCols_LECTURACOMPTAEL("OBSR")
                        OBSR = CType(xlWorksheet.Cells(i_fila, i_Columna), Interop.Excel.Range).Value

                        ' A reading whose meter and date already exist is skipped silently:
                        ' nothing is inserted and no error is raised, so reimporting overlapping
                        ' data does not duplicate rows.
                        If ExisteixLectura(C_Comptador, DT_Data_Lectura) = False Then
                            LecturaActivaP1_Anterior = 0
                            LecturaActivaP2_Anterior = 0
                            LecturaActivaP3_Anterior = 0
                            LecturaActivaP4_Anterior = 0
                            LecturaActivaP5_Anterior = 0
                            LecturaActivaP6_Anterior = 0
                            LecturaReactivaP1_Anterior = 0
                            LecturaReactivaP2_Anterior = 0
                            LecturaReactivaP3_Anterior = 0
                            LecturaReactivaP4_Anterior = 0
                            LecturaReactivaP5_Anterior = 0
                            LecturaReactivaP6_Anterior = 0
                            ' VALIDAT is shared state that is reset to "S" for each new reading
                            ' before any consumption is computed. The "P" branches further on take
                            ' effect only if it changes after this point.
                            VALIDAT = "S"
                            ' Like is case-sensitive under the default binary comparison, so only
                            ' an upper-case "ES" prefix routes the reading to the CUPS functions
                            ' and table. Every other code, "es..." included, goes to the COMPTAEL
                            ' side.
                            If C_Comptador Like "ES*" Then
                                ES = True
                                LecturesAnteriors = LecturesAnteriors_LECTURACUPS(C_Comptador, DT_Data_Lectura)
                            Else
                                ES = False
                                LecturesAnteriors = LecturesAnteriors_LECTURACOMPTAEL(C_Comptador, DT_Data_Lectura)
                            End If
                            ' The returned array must hold at least 12 values in this order:
                            ' active P1 to P6, then reactive P1 to P6. A shorter array throws
                            ' IndexOutOfRangeException and aborts the file.
                            LecturaActivaP1_Anterior = LecturesAnteriors(0)
                            LecturaActivaP2_Anterior = LecturesAnteriors(1)
                            LecturaActivaP3_Anterior = LecturesAnteriors(2)
                            LecturaActivaP4_Anterior = LecturesAnteriors(3)
                            LecturaActivaP5_Anterior = LecturesAnteriors(4)
                            LecturaActivaP6_Anterior = LecturesAnteriors(5)
                            LecturaReactivaP1_Anterior = LecturesAnteriors(6)
                            LecturaReactivaP2_Anterior = LecturesAnteriors(7)
                            LecturaReactivaP3_Anterior = LecturesAnteriors(8)
                            LecturaReactivaP4_Anterior = LecturesAnteriors(9)
                            LecturaReactivaP5_Anterior = LecturesAnteriors(10)
                            LecturaReactivaP6_Anterior = LecturesAnteriors(11)
                            ' Each of the twelve consumptions comes from ConsumCalculat given the
                            ' meter, its previous reading and the new reading for that period,
                            ' rather than from a plain subtraction here.
                            ConsumP1 = ConsumCalculat(C_Comptador, LecturaActivaP1_Anterior, D_Lectura_P1)
                            ConsumP2 = ConsumCalculat(C_Comptador, LecturaActivaP2_Anterior, D_Lectura_P2)
                            ConsumP3 = ConsumCalculat(C_Comptador, LecturaActivaP3_Anterior, D_Lectura_P3)
                            ConsumP4 = ConsumCalculat(C_Comptador, LecturaActivaP4_Anterior, D_Lectura_P4)
                            ConsumP5 = ConsumCalculat(C_Comptador, LecturaActivaP5_Anterior, D_Lectura_P5)
                            ConsumP6 = ConsumCalculat(C_Comptador, LecturaActivaP6_Anterior, D_Lectura_P6)
                            ConsumRP1 = ConsumCalculat(C_Comptador, LecturaReactivaP1_Anterior, D_LecturaR_P1)
                            ConsumRP2 = ConsumCalculat(C_Comptador, LecturaReactivaP2_Anterior, D_LecturaR_P2)
                            ConsumRP3 = ConsumCalculat(C_Comptador, LecturaReactivaP3_Anterior, D_LecturaR_P3)
                            ConsumRP4 = ConsumCalculat(C_Comptador, LecturaReactivaP4_Anterior, D_LecturaR_P4)
                            ConsumRP5 = ConsumCalculat(C_Comptador, LecturaReactivaP5_Anterior, D_LecturaR_P5)
                            ConsumRP6 = ConsumCalculat(C_Comptador, LecturaReactivaP6_Anterior, D_LecturaR_P6)
                            ' Totals sum the six periods. For example, active consumptions 100,
                            ' 50, 150 and zeros give T_Consumit_Com 300.
                            T_Consumit_Com = ConsumP1 + ConsumP2 + ConsumP3 + ConsumP4 + ConsumP5 + ConsumP6
                            T_Consumit_Reac = ConsumRP1 + ConsumRP2 + ConsumRP3 + ConsumRP4 + ConsumRP5 + ConsumRP6
                            ' Power factor is active over apparent energy, both taken from the
                            ' consumptions since the previous reading. For example, active 300
                            ' and reactive 400 give T_Consumit 500 and Cospi 0.6. When both sums
                            ' are 0, as for readings unchanged since the previous one, the
                            ' division gives NaN rather than an exception.
                            T_Consumit = Math.Sqrt((T_Consumit_Com ^ 2) + (T_Consumit_Reac ^ 2))
                            Cospi = T_Consumit_Com / T_Consumit
                            ' A reading older than one already stored for the same meter is
                            ' refused. The exception aborts the whole file rather than skipping
                            ' the row, and the check runs on the same ES split as the lookups.
                            If ES Then
                                If HiHaPosterior_LECTURACUPS(C_Comptador, DT_Data_Lectura) Then
                                    Throw New Exception("Hi ha lectures posteriors! Comptador: " & C_Comptador)
                                End If
                            Else
                                If HiHaPosterior_LECTURACOMPTAEL(C_Comptador, DT_Data_Lectura) Then
                                    Throw New Exception("Hi ha lectures posteriors! Comptador: " & C_Comptador)
                                End If
                            End If
                            ' A row whose twelve readings are all zero, including one with every
                            ' reading cell empty, inserts nothing. It still passed the date,
                            ' existence and later-reading checks first.
                            If D_Lectura_P1 <> 0 Or
                               D_Lectura_P2 <> 0 Or
                               D_Lectura_P3 <> 0 Or
                               D_Lectura_P4 <> 0 Or
                               D_Lectura_P5 <> 0 Or
                               D_Lectura_P6 <> 0 Or
                               D_LecturaR_P1 <> 0 Or
                               D_LecturaR_P2 <> 0 Or
                               D_LecturaR_P3 <> 0 Or
                               D_LecturaR_P4 <> 0 Or
                               D_LecturaR_P5 <> 0 Or
                               D_LecturaR_P6 <> 0 Then
                                ' The two branches build the same record for different tables: the
                                ' ES branch uses the _LL columns and CUPS ids, the other the _LEL
                                ' columns and COMPTAEL ids. Any new field has to be added to both.
                                If ES Then
                                    DataLecturaR = DataTableCP.NewRow
                                    DataLecturaR("ID_LECTURACUPS_LL") = NUM_ARXIU_CC
                                    DataLecturaR("ID_FULL_LL") = NUM_FULL_CC
                                    ' LINIA stores the worksheet row number, so a stored line can
                                    ' be traced back to its row in the sheet.
                                    DataLecturaR("LINIA_LL") = i_fila
                                    DataLecturaR("C_CUPS_LL") = C_Comptador
                                    DataLecturaR("LECT_ACTIVA_P1_LL") = D_Lectura_P1
                                    DataLecturaR("LECT_ACTIVA_P2_LL") = D_Lectura_P2
                                    DataLecturaR("LECT_ACTIVA_P3_LL") = D_Lectura_P3
                                    DataLecturaR("LECT_ACTIVA_P4_LL") = D_Lectura_P4
                                    DataLecturaR("LECT_ACTIVA_P5_LL") = D_Lectura_P5
                                    DataLecturaR("LECT_ACTIVA_P6_LL") = D_Lectura_P6
                                    DataLecturaR("LECT_REACTIVA_P1_LL") = D_LecturaR_P1
                                    DataLecturaR("LECT_REACTIVA_P2_LL") = D_LecturaR_P2
                                    DataLecturaR("LECT_REACTIVA_P3_LL") = D_LecturaR_P3
                                    DataLecturaR("LECT_REACTIVA_P4_LL") = D_LecturaR_P4
                                    DataLecturaR("LECT_REACTIVA_P5_LL") = D_LecturaR_P5
                                    DataLecturaR("LECT_REACTIVA_P6_LL") = D_LecturaR_P6
                                    DataLecturaR("CONSUM_ACTIVA_P1_LL") = ConsumP1
                                    DataLecturaR("CONSUM_ACTIVA_P2_LL") = ConsumP2
                                    DataLecturaR("CONSUM_ACTIVA_P3_LL") = ConsumP3
                                    DataLecturaR("CONSUM_ACTIVA_P4_LL") = ConsumP4
                                    DataLecturaR("CONSUM_ACTIVA_P5_LL") = ConsumP5
                                    DataLecturaR("CONSUM_ACTIVA_P6_LL") = ConsumP6
                                    DataLecturaR("CONSUM_REACTIVA_P1_LL") = ConsumRP1
                                    DataLecturaR("CONSUM_REACTIVA_P2_LL") = ConsumRP2
                                    DataLecturaR("CONSUM_REACTIVA_P3_LL") = ConsumRP3
                                    DataLecturaR("CONSUM_REACTIVA_P4_LL") = ConsumRP4
                                    DataLecturaR("CONSUM_REACTIVA_P5_LL") = ConsumRP5
                                    DataLecturaR("CONSUM_REACTIVA_P6_LL") = ConsumRP6
                                    DataLecturaR("TOTAL_CONSUM_ACTIVA_LL") = T_Consumit_Com
                                    DataLecturaR("TOTAL_ENERGIA_REACTIVA_LL") = T_Consumit_Reac
                                    DataLecturaR("TOTAL_CONSUMIT_LL") = T_Consumit
                                    DataLecturaR("COSPHI_LL") = Cospi
                                    DataLecturaR("DATA_LECTURA_LL") = DT_Data_Lectura
                                    DataLecturaR("LECTURA_REAL_LL") = -1
                                    DataLecturaR("VALIDAT_LL") = VALIDAT
                                    ' When VALIDAT is "P", each non-zero previous reading is
                                    ' appended to the observations on its own line. For example,
                                    ' previous active P1 1200 with the rest 0 adds only a line
                                    ' "Activa1 Ant: 1200" after the observations read from the
                                    ' sheet.
                                    If VALIDAT = "P" Then
                                        If LecturaActivaP1_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa1 Ant: " & LecturaActivaP1_Anterior
                                        End If
                                        If LecturaActivaP2_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa2 Ant: " & LecturaActivaP2_Anterior
                                        End If
                                        If LecturaActivaP3_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa3 Ant: " & LecturaActivaP3_Anterior
                                        End If
                                        If LecturaActivaP4_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa4 Ant: " & LecturaActivaP4_Anterior
                                        End If
                                        If LecturaActivaP5_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa5 Ant: " & LecturaActivaP5_Anterior
                                        End If
                                        If LecturaActivaP6_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa6 Ant: " & LecturaActivaP6_Anterior
                                        End If
                                        If LecturaReactivaP1_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva1 Ant: " & LecturaReactivaP1_Anterior
                                        End If
                                        If LecturaReactivaP2_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva2 Ant: " & LecturaReactivaP2_Anterior
                                        End If
                                        If LecturaReactivaP3_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva3 Ant: " & LecturaReactivaP3_Anterior
                                        End If
                                        If LecturaReactivaP4_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva4 Ant: " & LecturaReactivaP4_Anterior
                                        End If
                                        If LecturaReactivaP5_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva5 Ant: " & LecturaReactivaP5_Anterior
                                        End If
                                        If LecturaReactivaP6_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva6 Ant: " & LecturaReactivaP6_Anterior
                                        End If
                                    End If
                                    DataLecturaR("OBSR_LL") = OBSR
                                    DataTableCP.Rows.Add(DataLecturaR)
                                    ' Update sends only rows in the Added state and leaves them
                                    ' Unchanged afterwards. Calling it after each row therefore
                                    ' inserts just the new row, inside the sheet transaction,
                                    ' while the table keeps all rows added so far.
                                    DataAdapterCP.Update(DataTableCP)
                                Else
                                    ' Mirror of the CUPS branch for LECTURACOMPTAELLIN, with the
                                    ' same fields, the same "P" observation rule and the same
                                    ' one-row Update.
                                    DataLecturaE = DataTableELCAP.NewRow
                                    DataLecturaE("ID_LECTURACOMPTAEL_LEL") = NUM_ARXIU_CE
                                    DataLecturaE("ID_FULL_LEL") = NUM_FULL_CE
                                    DataLecturaE("LINIA_LEL") = i_fila
                                    DataLecturaE("C_COMPTAEL_LEL") = C_Comptador
                                    DataLecturaE("LECT_ACTIVA_P1_LEL") = D_Lectura_P1
                                    DataLecturaE("LECT_ACTIVA_P2_LEL") = D_Lectura_P2
                                    DataLecturaE("LECT_ACTIVA_P3_LEL") = D_Lectura_P3
                                    DataLecturaE("LECT_ACTIVA_P4_LEL") = D_Lectura_P4
                                    DataLecturaE("LECT_ACTIVA_P5_LEL") = D_Lectura_P5
                                    DataLecturaE("LECT_ACTIVA_P6_LEL") = D_Lectura_P6
                                    DataLecturaE("LECT_REACTIVA_P1_LEL") = D_LecturaR_P1
                                    DataLecturaE("LECT_REACTIVA_P2_LEL") = D_LecturaR_P2
                                    DataLecturaE("LECT_REACTIVA_P3_LEL") = D_LecturaR_P3
                                    DataLecturaE("LECT_REACTIVA_P4_LEL") = D_LecturaR_P4
                                    DataLecturaE("LECT_REACTIVA_P5_LEL") = D_LecturaR_P5
                                    DataLecturaE("LECT_REACTIVA_P6_LEL") = D_LecturaR_P6
                                    DataLecturaE("CONSUM_ACTIVA_P1_LEL") = ConsumP1
                                    DataLecturaE("CONSUM_ACTIVA_P2_LEL") = ConsumP2
                                    DataLecturaE("CONSUM_ACTIVA_P3_LEL") = ConsumP3
                                    DataLecturaE("CONSUM_ACTIVA_P4_LEL") = ConsumP4
                                    DataLecturaE("CONSUM_ACTIVA_P5_LEL") = ConsumP5
                                    DataLecturaE("CONSUM_ACTIVA_P6_LEL") = ConsumP6
                                    DataLecturaE("CONSUM_REACTIVA_P1_LEL") = ConsumRP1
                                    DataLecturaE("CONSUM_REACTIVA_P2_LEL") = ConsumRP2
                                    DataLecturaE("CONSUM_REACTIVA_P3_LEL") = ConsumRP3
                                    DataLecturaE("CONSUM_REACTIVA_P4_LEL") = ConsumRP4
                                    DataLecturaE("CONSUM_REACTIVA_P5_LEL") = ConsumRP5
                                    DataLecturaE("CONSUM_REACTIVA_P6_LEL") = ConsumRP6
                                    DataLecturaE("TOTAL_CONSUM_ACTIVA_LEL") = T_Consumit_Com
                                    DataLecturaE("TOTAL_ENERGIA_REACTIVA_LEL") = T_Consumit_Reac
                                    DataLecturaE("TOTAL_CONSUMIT_LEL") = T_Consumit
                                    DataLecturaE("COSPHI_LEL") = Cospi
                                    DataLecturaE("DATA_LECTURA_LEL") = DT_Data_Lectura
                                    DataLecturaE("LECTURA_REAL_LEL") = -1
                                    DataLecturaE("VALIDAT_LEL") = VALIDAT
                                    If VALIDAT = "P" Then
                                        If LecturaActivaP1_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa1 Ant: " & LecturaActivaP1_Anterior
                                        End If
                                        If LecturaActivaP2_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa2 Ant: " & LecturaActivaP2_Anterior
                                        End If
                                        If LecturaActivaP3_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa3 Ant: " & LecturaActivaP3_Anterior
                                        End If
                                        If LecturaActivaP4_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa4 Ant: " & LecturaActivaP4_Anterior
                                        End If
                                        If LecturaActivaP5_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa5 Ant: " & LecturaActivaP5_Anterior
                                        End If
                                        If LecturaActivaP6_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Activa6 Ant: " & LecturaActivaP6_Anterior
                                        End If
                                        If LecturaReactivaP1_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva1 Ant: " & LecturaReactivaP1_Anterior
                                        End If
                                        If LecturaReactivaP2_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva2 Ant: " & LecturaReactivaP2_Anterior
                                        End If
                                        If LecturaReactivaP3_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva3 Ant: " & LecturaReactivaP3_Anterior
                                        End If
                                        If LecturaReactivaP4_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva4 Ant: " & LecturaReactivaP4_Anterior
                                        End If
                                        If LecturaReactivaP5_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva5 Ant: " & LecturaReactivaP5_Anterior
                                        End If
                                        If LecturaReactivaP6_Anterior <> 0 Then
                                            OBSR &= vbNewLine & "Reactiva6 Ant: " & LecturaReactivaP6_Anterior
                                        End If
                                    End If
                                    DataLecturaE("OBSR_LEL") = OBSR
                                    DataTableELCAP.Rows.Add(DataLecturaE)
                                    DataAdapterELCAP.Update(DataTableELCAP)
                                End If
                            End If
                        End If
                        i_fila += 1
                    Loop
                    ' Both sheet registrations are called again with False once every row of the
                    ' sheet is in, before the transaction is committed.
                    NUM_FULL_CC = Registre_LECTURACUPSCAP_FULLS(NUM_ARXIU_CC, FULL, False)
                    NUM_FULL_CE = Registre_LECTURACOMPTAEL_FULLS(NUM_ARXIU_CE, FULL, False)
                    Log("FULL IMPORTAT : " & FULL, Arxiu_Log)
                    CType(FRM.MdiParent, I_Principal).Text_SS("FULL IMPORTAT : " & FULL)
                    ' Committing here makes this sheet's rows permanent before the next sheet
                    ' starts. A failure in a later sheet rolls back only that sheet's transaction,
                    ' and clearing what earlier sheets committed is left to the group deletion in
                    ' Catch.
                    If TR IsNot Nothing Then
                        TR.Commit()
                        TR.Dispose()
                        TR = Nothing
                    End If
                    ' Adapters, tables and commands are disposed and set to Nothing per sheet, so
                    ' the next sheet starts with fresh objects and Finally finds no command left
                    ' to dispose.
                    If DataTableCP IsNot Nothing Then
                        DataTableCP.Dispose()
                        DataTableCP = Nothing
                    End If
                    If DataTableELCAP IsNot Nothing Then
                        DataTableELCAP.Dispose()
                        DataTableELCAP = Nothing
                    End If
                    If DataAdapterCP IsNot Nothing Then
                        DataAdapterCP.Dispose()
                        DataAdapterCP = Nothing
                    End If
                    If DataAdapterELCAP IsNot Nothing Then
                        DataAdapterELCAP.Dispose()
                        DataAdapterELCAP = Nothing
                    End If
                    If cmd_CUPS IsNot Nothing Then
                        cmd_CUPS.Dispose()
                        cmd_CUPS = Nothing
                    End If
                    If cmd_COMPTAEL IsNot Nothing Then
                        cmd_COMPTAEL.Dispose()
                        cmd_COMPTAEL = Nothing
                    End If
                Else
                    ' A skipped sheet opens no transaction and adds no rows, so a file whose
                    ' sheets were all imported earlier still ends on the success path.
                    Log("FULL IMPORTAT PREVIAMENT : " & FULL, Arxiu_Log)
                    CType(FRM.MdiParent, I_Principal).Text_SS("FULL IMPORTAT PREVIAMENT : " & FULL)
                End If
            Next
        Catch ex As Exception
            ' TR is Nothing when the failure happens outside a sheet's processing, for example
            ' while opening the workbook, in which case there is nothing to roll back.
            If TR IsNot Nothing Then
                TR.Rollback()
                TR.Dispose()
                TR = Nothing
            End If
            ' i_Columna holds the last column looked up, so the message points at the
            ' cell being read when the error happened. During the header scan it is the header
            ' column reached instead.
            Log("Error " & ARXIU & "/" & FULL & " Fila " & i_fila & " Columna " & i_Columna & ":" & ex.Message, Arxiu_Log)
            CType(FRM.MdiParent, I_Principal).Text_SS("Error " & ARXIU & "/" & FULL & " Fila " & i_fila & " Columna " & i_Columna & ":" & ex.Message)
            ' The file's two headers share one id (Registre_LECTURACOMPTAELCAP), so this deletes
            ' both groups.
            Esborrar_Grup_Lectures(NUM_ARXIU_CC)
            ' The workbook is closed and the COM objects released before the file is moved,
            ' because Excel keeps the file open while the workbook is loaded. Setting the
            ' variables to Nothing makes Finally skip closing and releasing them a second time.
            If xlWorkbook IsNot Nothing Then
                xlWorkbook.Close(Nothing, Nothing, Nothing)
            End If
            If xlApp IsNot Nothing Then
                xlApp.Workbooks.Close()
                xlApp.Quit()
            End If
            If xlRng IsNot Nothing Then Marshal.ReleaseComObject(xlRng)
            If xlWorksheet IsNot Nothing Then Marshal.ReleaseComObject(xlWorksheet)
            If xlWorkbook IsNot Nothing Then Marshal.ReleaseComObject(xlWorkbook)
            If xlApp IsNot Nothing Then Marshal.ReleaseComObject(xlApp)
            xlWorksheet = Nothing
            xlWorkbook = Nothing
            xlApp = Nothing
            ' The failed workbook goes to the folder named by the RUTA_FACTURES_ERROR setting.
            ' Error_Detectat then stops Finally from registering the file as imported or moving it
            ' to history.
            MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_ERROR") & "\" & ARXIU)
            Error_Detectat = True
        Finally
            ' On the success path these are still set, so Excel is shut down and released here,
            ' before the file is moved to history.
            If xlWorkbook IsNot Nothing Then
                xlWorkbook.Close(Nothing, Nothing, Nothing)
            End If
            If xlApp IsNot Nothing Then
                xlApp.Workbooks.Close()
                xlApp.Quit()
            End If
            If xlRng IsNot Nothing Then Marshal.ReleaseComObject(xlRng)
            If xlWorksheet IsNot Nothing Then Marshal.ReleaseComObject(xlWorksheet)
            If xlWorkbook IsNot Nothing Then Marshal.ReleaseComObject(xlWorkbook)
            If xlApp IsNot Nothing Then Marshal.ReleaseComObject(xlApp)
            xlWorksheet = Nothing
            xlWorkbook = Nothing
            xlApp = Nothing
            If cmd_CUPS IsNot Nothing Then
                cmd_CUPS.Dispose()
                cmd_CUPS = Nothing
            End If
            If cmd_COMPTAEL IsNot Nothing Then
                cmd_COMPTAEL.Dispose()
                cmd_COMPTAEL = Nothing
            End If
            ' Every Cells(...) call above creates a Range wrapper that is never released one by
            ' one. Collecting and waiting for finalizers lets those wrappers release their COM
            ' references, so the hidden Excel process can exit after Quit.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            ' Reached only when no exception was caught. Both file registrations are called with
            ' False, and the workbook is moved to the folder named by RUTA_FACTURES_HIST, so it is
            ' not picked up again from RUTA_ARXIU.
            If Error_Detectat = False Then
                NUM_ARXIU_CC = Registre_LECTURACUPSCAP(ARXIU, False)
                NUM_ARXIU_CE = Registre_LECTURACOMPTAELCAP(ARXIU, False)
                Log("ARXIU IMPORTAT: " & ARXIU, Arxiu_Log)
                CType(FRM.MdiParent, I_Principal).Text_SS("ARXIU IMPORTAT: " & ARXIU)
                MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_HIST") & "\" & ARXIU)
            End If
        End Try
    End Sub

End Module
