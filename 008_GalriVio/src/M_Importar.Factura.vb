' Imports one Excel invoice workbook into the FACTURALIN table, driving Excel through COM and the
' database through OleDb. For each sheet that the IMPORTAR_FULLS/Array_Fulls setting selects and
' FullExists has not yet recorded, it maps the row-1 headers to column numbers in DictCols. It
' rejects the file when any header named in the columnes template is missing. It then reads every
' data row, derives totals and ratios, calls Comprovar_Inserir_POLISSA and inserts one FACTURALIN
' row. Each sheet runs in its own transaction on the shared BD connection and is committed after
' its last row. On any exception the current sheet is rolled back, the error is logged and the
' workbook goes to the error folder; otherwise Finally releases Excel and moves it to the history
' folder.
Imports MelviTor.M_Connexio
Imports MelviTor.M_BD
Imports MelviTor.M_Fitxers
Imports System.Data.SqlClient
Imports System.Runtime.InteropServices
Imports Excel = Microsoft.Office.Interop.Excel
Partial Public Module M_Importar

    ''' <summary>
    ''' FRM must be a form whose MdiParent implements Dependencies.I_Principal, because every status
    ''' message goes through Text_SS on it. The procedure relies on shared state it does not
    ''' declare. ARXIU and RUTA_ARXIU name the file, IMPORTAR_FULLS and Array_Fulls select sheets,
    ''' and BD and TR hold the connection and transaction. FULL, NUM_ARXIU, NUM_FULL, Processar_Full
    ''' and DictCols are overwritten here for each sheet.
    ''' </summary>
    Public Sub Importar_Factura(ByVal FRM As Form)

        ' Current worksheet row. It starts at 2 for each sheet and is written into the error
        ' message, so the log shows the row that failed.
        Dim Fila As Integer
        ' Column index used twice: first as the cursor while scanning the header row, then as the
        ' column of the field being read. It is set before every cell read, so after an exception
        ' the log names the column of the cell that caused it.
        Dim Columna_Avui As Integer
        ' Excel objects are declared outside Try so that both Catch and Finally can close and
        ' release them. They start as Nothing, so the cleanup tests still work if Excel never
        ' started.
        Dim XLApp As Excel.Application = Nothing
        Dim XLSheet As Excel.Worksheet = Nothing
        Dim XLWorkbook As Excel.Workbook = Nothing
        XLSheet = Nothing
        Dim Rng As Excel.Range = Nothing
        ' Select command for the current sheet. It is disposed at the end of each sheet, and again
        ' in Finally when a sheet fails before reaching its own cleanup.
        Dim Cmd As OleDb.OleDbCommand = Nothing
        ' Text fields of the current data row, reassigned from cells on every row.
        Dim SQL, CUPS, CONTRACTE, TARIFA, ESTAT, DIRECCIO As String
        Cmd = Nothing

        ' Working copy of the columnes template. Every recognised header deletes its bracketed
        ' token from it, so whatever text is left after the header scan lists the required headers
        ' the sheet lacks.
        Dim columnas As String = ""
        ' Set only in Catch. It tells Finally not to move the file to the history folder, because
        ' Catch has already moved it to the error folder.
        Dim Error_Detectat As Boolean = False

        Try

            ' The file name is logged and shown before Excel is launched, so a failure while
            ' opening still follows a log entry naming the file.
            Log("IMPORTANT LLIBRE : " & ARXIU, Arxiu_Log)
            CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("IMPORTANT LLIBRE : " & ARXIU)
            ' Excel is created from its ProgId and cast to Excel.Application. The cast throws if the
            ' created object is not one.
            XLApp = CType(CreateObject("Excel.Application"), Microsoft.Office.Interop.Excel.Application)
            ' Both flags stop Excel from showing dialogs. An automation instance has no user to
            ' answer them, and a pending prompt would block the import.
            XLApp.AlertBeforeOverwriting = False
            XLApp.DisplayAlerts = False
            ' Opens RUTA_ARXIU\ARXIU. A missing or unreadable file throws here and goes straight
            ' to Catch, which moves it to the error folder.
            XLWorkbook = XLApp.Workbooks.Open(Filename:=RUTA_ARXIU & "\" & ARXIU)
            ' Called with True before any sheet is processed and again with False in Finally. The
            ' returned value becomes NUM_ARXIU, which keys the FullExists check, the sheet
            ' registration and the ID_FACTURA_FL of every inserted FACTURALIN row.
            NUM_ARXIU = Registre_FACTURACAP(ARXIU, True)
            ' XLSheet doubles as the loop variable, so after the loop or an exception it still
            ' refers to the last sheet visited, and Finally releases that reference.
            For Each XLSheet In XLWorkbook.Sheets
                FULL = XLSheet.Name
                ' Sheet selection: an empty IMPORTAR_FULLS imports every sheet; otherwise a sheet
                ' is processed only when its name is an element of Array_Fulls. Array.IndexOf uses
                ' default string equality, so the match is exact and case-sensitive: a sheet named
                ' 'bt01' is skipped when the list holds 'BT01'.
                If Len(IMPORTAR_FULLS) = 0 Then
                    Processar_Full = True
                Else
                    If Array.IndexOf(Array_Fulls, FULL) = -1 Then
                        Processar_Full = False
                    Else
                        Processar_Full = True
                    End If
                End If
                ' District code for the whole sheet, passed to Comprovar_Inserir_POLISSA with
                ' every row.
                Dim Districte As String
                ' Each sheet has three outcomes. A selected sheet that is not yet recorded is
                ' imported, an unselected sheet is logged as not configured, and a selected sheet
                ' already recorded is logged as previously imported. And does not short-circuit,
                ' so FullExists is queried even for unselected sheets. Skipping recorded sheets
                ' lets a second run of a failed file resume after the sheets it already committed.
                If Not FullExists(NUM_ARXIU, FULL) And Processar_Full Then
                    Log("IMPORTANT FULL : " & FULL, Arxiu_Log)
                    CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("IMPORTANT FULL : " & FULL)

                    ' The district comes from characters 3 and 4 of the sheet name and is kept
                    ' only when it is a number from 1 to 10 without a space. For example, 'BT05'
                    ' gives '05', kept as that two-character text, while 'BT 5' gives ' 5', which
                    ' contains a space, so ''. 'BT12' gives 12, which is out of range, so ''. A
                    ' name shorter than 3 characters gives '', which is not numeric, so ''.
                    Districte = Mid(FULL, 3, 2)
                    If Districte.Contains(" ") Then
                        Districte = ""
                    ElseIf IsNumeric(Districte) Then
                        ' Empty branch: an in-range value is kept exactly as read, without
                        ' reformatting.
                        If CInt(Districte) >= 1 And CInt(Districte) <= 10 Then

                        Else
                            Districte = ""
                        End If
                    Else
                        Districte = ""
                    End If
                    ' Adapter and table live for one sheet. Zonas receives the rows already stored
                    ' for this file and sheet and supplies the schema for the new rows.
                    Dim A As New OleDb.OleDbDataAdapter
                    Dim Zonas As New System.Data.DataTable
                    ' One transaction per sheet on the shared BD connection, opened before the
                    ' sheet is registered and its rows are read. It is committed only after the
                    ' last row, so a failure undoes the row inserts of this sheet, while sheets
                    ' committed earlier in the same file stay in the database.
                    TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)
                    ' Called with True here and with False after the rows; the value becomes
                    ' NUM_FULL and is written to ID_FULL_FL of every row of this sheet.
                    NUM_FULL = Registre_FACTURACAP_FULLS(NUM_ARXIU, FULL, True)
                    Cmd = BD.CreateCommand
                    ' Loads the rows already stored for this file and sheet. The query gives the
                    ' adapter its table schema, from which NewRow and the generated INSERT are
                    ' built. Both ids are numbers concatenated into the SQL text.
                    SQL = "SELECT * FROM FACTURALIN WHERE ID_FACTURA_FL = " & NUM_ARXIU & " AND ID_FULL_FL = " & NUM_FULL
                    Cmd.CommandText = SQL
                    ' OleDb refuses to run a command on a connection with a pending local
                    ' transaction unless the command carries that transaction. The select
                    ' therefore has to be enlisted in TR.
                    If Not TR Is Nothing Then Cmd.Transaction = TR
                    A.SelectCommand = Cmd
                    ' OleDbCommandBuilder derives the INSERT statement from the columns of the
                    ' select. Only an insert command is set, since this code only adds rows.
                    Dim builder = New OleDb.OleDbCommandBuilder(A)
                    A.InsertCommand = builder.GetInsertCommand
                    A.Fill(Zonas)

                    ' Header positions are rebuilt for each sheet because column order may differ
                    ' between sheets. Dictionary.Add throws on a duplicate key, so a header that
                    ' appears twice in row 1 aborts the file through Catch.
                    DictCols.Clear()
                    Columna_Avui = 1
                    columnas = columnes

                    ' The header scan runs left to right until the first empty cell in row 1: an
                    ' empty cell's value is Nothing, CStr turns it into '', and that ends the
                    ' loop. Headers after a gap are never seen, and headers not listed in the
                    ' Select Case are ignored.
                    While Not CStr(CType(XLSheet.Cells(1, Columna_Avui), Excel.Range).Value) = ""
                        ' UCase makes matching case-insensitive, but spaces are not trimmed.
                        ' 'Contr' matches CONTR, while 'CONTR ' with a trailing space does not and
                        ' counts as missing.
                        Select Case UCase(CStr(CType(XLSheet.Cells(1, Columna_Avui), Excel.Range).Value))
                            ' Each recognised header stores its column under the same key and
                            ' deletes its bracketed token from columnas. For example, header CONTR
                            ' in column 4 stores DictCols('CONTR') = 4 and removes '[CONTR]'.
                            Case "CONTR"
                                DictCols.Add("CONTR", Columna_Avui)
                                columnas = Replace(columnas, "[CONTR]", "")
                            Case "CUPS EXT"
                                DictCols.Add("CUPS EXT", Columna_Avui)
                                columnas = Replace(columnas, "[CUPS EXT]", "")
                            Case "DIREC"
                                DictCols.Add("DIREC", Columna_Avui)
                                columnas = Replace(columnas, "[DIREC]", "")
                            Case "POT.CON1"
                                DictCols.Add("POT.CON1", Columna_Avui)
                                columnas = Replace(columnas, "[POT.CON1]", "")
                            Case "POT.CON2"
                                DictCols.Add("POT.CON2", Columna_Avui)
                                columnas = Replace(columnas, "[POT.CON2]", "")
                            Case "POT.CON3"
                                DictCols.Add("POT.CON3", Columna_Avui)
                                columnas = Replace(columnas, "[POT.CON3]", "")
                            Case "L. HAS. MAX. 1/ PUNTA"
                                DictCols.Add("L. HAS. MAX. 1/ PUNTA", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. MAX. 1/ PUNTA]", "")

                            Case "L. HAS. MAX. 2/ LLANO"
                                DictCols.Add("L. HAS. MAX. 2/ LLANO", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. MAX. 2/ LLANO]", "")

                            Case "L. HAS. MAX. 3/ VALLE"
                                DictCols.Add("L. HAS. MAX. 3/ VALLE", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. MAX. 3/ VALLE]", "")

                            Case "L. HAS. MAX. 4"
                                DictCols.Add("L. HAS. MAX. 4", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. MAX. 4]", "")

                            Case "L. HAS. MAX. 5"
                                DictCols.Add("L. HAS. MAX. 5", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. MAX. 5]", "")

                            Case "L. HAS. MAX. 6"
                                DictCols.Add("L. HAS. MAX. 6", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. MAX. 6]", "")

                            Case "POT.FAC1"
                                DictCols.Add("POT.FAC1", Columna_Avui)
                                columnas = Replace(columnas, "[POT.FAC1]", "")

                            Case "POT.FAC2"
                                DictCols.Add("POT.FAC2", Columna_Avui)
                                columnas = Replace(columnas, "[POT.FAC2]", "")

                            Case "POT.FAC3"
                                DictCols.Add("POT.FAC3", Columna_Avui)
                                columnas = Replace(columnas, "[POT.FAC3]", "")

                            Case "L. DES. P. A. 1/ PUNTA"
                                DictCols.Add("L. DES. P. A. 1/ PUNTA", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. P. A. 1/ PUNTA]", "")

                            Case "L. HAS. P. A. 1/ PUNTA"
                                DictCols.Add("L. HAS. P. A. 1/ PUNTA", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. P. A. 1/ PUNTA]", "")

                            Case "L. DES. P. A. 2/LLANO"
                                DictCols.Add("L. DES. P. A. 2/LLANO", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. P. A. 2/LLANO]", "")

                            Case "L. HAS. P. A. 2/LLANO"
                                DictCols.Add("L. HAS. P. A. 2/LLANO", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. P. A. 2/LLANO]", "")

                            Case "L. DES. P. A. 3/ VALLE"
                                DictCols.Add("L. DES. P. A. 3/ VALLE", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. P. A. 3/ VALLE]", "")

                            Case "L. HAS. P. A. 3/ VALLE"
                                DictCols.Add("L. HAS. P. A. 3/ VALLE", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. P. A. 3/ VALLE]", "")

                            Case "L. DES. PER.4"
                                DictCols.Add("L. DES. PER.4", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. PER.4]", "")

                            Case "L. HAS. PER.4"
                                DictCols.Add("L. HAS. PER.4", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. PER.4]", "")

                            Case "L. DES. PER.5"
                                DictCols.Add("L. DES. PER.5", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. PER.5]", "")

                            Case "L. HAS. PER.5"
                                DictCols.Add("L. HAS. PER.5", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. PER.5]", "")

                            Case "L. DES. PER.6"
                                DictCols.Add("L. DES. PER.6", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. PER.6]", "")

                            Case "L. HAS. PER.6"
                                DictCols.Add("L. HAS. PER.6", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. PER.6]", "")

                            Case "L.DES.TOT.AC"
                                DictCols.Add("L.DES.TOT.AC", Columna_Avui)
                                columnas = Replace(columnas, "[L.DES.TOT.AC]", "")

                            Case "L.HAS.TOT.AC"
                                DictCols.Add("L.HAS.TOT.AC", Columna_Avui)
                                columnas = Replace(columnas, "[L.HAS.TOT.AC]", "")

                            Case "ACT.TOT"
                                DictCols.Add("ACT.TOT", Columna_Avui)
                                columnas = Replace(columnas, "[ACT.TOT]", "")

                            Case "L.DES.TOT.REA"
                                DictCols.Add("L.DES.TOT.REA", Columna_Avui)
                                columnas = Replace(columnas, "[L.DES.TOT.REA]", "")

                            Case "L.HAS.TOT.REA"
                                DictCols.Add("L.HAS.TOT.REA", Columna_Avui)
                                columnas = Replace(columnas, "[L.HAS.TOT.REA]", "")

                            Case "RE.FAC1"
                                DictCols.Add("RE.FAC1", Columna_Avui)
                                columnas = Replace(columnas, "[RE.FAC1]", "")

                            Case "RE.FAC2"
                                DictCols.Add("RE.FAC2", Columna_Avui)
                                columnas = Replace(columnas, "[RE.FAC2]", "")

                            Case "RE.FAC3"
                                DictCols.Add("RE.FAC3", Columna_Avui)
                                columnas = Replace(columnas, "[RE.FAC3]", "")

                            Case "IMP. TOT. POT"
                                DictCols.Add("IMP. TOT. POT", Columna_Avui)
                                columnas = Replace(columnas, "[IMP. TOT. POT]", "")

                            Case "IMP. TOT. AC"
                                DictCols.Add("IMP. TOT. AC", Columna_Avui)
                                columnas = Replace(columnas, "[IMP. TOT. AC]", "")

                            Case "IMP. TOT. RE"
                                DictCols.Add("IMP. TOT. RE", Columna_Avui)
                                columnas = Replace(columnas, "[IMP. TOT. RE]", "")

                            Case "IMP. ALQ. EQ. MED"
                                DictCols.Add("IMP. ALQ. EQ. MED", Columna_Avui)
                                columnas = Replace(columnas, "[IMP. ALQ. EQ. MED]", "")

                            Case "IMPU.ELEC"
                                DictCols.Add("IMPU.ELEC", Columna_Avui)
                                columnas = Replace(columnas, "[IMPU.ELEC]", "")

                            Case "IVA1"
                                DictCols.Add("IVA1", Columna_Avui)
                                columnas = Replace(columnas, "[IVA1]", "")

                            Case "IMP.FINAL"
                                DictCols.Add("IMP.FINAL", Columna_Avui)
                                columnas = Replace(columnas, "[IMP.FINAL]", "")

                            Case "P. MED. ACT. TOT"
                                DictCols.Add("P. MED. ACT. TOT", Columna_Avui)
                                columnas = Replace(columnas, "[P. MED. ACT. TOT]", "")

                            Case "P. MED. POT"
                                DictCols.Add("P. MED. POT", Columna_Avui)
                                columnas = Replace(columnas, "[P. MED. POT]", "")

                            Case "FFACTURA"
                                DictCols.Add("FFACTURA", Columna_Avui)
                                columnas = Replace(columnas, "[FFACTURA]", "")

                            Case "F.DES"
                                DictCols.Add("F.DES", Columna_Avui)
                                columnas = Replace(columnas, "[F.DES]", "")

                            Case "F.HAS"
                                DictCols.Add("F.HAS", Columna_Avui)
                                columnas = Replace(columnas, "[F.HAS]", "")

                            Case "TARIFA ATR"
                                DictCols.Add("TARIFA ATR", Columna_Avui)
                                columnas = Replace(columnas, "[TARIFA ATR]", "")

                            Case "EST"
                                DictCols.Add("EST", Columna_Avui)
                                columnas = Replace(columnas, "[EST]", "")

                            Case "POT.DEM1"
                                DictCols.Add("POT.DEM1", Columna_Avui)
                                columnas = Replace(columnas, "[POT.DEM1]", "")

                            Case "POT.DEM2"
                                DictCols.Add("POT.DEM2", Columna_Avui)
                                columnas = Replace(columnas, "[POT.DEM2]", "")

                            Case "POT.DEM3"
                                DictCols.Add("POT.DEM3", Columna_Avui)
                                columnas = Replace(columnas, "[POT.DEM3]", "")

                            Case "P. MED. POT"
                                DictCols.Add("P. MED. POT", Columna_Avui)
                                columnas = Replace(columnas, "[P. MED. POT]", "")

                            Case "L. DES. R. 2"
                                DictCols.Add("L. DES. R. 2", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. R. 2]", "")

                            Case "L. HAS. R. 2"
                                DictCols.Add("L. HAS. R. 2", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. R. 2]", "")

                            Case "L. DES. R. 3"
                                DictCols.Add("L. DES. R. 3", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. R. 3]", "")

                            Case "L. HAS. R. 3"
                                DictCols.Add("L. HAS. R. 3", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. R. 3]", "")

                            Case "L. DES. R. 1"
                                DictCols.Add("L. DES. R. 1", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. R. 1]", "")

                            Case "L. HAS. R. 1"
                                DictCols.Add("L. HAS. R. 1", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. R. 1]", "")

                            Case "L. DES. R. 4"
                                DictCols.Add("L. DES. R. 4", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. R. 4]", "")

                            Case "L. HAS. R. 4"
                                DictCols.Add("L. HAS. R. 4", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. R. 4]", "")

                            Case "L. DES. R. 5"
                                DictCols.Add("L. DES. R. 5", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. R. 5]", "")

                            Case "L. HAS. R. 5"
                                DictCols.Add("L. HAS. R. 5", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. R. 5]", "")

                            Case "L. DES. R. 6"
                                DictCols.Add("L. DES. R. 6", Columna_Avui)
                                columnas = Replace(columnas, "[L. DES. R. 6]", "")

                            Case "L. HAS. R. 6"
                                DictCols.Add("L. HAS. R. 6", Columna_Avui)
                                columnas = Replace(columnas, "[L. HAS. R. 6]", "")

                        End Select
                        ' Moves to the next header cell whether or not the current header was
                        ' recognised.
                        Columna_Avui = Columna_Avui + 1
                    End While

                    ' Leftover text in columnas means a required header was not found. For
                    ' example, if the template were '[CONTR][CUPS EXT]' and only CONTR were
                    ' present, columnas would end as '[CUPS EXT]' and the message would name it.
                    ' The exception aborts the whole file, not just this sheet.
                    If Len(columnas) > 0 Then
                        Throw New Exception("No han estat informats tots els camps! Falten " & columnas)
                    End If
                    ' Row 1 holds the headers, so data starts at row 2.
                    Fila = 2

                    ' Data rows are read until column A is empty. Column A must therefore be
                    ' filled on every data row, and the first blank row ends the sheet.
                    While Not CStr(CType(XLSheet.Cells(Fila, 1), Excel.Range).Value) = ""
                        ' The status bar shows the row, file and sheet for each row as it is read.
                        CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("Fila " & Fila & " " & ARXIU & " / " & FULL)
                        ' These locals are declared inside the loop body without initialisers. In
                        ' VB.NET such variables keep their value from the previous iteration,
                        ' which is why each one is reset below before the cells are read.
                        Dim FEST_POT_CONTRACTADA3, FEST_POT_CONTRACTADA1, FEST_POT_CONTRACTADA2 As Double
                        Dim FEST_VALOR_CONTRACTUAL, FEST_MAXIMETRE As Double
                        Dim FEST_POT_MAX1, FEST_POT_MAX2, FEST_POT_MAX3, FEST_POT_MAX4, FEST_POT_MAX5, FEST_POT_MAX6 As Double
                        Dim FEST_POT_FACTURADA1, FEST_POT_FACTURADA2, FEST_POT_FACTURADA3 As Double
                        Dim FEST_LECT_DESDE_ACTIVA_P1, FEST_LECT_HASTA_ACTIVA_P1, FEST_LECT_DESDE_ACTIVA_P2, FEST_LECT_HASTA_ACTIVA_P2 As Double
                        Dim FEST_LECT_DESDE_ACTIVA_P3, FEST_LECT_HASTA_ACTIVA_P3, FEST_LECT_DESDE_ACTIVA_P4, FEST_LECT_HASTA_ACTIVA_P4 As Double
                        Dim FEST_LECT_DESDE_ACTIVA_P5, FEST_LECT_HASTA_ACTIVA_P5, FEST_LECT_DESDE_ACTIVA_P6, FEST_LECT_HASTA_ACTIVA_P6 As Double
                        Dim FEST_ACTIVA1, FEST_ACTIVA2, FEST_ACTIVA3, FEST_ACTIVA4, FEST_ACTIVA5, FEST_ACTIVA6 As Double
                        Dim FEST_TOTAL_ENERGIA_DESDE, FEST_TOTAL_ENERGIA_HASTA, FEST_TOTAL_ENERGIA As Double
                        Dim FEST_REACTIVA_TOTAL_DES, FEST_REACTIVA_TOTAL, P_TOTAL_ENERGIA_REACTIVA As Double
                        Dim FEST_REACTIVA_FACTURAR1, FEST_REACTIVA_FACTURAR2, FEST_REACTIVA_FACTURAR3, FEST_REACTIVA_FACTURADA_TOTAL As Double
                        Dim FEST_IMPORT_POTENCIA, FEST_IMPORT_ENERGIA, FEST_COSTE_REACTIVA_TOTAL, FEST_IMPORT_AEM, _
                            FEST_IMPORT_IEE, FEST_TOTAL_IMPUESTOS As Double
                        Dim FEST_TOTAL_FACTURA, FEST_COSTE_MENSUAL_UNITARIO As Double
                        Dim FEST_ENERGIA_FACTURA, FEST_POTENCIA_FACTURA, FEST_CONSUMO_POR_KW, FEST_COSPHI As Double
                        Dim NOVA_FFACTURA, FEST_FDES, FEST_FHAS As Date
                        Dim FEST_POT_DEMANDADA1, FEST_POT_DEMANDADA2, FEST_POT_DEMANDADA3, FEST_MEDIA_POTENCIA As Double
                        Dim FEST_LECT_DESDE_REACTIVA_P1, FEST_LECT_HASTA_REACTIVA_P1, FEST_LECT_DESDE_REACTIVA_P2, FEST_LECT_HASTA_REACTIVA_P2 As Double
                        Dim FEST_LECT_DESDE_REACTIVA_P3, FEST_LECT_HASTA_REACTIVA_P3, FEST_LECT_DESDE_REACTIVA_P4, FEST_LECT_HASTA_REACTIVA_P4 As Double
                        Dim FEST_LECT_DESDE_REACTIVA_P5, FEST_LECT_HASTA_REACTIVA_P5, FEST_LECT_DESDE_REACTIVA_P6, FEST_LECT_HASTA_REACTIVA_P6 As Double
                        Dim VALORS As Double()
                        Dim MAXIM As Double

                        CONTRACTE = ""
                        CUPS = ""
                        DIRECCIO = ""
                        FEST_VALOR_CONTRACTUAL = 0
                        FEST_POT_CONTRACTADA1 = 0
                        FEST_POT_CONTRACTADA2 = 0
                        FEST_POT_CONTRACTADA3 = 0
                        FEST_POT_MAX1 = 0
                        FEST_POT_MAX2 = 0
                        FEST_POT_MAX3 = 0
                        FEST_POT_MAX4 = 0
                        FEST_POT_MAX5 = 0
                        FEST_POT_MAX6 = 0
                        FEST_MAXIMETRE = 0
                        FEST_POT_FACTURADA1 = 0
                        FEST_POT_FACTURADA2 = 0
                        FEST_POT_FACTURADA3 = 0
                        FEST_LECT_HASTA_ACTIVA_P1 = 0
                        FEST_LECT_DESDE_ACTIVA_P1 = 0
                        FEST_ACTIVA1 = 0
                        FEST_LECT_HASTA_ACTIVA_P2 = 0
                        FEST_LECT_DESDE_ACTIVA_P2 = 0
                        FEST_ACTIVA2 = 0
                        FEST_LECT_HASTA_ACTIVA_P3 = 0
                        FEST_LECT_DESDE_ACTIVA_P3 = 0
                        FEST_ACTIVA3 = 0
                        FEST_LECT_HASTA_ACTIVA_P4 = 0
                        FEST_LECT_DESDE_ACTIVA_P4 = 0
                        FEST_ACTIVA4 = 0
                        FEST_LECT_HASTA_ACTIVA_P5 = 0
                        FEST_LECT_DESDE_ACTIVA_P5 = 0
                        FEST_ACTIVA5 = 0
                        FEST_LECT_HASTA_ACTIVA_P6 = 0
                        FEST_LECT_DESDE_ACTIVA_P6 = 0
                        FEST_ACTIVA6 = 0
                        FEST_TOTAL_ENERGIA_HASTA = 0
                        FEST_TOTAL_ENERGIA_DESDE = 0
                        FEST_TOTAL_ENERGIA = 0
                        FEST_REACTIVA_TOTAL = 0
                        FEST_REACTIVA_TOTAL_DES = 0
                        P_TOTAL_ENERGIA_REACTIVA = 0
                        FEST_REACTIVA_FACTURAR1 = 0
                        FEST_REACTIVA_FACTURAR2 = 0
                        FEST_REACTIVA_FACTURAR3 = 0
                        FEST_REACTIVA_FACTURADA_TOTAL = 0
                        FEST_IMPORT_POTENCIA = 0
                        FEST_IMPORT_ENERGIA = 0
                        FEST_COSTE_REACTIVA_TOTAL = 0
                        FEST_IMPORT_AEM = 0
                        FEST_IMPORT_IEE = 0
                        FEST_TOTAL_IMPUESTOS = 0
                        FEST_TOTAL_FACTURA = 0
                        FEST_COSTE_MENSUAL_UNITARIO = 0
                        FEST_ENERGIA_FACTURA = 0
                        FEST_POTENCIA_FACTURA = 0
                        FEST_CONSUMO_POR_KW = 0
                        ' The three dates start from a fixed literal, converted implicitly to
                        ' Date; the reads below overwrite all three.
                        NOVA_FFACTURA = "01/01/1899"
                        TARIFA = ""
                        FEST_FDES = "01/01/1899"
                        FEST_FHAS = "01/01/1899"
                        ESTAT = ""
                        FEST_COSPHI = 0
                        FEST_POT_DEMANDADA1 = 0
                        FEST_POT_DEMANDADA2 = 0
                        FEST_POT_DEMANDADA3 = 0
                        FEST_MEDIA_POTENCIA = 0
                        FEST_LECT_HASTA_REACTIVA_P1 = 0
                        FEST_LECT_DESDE_REACTIVA_P1 = 0
                        FEST_LECT_HASTA_REACTIVA_P2 = 0
                        FEST_LECT_DESDE_REACTIVA_P2 = 0
                        FEST_LECT_HASTA_REACTIVA_P3 = 0
                        FEST_LECT_DESDE_REACTIVA_P3 = 0
                        FEST_LECT_HASTA_REACTIVA_P4 = 0
                        FEST_LECT_DESDE_REACTIVA_P4 = 0
                        FEST_LECT_HASTA_REACTIVA_P5 = 0
                        FEST_LECT_DESDE_REACTIVA_P5 = 0
                        FEST_LECT_HASTA_REACTIVA_P6 = 0
                        FEST_LECT_DESDE_REACTIVA_P6 = 0

                        ' Every field is read by looking up its header in DictCols. A key is
                        ' guaranteed only when its token is in the columnes template checked
                        ' above; an absent key throws KeyNotFoundException. Columna_Avui is set
                        ' before each read, so the error log points at the failing column.
                        Columna_Avui = DictCols("CONTR")
                        ' Cell values arrive as Object and are converted implicitly to the
                        ' variable's type. An empty cell becomes '' for a String and 0 for a
                        ' Double, and a number becomes its text for a String. Text that is not
                        ' numeric in a Double field throws InvalidCastException.
                        CONTRACTE = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("CUPS EXT")
                        CUPS = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("DIREC")
                        ' Only the address is trimmed; CUPS and the contract are stored exactly as
                        ' read.
                        DIRECCIO = Trim(CStr(CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value))
                        Columna_Avui = DictCols("POT.CON1")
                        FEST_POT_CONTRACTADA1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.CON2")
                        FEST_POT_CONTRACTADA2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.CON3")
                        FEST_POT_CONTRACTADA3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. MAX. 1/ PUNTA")
                        FEST_POT_MAX1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. MAX. 2/ LLANO")
                        FEST_POT_MAX2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. MAX. 3/ VALLE")
                        FEST_POT_MAX3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. MAX. 4")
                        FEST_POT_MAX4 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. MAX. 5")
                        FEST_POT_MAX5 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. MAX. 6")
                        FEST_POT_MAX6 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.FAC1")
                        FEST_POT_FACTURADA1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.FAC2")
                        FEST_POT_FACTURADA2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.FAC3")
                        FEST_POT_FACTURADA3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. P. A. 1/ PUNTA")
                        FEST_LECT_DESDE_ACTIVA_P1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. P. A. 1/ PUNTA")
                        FEST_LECT_HASTA_ACTIVA_P1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. P. A. 2/LLANO")
                        FEST_LECT_DESDE_ACTIVA_P2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. P. A. 2/LLANO")
                        FEST_LECT_HASTA_ACTIVA_P2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. P. A. 3/ VALLE")
                        FEST_LECT_DESDE_ACTIVA_P3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. P. A. 3/ VALLE")
                        FEST_LECT_HASTA_ACTIVA_P3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. PER.4")
                        FEST_LECT_DESDE_ACTIVA_P4 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. PER.4")
                        FEST_LECT_HASTA_ACTIVA_P4 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. PER.5")
                        FEST_LECT_DESDE_ACTIVA_P5 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. PER.5")
                        FEST_LECT_HASTA_ACTIVA_P5 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. PER.6")
                        FEST_LECT_DESDE_ACTIVA_P6 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. PER.6")
                        FEST_LECT_HASTA_ACTIVA_P6 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L.DES.TOT.AC")
                        FEST_TOTAL_ENERGIA_DESDE = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L.HAS.TOT.AC")
                        FEST_TOTAL_ENERGIA_HASTA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("ACT.TOT")
                        FEST_TOTAL_ENERGIA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L.DES.TOT.REA")
                        FEST_REACTIVA_TOTAL_DES = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L.HAS.TOT.REA")
                        FEST_REACTIVA_TOTAL = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("RE.FAC1")
                        FEST_REACTIVA_FACTURAR1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("RE.FAC2")
                        FEST_REACTIVA_FACTURAR2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("RE.FAC3")
                        FEST_REACTIVA_FACTURAR3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("IMP. TOT. POT")
                        FEST_IMPORT_POTENCIA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("IMP. TOT. AC")
                        FEST_IMPORT_ENERGIA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("IMP. TOT. RE")
                        FEST_COSTE_REACTIVA_TOTAL = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("IMP. ALQ. EQ. MED")
                        FEST_IMPORT_AEM = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("IMPU.ELEC")
                        FEST_IMPORT_IEE = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("IVA1")
                        FEST_TOTAL_IMPUESTOS = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("IMP.FINAL")
                        FEST_TOTAL_FACTURA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("P. MED. ACT. TOT")
                        FEST_ENERGIA_FACTURA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("P. MED. POT")
                        FEST_POTENCIA_FACTURA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("FFACTURA")
                        ' The invoice date is converted implicitly from the cell value. A date
                        ' cell converts directly, while text must be readable as a date in the
                        ' current culture or the conversion throws.
                        NOVA_FFACTURA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("F.DES")
                        ' Period dates must be eight-digit yyyyMMdd values, stored as numbers or
                        ' text. The value is turned into text first, so a cell holding a real
                        ' Excel date would produce a culture date string and ParseExact would
                        ' throw FormatException. Nothing as provider means the current culture.
                        FEST_FDES = Date.ParseExact(CStr(CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value), "yyyyMMdd", Nothing)
                        Columna_Avui = DictCols("F.HAS")
                        FEST_FHAS = Date.ParseExact(CStr(CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value), "yyyyMMdd", Nothing)
                        Columna_Avui = DictCols("TARIFA ATR")
                        TARIFA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("EST")
                        ' EST is kept as text; the value 'S' flags the row further down.
                        ESTAT = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.DEM1")
                        FEST_POT_DEMANDADA1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.DEM2")
                        FEST_POT_DEMANDADA2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("POT.DEM3")
                        FEST_POT_DEMANDADA3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        ' Reads the same P. MED. POT column as the earlier read into
                        ' FEST_POTENCIA_FACTURA, so TERME_POTENCIA_FL and PREU_MIG_KW_FL receive
                        ' the same value.
                        Columna_Avui = DictCols("P. MED. POT")
                        FEST_MEDIA_POTENCIA = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        ' Reactive readings are read in the order 2, 3, 1, 4, 5, 6; the order has
                        ' no effect because each goes to its own variable.
                        Columna_Avui = DictCols("L. DES. R. 2")
                        FEST_LECT_DESDE_REACTIVA_P2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. R. 2")
                        FEST_LECT_HASTA_REACTIVA_P2 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. R. 3")
                        FEST_LECT_DESDE_REACTIVA_P3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. R. 3")
                        FEST_LECT_HASTA_REACTIVA_P3 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. R. 1")
                        FEST_LECT_DESDE_REACTIVA_P1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. R. 1")
                        FEST_LECT_HASTA_REACTIVA_P1 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. R. 4")
                        FEST_LECT_DESDE_REACTIVA_P4 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. R. 4")
                        FEST_LECT_HASTA_REACTIVA_P4 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. R. 5")
                        FEST_LECT_DESDE_REACTIVA_P5 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. R. 5")
                        FEST_LECT_HASTA_REACTIVA_P5 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. DES. R. 6")
                        FEST_LECT_DESDE_REACTIVA_P6 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value
                        Columna_Avui = DictCols("L. HAS. R. 6")
                        FEST_LECT_HASTA_REACTIVA_P6 = CType(XLSheet.Cells(Fila, Columna_Avui), Excel.Range).Value

                        ' The row's contracted power is the largest of the three periods. MAXIM
                        ' starts at Double.MinValue, so even all-negative inputs give a real
                        ' maximum. For example, 3.3, 4.6 and 0 give 4.6, which is stored in
                        ' POT_CONTRACTADA_FL and passed to Comprovar_Inserir_POLISSA.
                        VALORS = New Double() {FEST_POT_CONTRACTADA1, FEST_POT_CONTRACTADA2, FEST_POT_CONTRACTADA3}
                        MAXIM = Double.MinValue
                        For Each VALOR As Double In VALORS
                            MAXIM = Math.Max(MAXIM, VALOR)
                        Next
                        FEST_VALOR_CONTRACTUAL = MAXIM
                        ' The same maximum is taken over the six maximeter readings. For example,
                        ' 2.1, 3.9, 1.0, 0, 0 and 0 give 3.9 for LECTURA_MAX_P1_P6_FL.
                        VALORS = New Double() {FEST_POT_MAX1, FEST_POT_MAX2, FEST_POT_MAX3, FEST_POT_MAX4, FEST_POT_MAX5, FEST_POT_MAX6}
                        MAXIM = Double.MinValue
                        For Each VALOR As Double In VALORS
                            MAXIM = Math.Max(MAXIM, VALOR)
                        Next
                        FEST_MAXIMETRE = MAXIM

                        ' Active energy per period is the closing reading minus the opening
                        ' reading. For example, 1250 and 1000 give 250; the difference is stored
                        ' as computed.
                        FEST_ACTIVA1 = FEST_LECT_HASTA_ACTIVA_P1 - FEST_LECT_DESDE_ACTIVA_P1
                        FEST_ACTIVA2 = FEST_LECT_HASTA_ACTIVA_P2 - FEST_LECT_DESDE_ACTIVA_P2
                        FEST_ACTIVA3 = FEST_LECT_HASTA_ACTIVA_P3 - FEST_LECT_DESDE_ACTIVA_P3
                        FEST_ACTIVA4 = FEST_LECT_HASTA_ACTIVA_P4 - FEST_LECT_DESDE_ACTIVA_P4
                        FEST_ACTIVA5 = FEST_LECT_HASTA_ACTIVA_P5 - FEST_LECT_DESDE_ACTIVA_P5
                        FEST_ACTIVA6 = FEST_LECT_HASTA_ACTIVA_P6 - FEST_LECT_DESDE_ACTIVA_P6
                        ' Reactive energy is the difference between the two total reactive
                        ' readings. Total active energy, by contrast, comes straight from the
                        ' ACT.TOT column; its two total readings are only stored.
                        P_TOTAL_ENERGIA_REACTIVA = FEST_REACTIVA_TOTAL - FEST_REACTIVA_TOTAL_DES
                        ' Billed reactive energy is the sum of the three billed periods, for
                        ' example 10 + 5 + 0 = 15.
                        FEST_REACTIVA_FACTURADA_TOTAL = FEST_REACTIVA_FACTURAR1 + FEST_REACTIVA_FACTURAR2 + _
                                                        FEST_REACTIVA_FACTURAR3
                        ' Monthly unit cost is the invoice total divided by active energy, set to
                        ' 0 when no energy was consumed to avoid dividing by zero. For example,
                        ' 120 / 400 = 0.3.
                        If FEST_TOTAL_ENERGIA = 0 Then
                            FEST_COSTE_MENSUAL_UNITARIO = 0
                        Else
                            FEST_COSTE_MENSUAL_UNITARIO = FEST_TOTAL_FACTURA / FEST_TOTAL_ENERGIA
                        End If

                        ' Consumption per contracted kW divides active energy by the first
                        ' period's contracted power only, not by the maximum computed above. For
                        ' example, 400 / 4.6 ≈ 86.96; the result is 0 when that power is 0.
                        If FEST_POT_CONTRACTADA1 = 0 Then
                            FEST_CONSUMO_POR_KW = 0
                        Else
                            FEST_CONSUMO_POR_KW = (FEST_TOTAL_ENERGIA / FEST_POT_CONTRACTADA1)
                        End If
                        ' Power factor is P / sqrt(P² + Q²), with P as active and Q as reactive
                        ' energy. For example, P = 400 and Q = 300 give 400 / 500 = 0.8. The guard
                        ' covers only the case where both are zero; P = 0 with a non-zero Q
                        ' already gives 0 through the formula.
                        If FEST_TOTAL_ENERGIA = 0 And P_TOTAL_ENERGIA_REACTIVA = 0 Then
                            FEST_COSPHI = 0
                        Else
                            FEST_COSPHI = (FEST_TOTAL_ENERGIA / (Math.Sqrt(FEST_TOTAL_ENERGIA ^ 2 + P_TOTAL_ENERGIA_REACTIVA ^ 2)))
                        End If

                        ' Called for every row before its line is inserted. It receives the row's
                        ' CUPS, contract, address, tariff, start date and maximum contracted
                        ' power, plus the sheet's district, the row number and the fixed text
                        ' 'BT'. An exception from it aborts the file and rolls back this sheet.
                        Comprovar_Inserir_POLISSA(CUPS, CONTRACTE, DIRECCIO, TARIFA, FEST_FDES, FEST_VALOR_CONTRACTUAL, _
                                                 Districte, Fila, "BT", Arxiu_Log)
                        Dim n As DataRow
                        ' The new row is built from the schema loaded by Fill. Columns not set
                        ' below, such as the alert fields when EST is not S, are left unassigned.
                        n = Zonas.NewRow()
                        ' File id, sheet id and Excel row number tie each stored line back to its
                        ' source row in the workbook.
                        n.Item("ID_FACTURA_FL") = NUM_ARXIU
                        n.Item("ID_FULL_FL") = NUM_FULL
                        n.Item("C_CUPS_FL") = CUPS
                        n.Item("LINIA_FL") = Fila
                        n.Item("POT_CONTRACTADA_FL") = FEST_VALOR_CONTRACTUAL
                        n.Item("POT_CONTRACTADA1_FL") = FEST_POT_CONTRACTADA1
                        n.Item("POT_CONTRACTADA2_FL") = FEST_POT_CONTRACTADA2
                        n.Item("POT_CONTRACTADA3_FL") = FEST_POT_CONTRACTADA3
                        n.Item("LECTURA_MAX_P1_P6_FL") = FEST_MAXIMETRE
                        n.Item("POT_FACTURADA1_FL") = FEST_POT_FACTURADA1
                        n.Item("POT_FACTURADA2_FL") = FEST_POT_FACTURADA2
                        n.Item("POT_FACTURADA3_FL") = FEST_POT_FACTURADA3
                        n.Item("ACTIVA1_FL") = FEST_ACTIVA1
                        n.Item("ACTIVA2_FL") = FEST_ACTIVA2
                        n.Item("ACTIVA3_FL") = FEST_ACTIVA3
                        n.Item("ACTIVA4_FL") = FEST_ACTIVA4
                        n.Item("ACTIVA5_FL") = FEST_ACTIVA5
                        n.Item("ACTIVA6_FL") = FEST_ACTIVA6
                        n.Item("TOTAL_CONSUM_ACTIVA_FL") = FEST_TOTAL_ENERGIA
                        n.Item("TOTAL_ENERGIA_REACTIVA_FL") = P_TOTAL_ENERGIA_REACTIVA
                        n.Item("TOTAL_ENERGIA_REACTIVA_FACT_FL") = FEST_REACTIVA_FACTURADA_TOTAL
                        n.Item("COST_POTENCIA_FL") = FEST_IMPORT_POTENCIA
                        n.Item("COST_ENERGIA_ACTIVA_FL") = FEST_IMPORT_ENERGIA
                        n.Item("COST_ENERGIA_REACTIVA_FL") = FEST_COSTE_REACTIVA_TOTAL
                        n.Item("COST_LLOGUER_EQUIPS_FL") = FEST_IMPORT_AEM
                        n.Item("COST_IMPOSTOS_ELECTRICS_FL") = FEST_IMPORT_IEE
                        n.Item("COST_IVA_FL") = FEST_TOTAL_IMPUESTOS
                        n.Item("COST_TOTAL_MENSUAL_FL") = FEST_TOTAL_FACTURA
                        n.Item("COST_UNITARI_MENSUAL_ACTIVA_FL") = FEST_COSTE_MENSUAL_UNITARIO
                        n.Item("TERME_ENERGIA_FL") = FEST_ENERGIA_FACTURA
                        n.Item("TERME_POTENCIA_FL") = FEST_POTENCIA_FACTURA
                        n.Item("CONSUM_PER_KW_CONTRACTAT_FL") = FEST_CONSUMO_POR_KW
                        n.Item("DATA_FACTURA_FL") = NOVA_FFACTURA
                        n.Item("CONSUM_DESDE_FL") = FEST_FDES
                        n.Item("CONSUM_FINS_FL") = FEST_FHAS
                        n.Item("EST_FL") = ESTAT
                        ' EST equal to 'S', compared case-insensitively, stores -1 in EN_ALERTA_FL
                        ' and INHABIL_FL and a fixed alert code. Any other state leaves those
                        ' three columns unset.
                        If UCase(ESTAT) = "S" Then
                            n.Item("EN_ALERTA_FL") = -1
                            n.Item("CODI_ALERTA_FL") = "FACTURA N-S-Y"
                            n.Item("INHABIL_FL") = -1
                        End If
                        ' Every imported line is marked validated with 'S', whatever its state.
                        n.Item("VALIDAT_FL") = "S"
                        n.Item("COSPHI_FL") = FEST_COSPHI
                        ' DADES NOVES
                        n.Item("LECT_HASTA_MAX_1_FL") = FEST_POT_MAX1
                        n.Item("LECT_HASTA_MAX_2_FL") = FEST_POT_MAX2
                        n.Item("LECT_HASTA_MAX_3_FL") = FEST_POT_MAX3
                        n.Item("LECT_HASTA_MAX_4_FL") = FEST_POT_MAX4
                        n.Item("LECT_HASTA_MAX_5_FL") = FEST_POT_MAX5
                        n.Item("LECT_HASTA_MAX_6_FL") = FEST_POT_MAX6
                        n.Item("LECT_DESDE_ACTIVA_P1_FL") = FEST_LECT_DESDE_ACTIVA_P1
                        n.Item("LECT_HASTA_ACTIVA_P1_FL") = FEST_LECT_HASTA_ACTIVA_P1
                        n.Item("LECT_DESDE_ACTIVA_P2_FL") = FEST_LECT_DESDE_ACTIVA_P2
                        n.Item("LECT_HASTA_ACTIVA_P2_FL") = FEST_LECT_HASTA_ACTIVA_P2
                        n.Item("LECT_DESDE_ACTIVA_P3_FL") = FEST_LECT_DESDE_ACTIVA_P3
                        n.Item("LECT_HASTA_ACTIVA_P3_FL") = FEST_LECT_HASTA_ACTIVA_P3
                        n.Item("LECT_DESDE_ACTIVA_P4_FL") = FEST_LECT_DESDE_ACTIVA_P4
                        n.Item("LECT_HASTA_ACTIVA_P4_FL") = FEST_LECT_HASTA_ACTIVA_P4
                        n.Item("LECT_DESDE_ACTIVA_P5_FL") = FEST_LECT_DESDE_ACTIVA_P5
                        n.Item("LECT_HASTA_ACTIVA_P5_FL") = FEST_LECT_HASTA_ACTIVA_P5
                        n.Item("LECT_DESDE_ACTIVA_P6_FL") = FEST_LECT_DESDE_ACTIVA_P6
                        n.Item("LECT_HASTA_ACTIVA_P6_FL") = FEST_LECT_HASTA_ACTIVA_P6
                        n.Item("LECT_DESDE_TOT_REACTIVA_FL") = FEST_REACTIVA_TOTAL_DES
                        n.Item("LECT_HASTA_TOT_REACTIVA_FL") = FEST_REACTIVA_TOTAL
                        n.Item("REACTIVA_FACTURAR1_FL") = FEST_REACTIVA_FACTURAR1
                        n.Item("REACTIVA_FACTURAR2_FL") = FEST_REACTIVA_FACTURAR2
                        n.Item("REACTIVA_FACTURAR3_FL") = FEST_REACTIVA_FACTURAR3

                        n.Item("LECT_DESDE_TOT_ACTIVA_FL") = FEST_TOTAL_ENERGIA_DESDE
                        n.Item("LECT_HASTA_TOT_ACTIVA_FL") = FEST_TOTAL_ENERGIA_HASTA
                        n.Item("POT_DEMANDADA1_FL") = FEST_POT_DEMANDADA1
                        n.Item("POT_DEMANDADA2_FL") = FEST_POT_DEMANDADA2
                        n.Item("POT_DEMANDADA3_FL") = FEST_POT_DEMANDADA3
                        n.Item("PREU_MIG_KW_FL") = FEST_MEDIA_POTENCIA
                        n.Item("LECT_HASTA_REACTIVA_P1_FL") = FEST_LECT_HASTA_REACTIVA_P1
                        n.Item("LECT_DESDE_REACTIVA_P1_FL") = FEST_LECT_DESDE_REACTIVA_P1
                        n.Item("LECT_HASTA_REACTIVA_P2_FL") = FEST_LECT_HASTA_REACTIVA_P2
                        n.Item("LECT_DESDE_REACTIVA_P2_FL") = FEST_LECT_DESDE_REACTIVA_P2
                        n.Item("LECT_HASTA_REACTIVA_P3_FL") = FEST_LECT_HASTA_REACTIVA_P3
                        n.Item("LECT_DESDE_REACTIVA_P3_FL") = FEST_LECT_DESDE_REACTIVA_P3
                        n.Item("LECT_HASTA_REACTIVA_P4_FL") = FEST_LECT_HASTA_REACTIVA_P4
                        n.Item("LECT_DESDE_REACTIVA_P4_FL") = FEST_LECT_DESDE_REACTIVA_P4
                        n.Item("LECT_HASTA_REACTIVA_P5_FL") = FEST_LECT_HASTA_REACTIVA_P5
                        n.Item("LECT_DESDE_REACTIVA_P5_FL") = FEST_LECT_DESDE_REACTIVA_P5
                        n.Item("LECT_HASTA_REACTIVA_P6_FL") = FEST_LECT_HASTA_REACTIVA_P6
                        n.Item("LECT_DESDE_REACTIVA_P6_FL") = FEST_LECT_DESDE_REACTIVA_P6


                        ' Each row is added and sent at once with Update. Rows loaded by Fill are
                        ' Unchanged, so each Update issues one INSERT, for the row just added. An
                        ' insert failure therefore surfaces on its own row, and Fila points at it.
                        Zonas.Rows.Add(n)
                        A.Update(Zonas)
                        Fila = Fila + 1
                    End While

                    ' Second call, with False, made only once every row of the sheet has been
                    ' inserted.
                    NUM_FULL = Registre_FACTURACAP_FULLS(NUM_ARXIU, FULL, False)
                    Log("FULL IMPORTAT : " & FULL, Arxiu_Log)
                    CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("FULL IMPORTAT : " & FULL)
                    ' Commit makes the sheet's rows permanent. TR is reset to Nothing so that
                    ' Catch will not roll back a finished transaction if a later sheet fails.
                    If TR IsNot Nothing Then
                        TR.Commit()
                        TR.Dispose()
                        TR = Nothing
                    End If
                    ' Per-sheet objects are disposed and cleared here. Cmd is set to Nothing so
                    ' that Finally does not dispose it a second time.
                    If Not Zonas Is Nothing Then
                        Zonas.Dispose()
                        Zonas = Nothing
                    End If
                    If Not A Is Nothing Then
                        A.Dispose()
                        A = Nothing
                    End If
                    If Not Cmd Is Nothing Then
                        Cmd.Dispose()
                        Cmd = Nothing
                    End If
                ElseIf Not Processar_Full Then
                    ' The sheet is left out by the sheet list; nothing is read from it.
                    Log("FULL NO CONFIGURAT : " & FULL, Arxiu_Log)
                    CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("FULL NO CONFIGURAT : " & FULL)
                Else
                    ' The sheet is already recorded for this file, so nothing is imported again.
                    Log("FULL IMPORTAT PREVIAMENT : " & FULL, Arxiu_Log)
                    CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("FULL IMPORTAT PREVIAMENT : " & FULL)
                End If
            Next
        Catch ex As Exception
            ' Only the sheet in progress is rolled back. Sheets committed earlier remain in the
            ' database, and FullExists skips them when the file is imported again.
            If TR IsNot Nothing Then
                TR.Rollback()
                TR.Dispose()
                TR = Nothing
            End If
            ' The message carries the file, sheet, row and column. For a header failure, Fila
            ' still holds its value from the previous sheet, or 0 before any data row was read.
            Log("Error " & ARXIU & "/" & FULL & " Fila " & Fila & " Columna " & Columna_Avui & ":" & ex.Message, Arxiu_Log)
            CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("Error " & ARXIU & "/" & FULL & " Fila " & Fila & " Columna " & Columna_Avui & ":" & ex.Message)

            ' Excel is closed and released here, before the move, because Excel keeps the workbook
            ' file open and the move would fail on it.
            If Not XLWorkbook Is Nothing Then
                XLWorkbook.Close()
            End If
            If Not XLApp Is Nothing Then
                XLApp.Workbooks.Close()
                XLApp.Quit()
            End If
            If Not Rng Is Nothing Then Marshal.ReleaseComObject(Rng)
            ' ReleaseComObject drops the runtime wrappers of the sheet, workbook and application.
            ' The references are then cleared, so the same cleanup in Finally sees Nothing and
            ' skips them.
            If Not XLSheet Is Nothing Then Marshal.ReleaseComObject(XLSheet)
            If Not XLWorkbook Is Nothing Then Marshal.ReleaseComObject(XLWorkbook)
            If Not XLApp Is Nothing Then Marshal.ReleaseComObject(XLApp)
            XLSheet = Nothing
            XLWorkbook = Nothing
            XLApp = Nothing
            ' The failed file moves, under its own name, to the folder configured as
            ' RUTA_FACTURES_ERROR.
            MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_ERROR") & "\" & ARXIU)
            Error_Detectat = True
        Finally
            ' Finally repeats the Excel cleanup for the success path; after Catch the references
            ' are already Nothing and these tests skip them.
            If Not XLWorkbook Is Nothing Then
                XLWorkbook.Close()
            End If
            If Not XLApp Is Nothing Then
                XLApp.Workbooks.Close()
                XLApp.Quit()
            End If
            If Not Rng Is Nothing Then Marshal.ReleaseComObject(Rng)
            If Not XLSheet Is Nothing Then Marshal.ReleaseComObject(XLSheet)
            If Not XLWorkbook Is Nothing Then Marshal.ReleaseComObject(XLWorkbook)
            If Not XLApp Is Nothing Then Marshal.ReleaseComObject(XLApp)
            XLSheet = Nothing
            XLWorkbook = Nothing
            XLApp = Nothing

            ' Cmd is still set here only when a sheet failed before reaching its own cleanup.
            If Not Cmd Is Nothing Then
                Cmd.Dispose()
                Cmd = Nothing
            End If
            ' Forces collection of Excel wrappers that were never released explicitly, such as the
            ' Range objects returned by each Cells call and the Sheets collection, so that the
            ' Excel process can end.
            GC.Collect()
            GC.WaitForPendingFinalizers()
            ' Runs after both success and failure with False, the counterpart of the call made
            ' with True before the sheets.
            NUM_ARXIU = Registre_FACTURACAP(ARXIU, False)

            ' A failed file is already in the error folder, with its error logged.
            If Not Error_Detectat Then
                Log("ARXIU IMPORTAT: " & ARXIU, Arxiu_Log)
                CType(FRM.MdiParent, Dependencies.I_Principal).Text_SS("ARXIU IMPORTAT: " & ARXIU)
                ' The successful file moves, under its own name, to the folder configured as
                ' RUTA_FACTURES_HIST.
                MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_HIST") & "\" & ARXIU)
            End If

        End Try

    End Sub
End Module
