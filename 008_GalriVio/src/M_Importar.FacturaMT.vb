Imports OleDb
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Net.Mail

Imports MelviTor.M_BD
Imports CospiGestDll.I_CospiGestDll
Imports MelviTor.M_Constants
Imports Dependencies

Partial Public Module M_Importar


#Region "Importar Factura MT"
    ''' <summary>
    ''' Imports every sheet of workbook ARXIU found in RUTA_ARXIU. ARXIU, RUTA_ARXIU and Arxiu_Log
    ''' must be set before the call. FRM's MdiParent must be an I_Principal, because status text is
    ''' shown through it.
    ''' </summary>
    Public Sub Importar_Factura_MT(FRM As Form)
        ' The four COM references start as Nothing so that the Catch and Finally blocks can test
        ' which Excel objects were actually created and close or release only those.
        Dim Xl As Excel.Application = Nothing
        Dim Sheet As Excel.Worksheet = Nothing
        Dim Workbook As Excel.Workbook = Nothing
        Dim R As Excel.Range = Nothing
        Dim Col_Falten As String = ""
        Dim K As Integer, I As Integer
        Dim SQL As String
        ' Comanda is kept at method level so that the Finally block can dispose it when a sheet
        ' fails before the disposal at the end of that sheet's processing.
        Dim Comanda As OleDb.OleDbCommand = Nothing
        ' Error_Detectat is set only in the Catch block. The Finally block uses it to decide
        ' whether the workbook goes to the history folder or stays where the Catch block already
        ' moved it.
        Dim Error_Detectat As Boolean = False
        Try
            Log("IMPORTANT LLIBRE : " & ARXIU, Arxiu_Log) : DirectCast(FRM.MdiParent, I_Principal).Text_SS("IMPORTANT LLIBRE : " & ARXIU)

            ' The Excel process started here stays alive until Quit is called and every COM
            ' reference to it is released. The Catch and Finally blocks both take part in that
            ' cleanup.
            Xl = New Excel.Application()

            ' Excel started through interop has no visible window. A prompt raised while opening
            ' or closing would block the import with no one there to answer it.
            Xl.AlertBeforeOverwriting = False
            Xl.DisplayAlerts = False

            ' The path is RUTA_ARXIU and ARXIU joined by a single backslash. If Open throws,
            ' control jumps to the Catch block before the file record is registered with True. The
            ' Finally block still calls Registre_FACTURACAP with False for that file.
            Workbook = Xl.Workbooks.Open(RUTA_ARXIU & "\" & ARXIU)

            ' The file record is registered here with True. It is registered again with False in
            ' the Finally block, which runs on success and on failure.
            NUM_ARXIU = Registre_FACTURACAP(ARXIU, True)

            ' Sheets are visited in workbook order, and Sheet is overwritten on each pass. If a
            ' sheet fails, the Catch block stops the loop, so later sheets in the workbook are
            ' left for a later run.
            For Each Sheet In Workbook.Sheets
                ' FULL is module-level. It carries the current sheet name into FullExists,
                ' Registre_FACTURACAP_FULLS and every log message, including the one in the Catch
                ' block. The name is used exactly as Excel reports it, so a renamed sheet is
                ' treated as a new one.
                FULL = Sheet.Name
                ' An empty cell's Value is Nothing, and CStr of Nothing is Nothing. Checking first
                ' avoids calling Trim on it. The comparison after Trim is case-sensitive.
                If Not IsNothing(CType(Sheet.Cells(1, 1), Excel.Range).Value) Then
                    ' CStr turns any cell value into text before Trim, so a number in A1 is
                    ' compared as its text form. For example, " SECTOR " passes, while "Sector"
                    ' and "SECTOR1" do not.
                    If CStr(CType(Sheet.Cells(1, 1), Excel.Range).Value).Trim = "SECTOR" Then
                        Processar_Full = True
                    Else
                        Processar_Full = False
                    End If
                Else
                    Processar_Full = False
                End If

                ' A sheet is imported only if its A1 reads SECTOR and FullExists finds no record
                ' of it under this file number. Running the same workbook again therefore skips
                ' sheets already recorded and retries the rest.
                If FullExists(NUM_ARXIU, FULL) = False And Processar_Full Then

                    ' The same text goes to the log file and to the main form's status line, here
                    ' and in the other Log and Text_SS pairs below.
                    Log("IMPORTANT FULL : " & FULL, Arxiu_Log) : DirectCast(FRM.MdiParent, I_Principal).Text_SS("IMPORTANT FULL : " & FULL)

                    ' A new adapter and a new table are created for each sheet. Each table
                    ' therefore holds only the current sheet's rows, and Update never resends rows
                    ' that belong to an earlier sheet.
                    Dim Adaptador As New OleDb.OleDbDataAdapter
                    Dim Taula As New DataTable

                    ' Each sheet gets its own transaction. A failure rolls back only the sheet in
                    ' progress, and sheets committed earlier stay in the database.
                    MelviTor.M_Connexio.TR = MelviTor.M_Connexio.BD.BeginTransaction(System.Data.IsolationLevel.ReadCommitted)

                    ' The sheet record is registered with True once the transaction has begun, and
                    ' with False after all its rows are inserted.
                    NUM_FULL = Registre_FACTURACAP_FULLS(NUM_ARXIU, FULL, True)

                    ' Fila is declared once for the sheet. Each data row gets a new DataRow from
                    ' NewRow, so rows already added to Taula are never changed afterwards.
                    Dim Fila As DataRow

                    ' The command is created on the shared connection that the sheet's transaction
                    ' was begun on, and it serves as the adapter's SelectCommand.
                    Comanda = MelviTor.M_Connexio.BD.CreateCommand()

                    ' NUM_ARXIU and NUM_FULL are numbers concatenated into the filter. The result
                    ' limits the table to this file and this sheet.
                    SQL = "SELECT * FROM FACTURALIN WHERE ID_FACTURA_FL = " & NUM_ARXIU & " AND ID_FULL_FL = " & NUM_FULL

                    ' Any rows that Fill loads for this filter are marked Unchanged. Update
                    ' therefore never inserts them again, and only the rows built below are sent.
                    Comanda.CommandText = SQL
                    ' With OleDb, a command on a connection that has a pending transaction must
                    ' carry that transaction, or executing it throws.
                    If Not MelviTor.M_Connexio.TR Is Nothing Then
                        Comanda.Transaction = MelviTor.M_Connexio.TR
                    End If
                    ' The adapter's SelectCommand is both the query Fill runs and the source from
                    ' which the command builder works out the table and its columns.
                    Adaptador.SelectCommand = Comanda
                    ' The builder derives the INSERT from the single-table SELECT above. That is
                    ' why SelectCommand has to be assigned before GetInsertCommand is called.
                    Dim Builder As New OleDb.OleDbCommandBuilder(Adaptador)
                    ' Only an insert command is taken from the builder. This is enough because
                    ' every row in Taula is either loaded by Fill or newly added, and none is ever
                    ' modified or deleted.
                    Adaptador.InsertCommand = Builder.GetInsertCommand()

                    ' Fill gives Taula the FACTURALIN column schema that NewRow relies on below.
                    Adaptador.Fill(Taula)
                    Dim S_Columna As String
                    ' DictCols is module-level and is cleared for every sheet, so only the headers
                    ' of the current sheet are mapped to column numbers.
                    DictCols.Clear()
                    ' The scan starts at column A. A1 holds SECTOR, which matches no branch below,
                    ' so column 1 is never mapped.
                    I = 1
                    ' COLUMNES_MT is a list of bracketed names, one per expected header, and each
                    ' header found removes its token. Example: "[TARIFA][IVA]" with only TARIFA
                    ' present leaves "[IVA]", which goes into the error message. Any text in
                    ' COLUMNES_MT outside the brackets is never removed, so the check would fail
                    ' on every sheet.
                    Col_Falten = COLUMNES_MT

                    ' The header scan stops at the first empty cell in row 1, so columns after a
                    ' gap are never mapped. Matching ignores case through UCase but does not trim,
                    ' so a header with a surrounding space counts as missing.
                    Do While CStr(CType(Sheet.Cells(1, I), Excel.Range).Value) <> ""
                        ' For example, a row 1 reading SECTOR, cupsree, TARIFA maps CUPSREE to
                        ' column 2 and TARIFA to column 3. A header that is not listed here is
                        ' read and then ignored.
                        S_Columna = UCase(CStr(CType(Sheet.Cells(1, I), Excel.Range).Value))
                        ' Each branch stores the column number under the header's name and removes
                        ' the matching bracketed token from Col_Falten. Adding a new expected
                        ' header needs both a branch here and a token in COLUMNES_MT.
                        If S_Columna = "CUPSREE" Then
                            DictCols.Add("CUPSREE", I)
                            Col_Falten = Replace(Col_Falten, "[CUPSREE]", "")
                        ElseIf S_Columna = "TARIFA" Then
                            DictCols.Add("TARIFA", I)
                            Col_Falten = Replace(Col_Falten, "[TARIFA]", "")
                        ElseIf S_Columna = "POTENCIA_CONTRATADA1" Then
                            DictCols.Add("POTENCIA_CONTRATADA1", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_CONTRATADA1]", "")
                        ElseIf S_Columna = "POTENCIA_CONTRATADA2" Then
                            DictCols.Add("POTENCIA_CONTRATADA2", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_CONTRATADA2]", "")
                        ElseIf S_Columna = "POTENCIA_CONTRATADA3" Then
                            DictCols.Add("POTENCIA_CONTRATADA3", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_CONTRATADA3]", "")
                        ElseIf S_Columna = "POTENCIA_CONTRATADA4" Then
                            DictCols.Add("POTENCIA_CONTRATADA4", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_CONTRATADA4]", "")
                        ElseIf S_Columna = "POTENCIA_CONTRATADA5" Then
                            DictCols.Add("POTENCIA_CONTRATADA5", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_CONTRATADA5]", "")
                        ElseIf S_Columna = "POTENCIA_CONTRATADA6" Then
                            DictCols.Add("POTENCIA_CONTRATADA6", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_CONTRATADA6]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA1" Then
                            DictCols.Add("POTENCIA_MAXIMA1", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA1]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA2" Then
                            DictCols.Add("POTENCIA_MAXIMA2", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA2]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA3" Then
                            DictCols.Add("POTENCIA_MAXIMA3", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA3]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA4" Then
                            DictCols.Add("POTENCIA_MAXIMA4", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA4]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA5" Then
                            DictCols.Add("POTENCIA_MAXIMA5", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA5]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA6" Then
                            DictCols.Add("POTENCIA_MAXIMA6", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA6]", "")
                        ElseIf S_Columna = "CONSUMO_ACTIVA1" Then
                            DictCols.Add("CONSUMO_ACTIVA1", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_ACTIVA1]", "")
                        ElseIf S_Columna = "CONSUMO_ACTIVA2" Then
                            DictCols.Add("CONSUMO_ACTIVA2", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_ACTIVA2]", "")
                        ElseIf S_Columna = "CONSUMO_ACTIVA3" Then
                            DictCols.Add("CONSUMO_ACTIVA3", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_ACTIVA3]", "")
                        ElseIf S_Columna = "CONSUMO_ACTIVA4" Then
                            DictCols.Add("CONSUMO_ACTIVA4", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_ACTIVA4]", "")
                        ElseIf S_Columna = "CONSUMO_ACTIVA5" Then
                            DictCols.Add("CONSUMO_ACTIVA5", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_ACTIVA5]", "")
                        ElseIf S_Columna = "CONSUMO_ACTIVA6" Then
                            DictCols.Add("CONSUMO_ACTIVA6", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_ACTIVA6]", "")
                        ElseIf S_Columna = "CONSUMO_ACTIVA_TOT" Then
                            DictCols.Add("CONSUMO_ACTIVA_TOT", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_ACTIVA_TOT]", "")
                        ElseIf S_Columna = "CONSUMO_REACTIVA_TOT" Then
                            DictCols.Add("CONSUMO_REACTIVA_TOT", I)
                            Col_Falten = Replace(Col_Falten, "[CONSUMO_REACTIVA_TOT]", "")
                        ElseIf S_Columna = "ISE" Then
                            DictCols.Add("ISE", I)
                            Col_Falten = Replace(Col_Falten, "[ISE]", "")
                        ElseIf S_Columna = "IVA" Then
                            DictCols.Add("IVA", I)
                            Col_Falten = Replace(Col_Falten, "[IVA]", "")
                        ElseIf S_Columna = "IFACTURA" Then
                            DictCols.Add("IFACTURA", I)
                            Col_Falten = Replace(Col_Falten, "[IFACTURA]", "")
                        ElseIf S_Columna = "FFACTURA" Then
                            DictCols.Add("FFACTURA", I)
                            Col_Falten = Replace(Col_Falten, "[FFACTURA]", "")
                        ElseIf S_Columna = "FFACTDES" Then
                            DictCols.Add("FFACTDES", I)
                            Col_Falten = Replace(Col_Falten, "[FFACTDES]", "")
                        ElseIf S_Columna = "FFACTHAS" Then
                            DictCols.Add("FFACTHAS", I)
                            Col_Falten = Replace(Col_Falten, "[FFACTHAS]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA1" Then
                            DictCols.Add("POTENCIA_MAXIMA1", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA1]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA2" Then
                            DictCols.Add("POTENCIA_MAXIMA2", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA2]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA3" Then
                            DictCols.Add("POTENCIA_MAXIMA3", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA3]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA4" Then
                            DictCols.Add("POTENCIA_MAXIMA4", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA4]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA5" Then
                            DictCols.Add("POTENCIA_MAXIMA5", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA5]", "")
                        ElseIf S_Columna = "POTENCIA_MAXIMA6" Then
                            DictCols.Add("POTENCIA_MAXIMA6", I)
                            Col_Falten = Replace(Col_Falten, "[POTENCIA_MAXIMA6]", "")
                        ElseIf S_Columna = "EXCESO_REACTIVA1" Then
                            DictCols.Add("EXCESO_REACTIVA1", I)
                            Col_Falten = Replace(Col_Falten, "[EXCESO_REACTIVA1]", "")
                        ElseIf S_Columna = "EXCESO_REACTIVA2" Then
                            DictCols.Add("EXCESO_REACTIVA2", I)
                            Col_Falten = Replace(Col_Falten, "[EXCESO_REACTIVA2]", "")
                        ElseIf S_Columna = "EXCESO_REACTIVA3" Then
                            DictCols.Add("EXCESO_REACTIVA3", I)
                            Col_Falten = Replace(Col_Falten, "[EXCESO_REACTIVA3]", "")
                        ElseIf S_Columna = "EXCESO_REACTIVA4" Then
                            DictCols.Add("EXCESO_REACTIVA4", I)
                            Col_Falten = Replace(Col_Falten, "[EXCESO_REACTIVA4]", "")
                        ElseIf S_Columna = "EXCESO_REACTIVA5" Then
                            DictCols.Add("EXCESO_REACTIVA5", I)
                            Col_Falten = Replace(Col_Falten, "[EXCESO_REACTIVA5]", "")
                        ElseIf S_Columna = "EXCESO_REACTIVA6" Then
                            DictCols.Add("EXCESO_REACTIVA6", I)
                            Col_Falten = Replace(Col_Falten, "[EXCESO_REACTIVA6]", "")
                        ElseIf S_Columna = "TCONFAC1" Then
                            DictCols.Add("TCONFAC1", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC1]", "")
                        ElseIf S_Columna = "ICONFAC1" Then
                            DictCols.Add("ICONFAC1", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC1]", "")
                        ElseIf S_Columna = "TCONFAC2" Then
                            DictCols.Add("TCONFAC2", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC2]", "")
                        ElseIf S_Columna = "ICONFAC2" Then
                            DictCols.Add("ICONFAC2", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC2]", "")
                        ElseIf S_Columna = "TCONFAC3" Then
                            DictCols.Add("TCONFAC3", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC3]", "")
                        ElseIf S_Columna = "ICONFAC3" Then
                            DictCols.Add("ICONFAC3", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC3]", "")
                        ElseIf S_Columna = "TCONFAC4" Then
                            DictCols.Add("TCONFAC4", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC4]", "")
                        ElseIf S_Columna = "ICONFAC4" Then
                            DictCols.Add("ICONFAC4", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC4]", "")
                        ElseIf S_Columna = "TCONFAC5" Then
                            DictCols.Add("TCONFAC5", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC5]", "")
                        ElseIf S_Columna = "ICONFAC5" Then
                            DictCols.Add("ICONFAC5", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC5]", "")
                        ElseIf S_Columna = "TCONFAC6" Then
                            DictCols.Add("TCONFAC6", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC6]", "")
                        ElseIf S_Columna = "ICONFAC6" Then
                            DictCols.Add("ICONFAC6", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC6]", "")
                        ElseIf S_Columna = "TCONFAC7" Then
                            DictCols.Add("TCONFAC7", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC7]", "")
                        ElseIf S_Columna = "ICONFAC7" Then
                            DictCols.Add("ICONFAC7", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC7]", "")
                        ElseIf S_Columna = "TCONFAC8" Then
                            DictCols.Add("TCONFAC8", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC8]", "")
                        ElseIf S_Columna = "ICONFAC8" Then
                            DictCols.Add("ICONFAC8", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC8]", "")
                        ElseIf S_Columna = "TCONFAC9" Then
                            DictCols.Add("TCONFAC9", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC9]", "")
                        ElseIf S_Columna = "ICONFAC9" Then
                            DictCols.Add("ICONFAC9", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC9]", "")
                        ElseIf S_Columna = "TCONFAC10" Then
                            DictCols.Add("TCONFAC10", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC10]", "")
                        ElseIf S_Columna = "ICONFAC10" Then
                            DictCols.Add("ICONFAC10", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC10]", "")
                        ElseIf S_Columna = "TCONFAC11" Then
                            DictCols.Add("TCONFAC11", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC11]", "")
                        ElseIf S_Columna = "ICONFAC11" Then
                            DictCols.Add("ICONFAC11", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC11]", "")
                        ElseIf S_Columna = "TCONFAC12" Then
                            DictCols.Add("TCONFAC12", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC12]", "")
                        ElseIf S_Columna = "ICONFAC12" Then
                            DictCols.Add("ICONFAC12", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC12]", "")
                        ElseIf S_Columna = "TCONFAC13" Then
                            DictCols.Add("TCONFAC13", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC13]", "")
                        ElseIf S_Columna = "ICONFAC13" Then
                            DictCols.Add("ICONFAC13", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC13]", "")
                        ElseIf S_Columna = "TCONFAC14" Then
                            DictCols.Add("TCONFAC14", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC14]", "")
                        ElseIf S_Columna = "ICONFAC14" Then
                            DictCols.Add("ICONFAC14", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC14]", "")
                        ElseIf S_Columna = "TCONFAC15" Then
                            DictCols.Add("TCONFAC15", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC15]", "")
                        ElseIf S_Columna = "ICONFAC15" Then
                            DictCols.Add("ICONFAC15", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC15]", "")
                        ElseIf S_Columna = "TCONFAC16" Then
                            DictCols.Add("TCONFAC16", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC16]", "")
                        ElseIf S_Columna = "ICONFAC16" Then
                            DictCols.Add("ICONFAC16", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC16]", "")
                        ElseIf S_Columna = "TCONFAC17" Then
                            DictCols.Add("TCONFAC17", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC17]", "")
                        ElseIf S_Columna = "ICONFAC17" Then
                            DictCols.Add("ICONFAC17", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC17]", "")
                        ElseIf S_Columna = "TCONFAC18" Then
                            DictCols.Add("TCONFAC18", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC18]", "")
                        ElseIf S_Columna = "ICONFAC18" Then
                            DictCols.Add("ICONFAC18", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC18]", "")
                        ElseIf S_Columna = "TCONFAC19" Then
                            DictCols.Add("TCONFAC19", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC19]", "")
                        ElseIf S_Columna = "ICONFAC19" Then
                            DictCols.Add("ICONFAC19", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC19]", "")
                        ElseIf S_Columna = "TCONFAC20" Then
                            DictCols.Add("TCONFAC20", I)
                            Col_Falten = Replace(Col_Falten, "[TCONFAC20]", "")
                        ElseIf S_Columna = "ICONFAC20" Then
                            DictCols.Add("ICONFAC20", I)
                            Col_Falten = Replace(Col_Falten, "[ICONFAC20]", "")
                        End If
                        I += 1
                    Loop


                    ' Stops the sheet before any data row is read, so no partial set of columns is
                    ' ever imported.
                    If Len(Col_Falten) > 0 Then
                        Throw New Exception("No han estat informats tots els camps! Falten " & Col_Falten)
                    End If

                    ' Data starts on row 2 and ends at the first row whose column A is empty.
                    ' Column A is only tested here and never read into the line.
                    K = 2

                    ' In a Visual Basic string comparison, Nothing counts as an empty string, so
                    ' an empty cell in column A ends the loop. A cell holding 0 converts to "0"
                    ' and is still read as a data row.
                    While CStr(CType(Sheet.Cells(K, 1), Excel.Range).Value) <> ""

                        ' The status line shows the Excel row number that is being read, which is
                        ' the same number later stored in LINIA_FL.
                        DirectCast(FRM.MdiParent, I_Principal).Text_SS("Fila " & K & " " & ARXIU & " / " & FULL)

                        ' Locals that have an initializer are reset at the start of each pass
                        ' through the loop. The TConFac variables have no initializer, but each
                        ' one is assigned from its cell on every pass, so no value from the
                        ' previous row survives.
                        Dim CUPS As String = ""
                        Dim Tarifa As String = ""
                        Dim Potencia_Contractada As Double = 0
                        Dim Potencia_Contractada1 As Double = 0
                        Dim Potencia_Contractada2 As Double = 0
                        Dim Potencia_Contractada3 As Double = 0
                        Dim Potencia_Contractada4 As Double = 0
                        Dim Potencia_Contractada5 As Double = 0
                        Dim Potencia_Contractada6 As Double = 0
                        Dim Lectura_max_p1_p6 As Double = 0
                        Dim Potencia_Facturada1 As Double = 0
                        Dim Potencia_Facturada2 As Double = 0
                        Dim Potencia_Facturada3 As Double = 0
                        Dim Potencia_Facturada4 As Double = 0
                        Dim Potencia_Facturada5 As Double = 0
                        Dim Potencia_Facturada6 As Double = 0
                        Dim Activa1 As Double = 0
                        Dim Activa2 As Double = 0
                        Dim Activa3 As Double = 0
                        Dim Activa4 As Double = 0
                        Dim Activa5 As Double = 0
                        Dim Activa6 As Double = 0
                        Dim Total_Consum_Activa As Double = 0
                        Dim Total_Energia_Reactiva As Double = 0
                        Dim Impostos_Electrics As Double = 0
                        Dim IVA As Double = 0
                        ' Cost_Total_Mensual is read from the IFACTURA column. It is both stored
                        ' as the monthly total and used as the numerator of the unit cost.
                        Dim Cost_Total_Mensual As Double = 0
                        ' These 1899 defaults are always overwritten below, because every date is
                        ' assigned from its cell. An empty cell yields Date's default value, not
                        ' 1899.
                        Dim Fecha_Factura As Date = CDate("01/01/1899")
                        Dim Consum_Desde As Date = CDate("01/01/1899")
                        Dim Consum_Fins As Date = CDate("01/01/1899")
                        Dim EnergiaReactivaExcesP1 As Double = 0
                        Dim EnergiaReactivaExcesP2 As Double = 0
                        Dim EnergiaReactivaExcesP3 As Double = 0
                        Dim EnergiaReactivaExcesP4 As Double = 0
                        Dim EnergiaReactivaExcesP5 As Double = 0
                        Dim EnergiaReactivaExcesP6 As Double = 0
                        Dim TEnergiaReactivaExces As Double = 0
                        Dim Cost_Unitari_Mensual As Double = 0
                        Dim Consum_Per_Kw As Double = 0
                        ' CosPhi is calculated only from the two totals read from the sheet, not
                        ' from the per-period values.
                        Dim CosPhi As Double = 0
                        ' Implicit conversion to Integer rounds half to even, so a cell holding
                        ' 2.5 becomes 2.
                        Dim TConFac1, TConFac2, TConFac3, TConFac4, TConFac5, TConFac6, TConFac7, TConFac8, TConFac9, TConFac10, TConFac11, TConFac12, TConFac13, TConFac14, TConFac15, TConFac16, TConFac17, TConFac18, TConFac19, TConFac20 As Integer

                        ' These module-level costs are written into every row further down.
                        ' Zeroing them here keeps one row's values from carrying into the next
                        ' before the Assignar_Valor_ICONFAC calls run.
                        COSTE_ENERGIA_ACTIVA = 0
                        COSTE_POTENCIA = 0
                        COSTE_EXCESO_POTENCIA = 0
                        COSTE_ENERGIA_REACTIVA = 0
                        COSTE_ALQUILER_EQUIPOS = 0

                        I = DictCols.Item("CUPSREE") : CUPS = CType(Sheet.Cells(K, I), Excel.Range).Value 'CUPSREE
                        ' Tarifa is only passed to Comprovar_Inserir_POLISSA below. It is not
                        ' written to the FACTURALIN row.
                        I = DictCols.Item("TARIFA") : Tarifa = CType(Sheet.Cells(K, I), Excel.Range).Value 'TARIFA
                        I = DictCols.Item("POTENCIA_CONTRATADA1") : Potencia_Contractada1 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_CONTRATADA1
                        I = DictCols.Item("POTENCIA_CONTRATADA2") : Potencia_Contractada2 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_CONTRATADA2
                        I = DictCols.Item("POTENCIA_CONTRATADA3") : Potencia_Contractada3 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_CONTRATADA3
                        I = DictCols.Item("POTENCIA_CONTRATADA4") : Potencia_Contractada4 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_CONTRATADA4
                        I = DictCols.Item("POTENCIA_CONTRATADA5") : Potencia_Contractada5 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_CONTRATADA5
                        I = DictCols.Item("POTENCIA_CONTRATADA6") : Potencia_Contractada6 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_CONTRATADA6

                        ' The POTENCIA_MAXIMA columns fill the Potencia_Facturada variables. These
                        ' are stored twice, under POT_FACTURADA and under LECT_HASTA_MAX, and they
                        ' also feed the maximum stored as LECTURA_MAX_P1_P6_FL.
                        I = DictCols.Item("POTENCIA_MAXIMA1") : Potencia_Facturada1 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_MAXIMA1
                        I = DictCols.Item("POTENCIA_MAXIMA2") : Potencia_Facturada2 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_MAXIMA2
                        I = DictCols.Item("POTENCIA_MAXIMA3") : Potencia_Facturada3 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_MAXIMA3
                        I = DictCols.Item("POTENCIA_MAXIMA4") : Potencia_Facturada4 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_MAXIMA4
                        I = DictCols.Item("POTENCIA_MAXIMA5") : Potencia_Facturada5 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_MAXIMA5
                        I = DictCols.Item("POTENCIA_MAXIMA6") : Potencia_Facturada6 = CType(Sheet.Cells(K, I), Excel.Range).Value 'POTENCIA_MAXIMA6

                        ' The six period consumptions are stored as they are. The total comes from
                        ' its own CONSUMO_ACTIVA_TOT column and is never compared with their sum.
                        I = DictCols.Item("CONSUMO_ACTIVA1") : Activa1 = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_ACTIVA1
                        I = DictCols.Item("CONSUMO_ACTIVA2") : Activa2 = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_ACTIVA2
                        I = DictCols.Item("CONSUMO_ACTIVA3") : Activa3 = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_ACTIVA3
                        I = DictCols.Item("CONSUMO_ACTIVA4") : Activa4 = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_ACTIVA4
                        I = DictCols.Item("CONSUMO_ACTIVA5") : Activa5 = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_ACTIVA5
                        I = DictCols.Item("CONSUMO_ACTIVA6") : Activa6 = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_ACTIVA6
                        I = DictCols.Item("CONSUMO_ACTIVA_TOT") : Total_Consum_Activa = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_ACTIVA_TOT
                        I = DictCols.Item("CONSUMO_REACTIVA_TOT") : Total_Energia_Reactiva = CType(Sheet.Cells(K, I), Excel.Range).Value 'CONSUMO_REACTIVA_TOT
                        ' Each TCONFAC value is read first and then passed, together with the
                        ' sheet, row K and its own column I, to Assignar_Valor_ICONFAC. The
                        ' TConFac variables themselves are never written to the row. The COSTE
                        ' values stored later are read only after all twenty calls, so these calls
                        ' must stay before NewRow.
                        I = DictCols.Item("TCONFAC1") : TConFac1 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC1
                        Assignar_Valor_ICONFAC(TConFac1, Sheet, K, I)
                        I = DictCols.Item("TCONFAC2") : TConFac2 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC2
                        Assignar_Valor_ICONFAC(TConFac2, Sheet, K, I)
                        I = DictCols.Item("TCONFAC3") : TConFac3 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC3
                        Assignar_Valor_ICONFAC(TConFac3, Sheet, K, I)
                        I = DictCols.Item("TCONFAC4") : TConFac4 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC4
                        Assignar_Valor_ICONFAC(TConFac4, Sheet, K, I)
                        I = DictCols.Item("TCONFAC5") : TConFac5 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC5
                        Assignar_Valor_ICONFAC(TConFac5, Sheet, K, I)
                        I = DictCols.Item("TCONFAC6") : TConFac6 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC6
                        Assignar_Valor_ICONFAC(TConFac6, Sheet, K, I)
                        I = DictCols.Item("TCONFAC7") : TConFac7 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC7
                        Assignar_Valor_ICONFAC(TConFac7, Sheet, K, I)
                        I = DictCols.Item("TCONFAC8") : TConFac8 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC8
                        Assignar_Valor_ICONFAC(TConFac8, Sheet, K, I)
                        I = DictCols.Item("TCONFAC9") : TConFac9 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC9
                        Assignar_Valor_ICONFAC(TConFac9, Sheet, K, I)
                        I = DictCols.Item("TCONFAC10") : TConFac10 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC10
                        Assignar_Valor_ICONFAC(TConFac10, Sheet, K, I)
                        I = DictCols.Item("TCONFAC11") : TConFac11 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC11
                        Assignar_Valor_ICONFAC(TConFac11, Sheet, K, I)
                        I = DictCols.Item("TCONFAC12") : TConFac12 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC12
                        Assignar_Valor_ICONFAC(TConFac12, Sheet, K, I)
                        I = DictCols.Item("TCONFAC13") : TConFac13 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC13
                        Assignar_Valor_ICONFAC(TConFac13, Sheet, K, I)
                        I = DictCols.Item("TCONFAC14") : TConFac14 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC14
                        Assignar_Valor_ICONFAC(TConFac14, Sheet, K, I)
                        I = DictCols.Item("TCONFAC15") : TConFac15 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC15
                        Assignar_Valor_ICONFAC(TConFac15, Sheet, K, I)
                        I = DictCols.Item("TCONFAC16") : TConFac16 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC16
                        Assignar_Valor_ICONFAC(TConFac16, Sheet, K, I)
                        I = DictCols.Item("TCONFAC17") : TConFac17 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC17
                        Assignar_Valor_ICONFAC(TConFac17, Sheet, K, I)
                        I = DictCols.Item("TCONFAC18") : TConFac18 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC18
                        Assignar_Valor_ICONFAC(TConFac18, Sheet, K, I)
                        I = DictCols.Item("TCONFAC19") : TConFac19 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC19
                        Assignar_Valor_ICONFAC(TConFac19, Sheet, K, I)
                        I = DictCols.Item("TCONFAC20") : TConFac20 = CType(Sheet.Cells(K, I), Excel.Range).Value 'TCONFAC20
                        Assignar_Valor_ICONFAC(TConFac20, Sheet, K, I)
                        ' ISE and IVA are copied from the sheet into the cost columns without any
                        ' calculation.
                        I = DictCols.Item("ISE") : Impostos_Electrics = CType(Sheet.Cells(K, I), Excel.Range).Value 'ISE
                        I = DictCols.Item("IVA") : IVA = CType(Sheet.Cells(K, I), Excel.Range).Value 'IVA
                        I = DictCols.Item("IFACTURA") : Cost_Total_Mensual = CType(Sheet.Cells(K, I), Excel.Range).Value 'I_FACTURA
                        ' The three dates go through the same implicit conversion. A cell that
                        ' Excel holds as a date arrives as a Date, while text is parsed with the
                        ' current culture and throws if it cannot be read as a date.
                        I = DictCols.Item("FFACTURA") : Fecha_Factura = CType(Sheet.Cells(K, I), Excel.Range).Value 'F_FACTURA
                        I = DictCols.Item("FFACTDES") : Consum_Desde = CType(Sheet.Cells(K, I), Excel.Range).Value 'FFACTDES
                        I = DictCols.Item("FFACTHAS") : Consum_Fins = CType(Sheet.Cells(K, I), Excel.Range).Value 'FFACTHAS
                        ' Each excess-reactive period is stored in its own REACTIVA_FACTURAR
                        ' column and is also added into the total calculated below.
                        I = DictCols.Item("EXCESO_REACTIVA1") : EnergiaReactivaExcesP1 = CType(Sheet.Cells(K, I), Excel.Range).Value 'EXCESO_REACTIVA1
                        I = DictCols.Item("EXCESO_REACTIVA2") : EnergiaReactivaExcesP2 = CType(Sheet.Cells(K, I), Excel.Range).Value 'EXCESO_REACTIVA2
                        I = DictCols.Item("EXCESO_REACTIVA3") : EnergiaReactivaExcesP3 = CType(Sheet.Cells(K, I), Excel.Range).Value 'EXCESO_REACTIVA3
                        I = DictCols.Item("EXCESO_REACTIVA4") : EnergiaReactivaExcesP4 = CType(Sheet.Cells(K, I), Excel.Range).Value 'EXCESO_REACTIVA4
                        I = DictCols.Item("EXCESO_REACTIVA5") : EnergiaReactivaExcesP5 = CType(Sheet.Cells(K, I), Excel.Range).Value 'EXCESO_REACTIVA5
                        I = DictCols.Item("EXCESO_REACTIVA6") : EnergiaReactivaExcesP6 = CType(Sheet.Cells(K, I), Excel.Range).Value 'EXCESO_REACTIVA6

                        ' Contracted power for the line is the largest of the six periods.
                        ' Example: 50, 50, 80, 80, 100 and 450 give 450. Starting from
                        ' Double.MinValue guarantees the result is one of the six values, even
                        ' when all are negative.
                        Dim Valors As Double() = {Potencia_Contractada1, Potencia_Contractada2, Potencia_Contractada3, Potencia_Contractada4, Potencia_Contractada5, Potencia_Contractada6}
                        Dim Maxim As Double = Double.MinValue
                        For Each Valor As Double In Valors
                            Maxim = Math.Max(Maxim, Valor)
                        Next
                        ' This maximum is stored as POT_CONTRACTADA_FL and is also the power
                        ' passed to Comprovar_Inserir_POLISSA.
                        Potencia_Contractada = Maxim
                        ' The largest billed power over the six periods is computed the same way
                        ' and stored as LECTURA_MAX_P1_P6_FL.
                        Valors = {Potencia_Facturada1, Potencia_Facturada2, Potencia_Facturada3, Potencia_Facturada4, Potencia_Facturada5, Potencia_Facturada6}
                        Maxim = Double.MinValue
                        For Each Valor As Double In Valors
                            Maxim = Math.Max(Maxim, Valor)
                        Next
                        Lectura_max_p1_p6 = Maxim

                        ' The six excess-reactive periods are summed into the single total stored
                        ' as TOTAL_ENERGIA_REACTIVA_FACT_FL.
                        TEnergiaReactivaExces = EnergiaReactivaExcesP1 + EnergiaReactivaExcesP2 + EnergiaReactivaExcesP3 + EnergiaReactivaExcesP4 + EnergiaReactivaExcesP5 + EnergiaReactivaExcesP6

                        ' With Doubles, dividing by zero would store Infinity or NaN instead of
                        ' throwing, so a zero total is stored as 0. Example: a bill of 1200 over
                        ' 10000 kWh gives 0.12.
                        If Total_Consum_Activa = 0 Then
                            Cost_Unitari_Mensual = 0
                        Else
                            Cost_Unitari_Mensual = Cost_Total_Mensual / Total_Consum_Activa
                        End If

                        ' This ratio divides by period 1 contracted power, not by the maximum
                        ' computed above. Example: 10000 kWh with P1 of 450 gives about 22.22.
                        If Potencia_Contractada1 = 0 Then
                            Consum_Per_Kw = 0
                        Else
                            Consum_Per_Kw = Total_Consum_Activa / Potencia_Contractada1
                        End If

                        ' cos phi = P / sqrt(P² + Q²). Example: P = 3000 and Q = 4000 give 3000 /
                        ' 5000 = 0.6. Both zero would produce 0/0, which is NaN, so 0 is stored
                        ' instead. If only P is zero, the formula already gives 0.
                        If Total_Consum_Activa = 0 And Total_Energia_Reactiva = 0 Then
                            CosPhi = 0
                        Else
                            CosPhi = Total_Consum_Activa / Math.Sqrt(Total_Consum_Activa ^ 2 + Total_Energia_Reactiva ^ 2)
                        End If

                        ' The policy check runs for every row before the line is built, using the
                        ' maximum contracted power and the consumption start date.
                        Call Comprovar_Inserir_POLISSA(CUPS, "", "", Tarifa, Consum_Desde, Potencia_Contractada, "", K, "MT", Arxiu_Log)

                        ' One FACTURALIN row is written per sheet row, and LINIA_FL keeps the
                        ' Excel row number, starting at 2.
                        Fila = Taula.NewRow()
                        ' Columns are set by name on a row whose schema came from Fill. A name
                        ' that FACTURALIN does not have throws at this point, before anything is
                        ' inserted for this row. The same file and sheet numbers are used in the
                        ' SELECT filter above.
                        Fila.Item("ID_FACTURA_FL") = NUM_ARXIU
                        Fila.Item("ID_FULL_FL") = NUM_FULL
                        Fila.Item("C_CUPS_FL") = CUPS
                        ' The first data row is stored as 2, so a line stored as 5 comes from the
                        ' fourth data row of the sheet.
                        Fila.Item("LINIA_FL") = K
                        Fila.Item("POT_CONTRACTADA_FL") = Potencia_Contractada
                        Fila.Item("POT_CONTRACTADA1_FL") = Potencia_Contractada1
                        Fila.Item("POT_CONTRACTADA2_FL") = Potencia_Contractada2
                        Fila.Item("POT_CONTRACTADA3_FL") = Potencia_Contractada3
                        Fila.Item("POT_CONTRACTADA4_FL") = Potencia_Contractada4
                        Fila.Item("POT_CONTRACTADA5_FL") = Potencia_Contractada5
                        Fila.Item("POT_CONTRACTADA6_FL") = Potencia_Contractada6
                        Fila.Item("LECTURA_MAX_P1_P6_FL") = Lectura_max_p1_p6
                        Fila.Item("POT_FACTURADA1_FL") = Potencia_Facturada1
                        Fila.Item("POT_FACTURADA2_FL") = Potencia_Facturada2
                        Fila.Item("POT_FACTURADA3_FL") = Potencia_Facturada3
                        Fila.Item("POT_FACTURADA4_FL") = Potencia_Facturada4
                        Fila.Item("POT_FACTURADA5_FL") = Potencia_Facturada5
                        Fila.Item("POT_FACTURADA6_FL") = Potencia_Facturada6
                        Fila.Item("ACTIVA1_FL") = Activa1
                        Fila.Item("ACTIVA2_FL") = Activa2
                        Fila.Item("ACTIVA3_FL") = Activa3
                        Fila.Item("ACTIVA4_FL") = Activa4
                        Fila.Item("ACTIVA5_FL") = Activa5
                        Fila.Item("ACTIVA6_FL") = Activa6
                        Fila.Item("TOTAL_CONSUM_ACTIVA_FL") = Total_Consum_Activa
                        Fila.Item("TOTAL_ENERGIA_REACTIVA_FL") = Total_Energia_Reactiva
                        Fila.Item("TOTAL_ENERGIA_REACTIVA_FACT_FL") = TEnergiaReactivaExces
                        ' These four cost columns take whatever values the Assignar_Valor_ICONFAC
                        ' calls left in the module-level costs. If no call changed them, they keep
                        ' the 0 set at the start of the row.
                        Fila.Item("COST_POTENCIA_FL") = COSTE_POTENCIA
                        Fila.Item("COST_ENERGIA_ACTIVA_FL") = COSTE_ENERGIA_ACTIVA
                        Fila.Item("COST_ENERGIA_REACTIVA_FL") = COSTE_ENERGIA_REACTIVA
                        Fila.Item("COST_LLOGUER_EQUIPS_FL") = COSTE_ALQUILER_EQUIPOS
                        Fila.Item("COST_IMPOSTOS_ELECTRICS_FL") = Impostos_Electrics
                        Fila.Item("COST_IVA_FL") = IVA
                        ' The monthly total is stored next to the unit cost derived from it, so
                        ' both come from the same IFACTURA cell.
                        Fila.Item("COST_TOTAL_MENSUAL_FL") = Cost_Total_Mensual
                        Fila.Item("COST_UNITARI_MENSUAL_ACTIVA_FL") = Cost_Unitari_Mensual
                        Fila.Item("CONSUM_PER_KW_CONTRACTAT_FL") = Consum_Per_Kw
                        Fila.Item("DATA_FACTURA_FL") = Fecha_Factura
                        Fila.Item("CONSUM_DESDE_FL") = Consum_Desde
                        Fila.Item("CONSUM_FINS_FL") = Consum_Fins
                        ' Every new line starts with these fixed status values.
                        Fila.Item("EST_FL") = "N"
                        Fila.Item("EN_ALERTA_FL") = 0
                        Fila.Item("CODI_ALERTA_FL") = ""
                        Fila.Item("INHABIL_FL") = 0
                        Fila.Item("VALIDAT_FL") = "S"
                        Fila.Item("COSPHI_FL") = CosPhi
                        ' The LECT_HASTA_MAX columns receive the same values as the POT_FACTURADA
                        ' columns.
                        Fila.Item("LECT_HASTA_MAX_1_FL") = Potencia_Facturada1
                        Fila.Item("LECT_HASTA_MAX_2_FL") = Potencia_Facturada2
                        Fila.Item("LECT_HASTA_MAX_3_FL") = Potencia_Facturada3
                        Fila.Item("LECT_HASTA_MAX_4_FL") = Potencia_Facturada4
                        Fila.Item("LECT_HASTA_MAX_5_FL") = Potencia_Facturada5
                        Fila.Item("LECT_HASTA_MAX_6_FL") = Potencia_Facturada6
                        Fila.Item("REACTIVA_FACTURAR1_FL") = EnergiaReactivaExcesP1
                        Fila.Item("REACTIVA_FACTURAR2_FL") = EnergiaReactivaExcesP2
                        Fila.Item("REACTIVA_FACTURAR3_FL") = EnergiaReactivaExcesP3
                        Fila.Item("REACTIVA_FACTURAR4_FL") = EnergiaReactivaExcesP4
                        Fila.Item("REACTIVA_FACTURAR5_FL") = EnergiaReactivaExcesP5
                        Fila.Item("REACTIVA_FACTURAR6_FL") = EnergiaReactivaExcesP6
                        ' The excess-power cost is set last, together with the other module-level
                        ' costs, after all twenty Assignar_Valor_ICONFAC calls for this row have
                        ' run.
                        Fila.Item("COST_EXCES_POTENCIA_FL") = COSTE_EXCESO_POTENCIA
                        Taula.Rows.Add(Fila)

                        ' Each row is sent as soon as it is built, inside the sheet's transaction.
                        ' Update only sends rows still marked Added, so earlier rows are not
                        ' inserted again. A failure on a later row still rolls back every row of
                        ' this sheet.
                        Adaptador.Update(Taula)

                        ' The next row is read only after this row has been sent by Update. A
                        ' failure therefore leaves K pointing at the row that caused it.
                        K = K + 1
                    End While

                    ' This second call runs only after every row of the sheet was inserted and
                    ' before the commit.
                    NUM_FULL = Registre_FACTURACAP_FULLS(NUM_ARXIU, FULL, False)

                    ' The sheet is logged as imported before its commit. If the commit fails, the
                    ' Catch block still reports the failure with this sheet's name.
                    Log("FULL IMPORTAT : " & FULL, Arxiu_Log) : DirectCast(FRM.MdiParent, I_Principal).Text_SS("FULL IMPORTAT : " & FULL)

                    ' The commit happens only after every row and both sheet registrations have
                    ' succeeded.
                    If Not MelviTor.M_Connexio.TR Is Nothing Then
                        ' The commit makes every row of this sheet permanent. A failure in a later
                        ' sheet cannot undo it.
                        MelviTor.M_Connexio.TR.Commit()
                        MelviTor.M_Connexio.TR.Dispose()
                        ' Clearing TR after the commit means that a failure in a later sheet,
                        ' before that sheet's BeginTransaction runs, finds no transaction to roll
                        ' back.
                        MelviTor.M_Connexio.TR = Nothing
                    End If

                    If Not Taula Is Nothing Then
                        ' The per-sheet table, adapter and command are disposed here and set to
                        ' Nothing, so the Finally block does not dispose the command a second
                        ' time.
                        Taula.Dispose() : Taula = Nothing
                    End If
                    If Not Adaptador Is Nothing Then
                        Adaptador.Dispose() : Adaptador = Nothing
                    End If
                    If Not Comanda Is Nothing Then
                        Comanda.Dispose() : Comanda = Nothing
                    End If
                ElseIf Processar_Full = False Then
                    ' A sheet whose A1 is not SECTOR is only logged. No transaction is opened for
                    ' it and nothing is registered.
                    Log("FULL NO CONFIGURAT : " & FULL, Arxiu_Log) : DirectCast(FRM.MdiParent, I_Principal).Text_SS("FULL NO CONFIGURAT : " & FULL)
                Else
                    ' This branch is reached when A1 reads SECTOR but FullExists reports the sheet
                    ' as already recorded under this file number.
                    Log("FULL IMPORTAT PREVIAMENT : " & FULL, Arxiu_Log) : DirectCast(FRM.MdiParent, I_Principal).Text_SS("FULL IMPORTAT PREVIAMENT : " & FULL)
                End If


            Next
        Catch ex As Exception

            ' Any exception ends the For Each, so sheets after the failing one are not processed
            ' in this run. Sheets already committed are not undone.
            If Not MelviTor.M_Connexio.TR Is Nothing Then
                ' The rollback discards every row that Update sent for the failing sheet, along
                ' with any other work done on that sheet's transaction.
                MelviTor.M_Connexio.TR.Rollback()
                MelviTor.M_Connexio.TR.Dispose()
                MelviTor.M_Connexio.TR = Nothing
            End If

            ' For example, a conversion error on row 7, column 5 is logged as "Error book.xlsx/S1
            ' Fila 7 Columna 5:" followed by the exception message.
            Log("Error " & ARXIU & "/" & FULL & " Fila " & K & " Columna " & I & ":" & ex.Message, Arxiu_Log)

            DirectCast(FRM.MdiParent, I_Principal).Text_SS("Error " & ARXIU & "/" & FULL & " Fila " & K & " Columna " & I & ":" & ex.Message)

            If Not Workbook Is Nothing Then
                ' The workbook is closed here, and not only in the Finally block, because the
                ' Catch block moves the file further down and an open workbook keeps Excel holding
                ' that file.
                Workbook.Close(Nothing, Nothing, Nothing)
            End If

            If Not Xl Is Nothing Then
                ' Closing the Workbooks collection closes anything still open in this instance
                ' before Quit ends it.
                Xl.Workbooks.Close()
                Xl.Quit()
            End If

            If Not R Is Nothing Then Marshal.ReleaseComObject(R)
            ' ReleaseComObject drops the runtime's reference to each object, which is needed
            ' before the Excel process can end.
            If Not Sheet Is Nothing Then Marshal.ReleaseComObject(Sheet)
            If Not Workbook Is Nothing Then Marshal.ReleaseComObject(Workbook)
            If Not Xl Is Nothing Then Marshal.ReleaseComObject(Xl)
            ' Clearing these references keeps the Finally block from closing or releasing the same
            ' objects a second time.
            Sheet = Nothing
            Workbook = Nothing
            Xl = Nothing

            ' A failed workbook is moved to the error folder named in DictConfig.
            MelviTor.M_Fitxers.MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_ERROR") & "\" & ARXIU)
            ' Setting this flag keeps the Finally block from moving the file to the history folder
            ' after it has already been moved to the error folder.
            Error_Detectat = True
        Finally
            ' On success the Excel references are still set, so the workbook is closed here. After
            ' a failure the Catch block has already cleared them, and these checks skip the
            ' cleanup.
            If Not Workbook Is Nothing Then
                Workbook.Close(Nothing, Nothing, Nothing)
            End If
            If Not Xl Is Nothing Then
                Xl.Workbooks.Close()
                Xl.Quit()
            End If

            If Not R Is Nothing Then Marshal.ReleaseComObject(R)
            If Not Sheet Is Nothing Then Marshal.ReleaseComObject(Sheet)
            If Not Workbook Is Nothing Then Marshal.ReleaseComObject(Workbook)
            If Not Xl Is Nothing Then Marshal.ReleaseComObject(Xl)
            Sheet = Nothing
            Workbook = Nothing
            Xl = Nothing
            ' This disposes the command only when a sheet failed before its own disposal. On
            ' success Comanda is already Nothing.
            If Not Comanda Is Nothing Then
                Comanda.Dispose() : Comanda = Nothing
            End If

            ' Every Sheet.Cells call creates a Range COM wrapper that is never released
            ' explicitly. Collecting and waiting for finalizers frees those wrappers, so the Excel
            ' process can exit after Quit.
            System.GC.Collect()

            ' Waiting for the finalizers lets the COM wrappers that were collected actually
            ' release their references before the method goes on.
            System.GC.WaitForPendingFinalizers()
            ' The file record is registered with False on every outcome, including a failed Open,
            ' and NUM_ARXIU takes the value this call returns.
            NUM_ARXIU = Registre_FACTURACAP(ARXIU, False)

            ' A failed file is already in the error folder, with its error logged.
            If Not Error_Detectat Then
                ' This runs only when no exception reached the Catch block, so the file is
                ' reported as imported only when every sheet was committed or skipped.
                Log("ARXIU IMPORTAT: " & ARXIU, Arxiu_Log)
                DirectCast(FRM.MdiParent, I_Principal).Text_SS("ARXIU IMPORTAT: " & ARXIU)

                ' A successful workbook is moved from RUTA_ARXIU to the history folder configured
                ' in DictConfig, after Excel has been closed and released above.
                MelviTor.M_Fitxers.MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_HIST") & "\" & ARXIU)
            End If
        End Try

    End Sub


#End Region

End Module
