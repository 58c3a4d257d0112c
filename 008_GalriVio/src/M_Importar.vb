' Imports spreadsheets dropped into a configured input folder and keeps the bookkeeping tables
' behind that import. Comprovar_Bustia_Entrada is the entry point: it loads the required-column
' lists and configuration, opens a timestamped log, then takes one workbook at a time and either
' hands it to the matching importer or moves it to the error folder. The Registre_* functions and
' FullExists record each file and sheet in FACTURACAP and FACTURACAP_FULLS, with start and end
' times. Comprovar_Inserir_POLISSA creates or refreshes a POLISSES row per CUPS.
' Comprovar_Alertes_N_S_Y later disables superseded invoice lines. Most commands join the
' module-level transaction TR when one is open.
Imports System.Data.SqlClient
Imports System.IO
Imports OleDb
Imports MelviTor.M_Connexio
Imports MelviTor
Imports CalreNorDll.FuncionsBDAuxiliarsAnalisi
Imports CalreNorDll.FuncionsBD
Imports CalreNorDll.I_Analisi_Funcions
Imports CalreNorDll.I_EvroRo
Imports CalreNorDll.I_EvroRo.M_Constants
Imports CalreNorDll.TarifacioEVRORO
Imports Dependencies
Imports ConsultesSQL.Funcions
Imports CalreNorDll.Funcions
Imports Usuaris.Funcions
Imports Perfils.Funcions
Imports Ambits.Funcions
Imports ConsumsSubs

Partial Public Module M_Importar
#Region "Declaracions"
    ''' <summary>
    ''' Name of the workbook being processed, held at module level because Quin_Tipus_Arxiu and the
    ''' Importar_* routines are called with no file argument. The intake loop must set it before
    ''' each dispatch.
    ''' </summary>
    Friend ARXIU As String = ""
    Friend Arxiu_Log As String = ""
    Friend RUTA_ARXIU As String = ""
    Friend NUM_ARXIU As Integer = 0
    Friend NUM_ARXIU_CE As Integer = 0
    Friend NUM_ARXIU_CC As Integer = 0
    Friend FULL As String = ""
    Friend NUM_FULL As Integer = 0
    Friend NUM_FULL_CE As Integer = 0
    Friend NUM_FULL_CC As Integer = 0
    ''' <summary>
    ''' Raw ";"-separated sheet list from IMPORTAR_FULLS_FACTURA; Array_Fulls holds the split
    ''' result, so "A;B" becomes two entries.
    ''' </summary>
    Friend IMPORTAR_FULLS As String
    Friend Processar_Full As Boolean
    Friend Array_Fulls() As String
    Friend columnes As String = ""
    Friend columnes_LECTURES As String = ""
    Friend columnes_MT As String
    ''' <summary>
    ''' Module-wide cost accumulators; nothing in this module reads or writes them beyond these
    ''' initial zeros.
    ''' </summary>
    Friend COSTE_ENERGIA_ACTIVA As Double = 0
    Friend COSTE_POTENCIA As Double = 0
    Friend COSTE_ENERGIA_REACTIVA As Double = 0
    Friend COSTE_ALQUILER_EQUIPOS As Double = 0
    Friend COSTE_EXCESO_POTENCIA As Double = 0
#End Region
    ''' <summary>
    ''' Drains the input folder one workbook at a time and reports progress through the MDI parent's
    ''' status text. FRM must have an MdiParent implementing I_Principal, or every DirectCast here
    ''' throws. A failure anywhere stops the whole run: the open transaction is rolled back and the
    ''' error is written to the log and to the status bar.
    ''' </summary>
    Friend Sub Comprovar_Bustia_Entrada(ByVal FRM As Form)
        Dim MISSATGE_LOG As String = ""
        Dim ArxiuValid As Boolean = False
        Dim Tipus_Arxiu As String = ""
        Try
            ' The three required-column strings are stored in module fields before any file is
            ' dispatched, because the importers are called without them as arguments.
            columnes = CadenaCampsObligatoris()
            columnes_LECTURES = CadenaCampsObligatoris_LECTURES()
            columnes_MT = CadenaCampsObligatoris_MT()
            ' Configuration is loaded only on first use; later runs reuse the cached dictionary,
            ' so config changes need it cleared to be picked up.
            If DictConfig.Count = 0 Then M_BD.CarregarConfig(DictConfig)
            RUTA_ARXIU = DictConfig("RUTA_FACTURES_IN")
            ' The name is kept as the folder has it (file names are case-sensitive here); the Like
            ' patterns below test it upper-cased so extensions match in any case. "*.XLS" does not
            ' match ".XLSX", so both patterns are needed.
            ARXIU = M_Fitxers.Fitxer(RUTA_ARXIU & "\*.*")

            MISSATGE_LOG = DictConfig("RUTA_FACTURES_LOGS")
            ' Each run writes to its own log, named by the start time down to the second, such as
            ' 20240102030405.txt inside RUTA_FACTURES_LOGS.
            Arxiu_Log = MISSATGE_LOG & "\" & Format(Now, "yyyyMMddHHmmss") & ".txt"
            Log("Inici des de GalriVio.net", Arxiu_Log)

            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("Important factures...")

            IMPORTAR_FULLS = DictConfig("IMPORTAR_FULLS_FACTURA")
            Array_Fulls = Split(IMPORTAR_FULLS, ";")

            ' The loop ends only when Fitxer returns an empty name. Each pass asks again with the
            ' same pattern instead of advancing an enumerator, so every branch must move the
            ' current file out of RUTA_FACTURES_IN before the next query, or the same file comes
            ' back.
            While Len(ARXIU) > 0
                If UCase(ARXIU) Like "*.XLS" Or UCase(ARXIU) Like "*.XLSX" Then
                    ArxiuValid = True
                Else
                    ArxiuValid = False
                End If


                If ArxiuValid Then
                    ' The type is read from the workbook currently named in ARXIU; the Case labels
                    ' must match Quin_Tipus_Arxiu's return strings exactly.
                    Tipus_Arxiu = Quin_Tipus_Arxiu()
                    Select Case Tipus_Arxiu
                        Case "FACTURA"
                            Log("IMPORTANT FACTURA COMPANYIA", Arxiu_Log)
                            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("IMPORTANT FACTURA COMPANYIA")
                            Importar_Factura(FRM)
                        Case "LECTURES"
                            Log("IMPORTANT LECTURES COMPTADORS DE COMPANYIA I PROPIS", Arxiu_Log)
                            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("IMPORTANT LECTURES COMPTADORS DE COMPANYIA I PROPIS")
                            Importar_Lectures_Comptadors(FRM)
                        Case "FACTURA MT"
                            Log("IMPORTANT FACTURA COMPANYIA DE MT", Arxiu_Log)
                            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("IMPORTANT FACTURA COMPANYIA DE MT")
                            Importar_Factura_MT(FRM)
                        Case Else
                            ' A workbook of no known type, or one that cannot be read, goes to the
                            ' error folder too.
                            Log("ARXIU NO RECONEGUT (no es pot llegir, o A1 del primer full no és EMP, SECTOR ni RUTA:) : " & ARXIU, Arxiu_Log)
                            M_Fitxers.MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_ERROR") & "\" & ARXIU)
                    End Select
                Else
                    ' Anything that is not .xls or .xlsx goes to the error folder under the same
                    ' name.
                    M_Fitxers.MoureFitxer(RUTA_ARXIU & "\" & ARXIU, DictConfig("RUTA_FACTURES_ERROR") & "\" & ARXIU)
                End If
                ' The query restarts from the folder, so the next file is whatever remains after
                ' the previous one was moved.
                ARXIU = M_Fitxers.Fitxer(RUTA_ARXIU & "\*.*")
            End While
        Catch ex As Exception
            ' TR is set to Nothing after the rollback, so the Finally block below does not commit
            ' the same transaction.
            If TR IsNot Nothing Then
                TR.Rollback()
                TR.Dispose()
                TR = Nothing
            End If
            Log("Error: " & ex.Message, Arxiu_Log)
            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("Error: " & ex.Message)
        Finally
            ' The commit is reached only if no exception set TR to Nothing first. A transaction
            ' left open by an importer is therefore committed only when the whole folder was
            ' processed without error.
            If TR IsNot Nothing Then
                TR.Commit()
                TR.Dispose()
                TR = Nothing
            End If
            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the required headers as bracketed names concatenated into one string. The brackets
    ''' delimit each name, so a header can be checked as a whole "[NAME]" rather than as a substring
    ''' of a longer one. "[P. MED. POT]" appears twice.
    ''' </summary>
    Friend Function CadenaCampsObligatoris() As String
        Dim s As String = "[CONTR][CUPS EXT][DIREC][POT.CON1][POT.CON2][POT.CON3][L. HAS. MAX. 1/ PUNTA][L. HAS. MAX. 2/ LLANO][L. HAS. MAX. 3/ VALLE]"
        s = s & "[L. HAS. MAX. 4][L. HAS. MAX. 5][L. HAS. MAX. 6][POT.FAC1][POT.FAC2][POT.FAC3][L. DES. P. A. 1/ PUNTA][L. HAS. P. A. 1/ PUNTA]"
        s = s & "[L. DES. P. A. 2/LLANO][L. HAS. P. A. 2/LLANO][L. DES. P. A. 3/ VALLE][L. HAS. P. A. 3/ VALLE][L. DES. PER.4][L. HAS. PER.4]"
        s = s & "[L. DES. PER.5][L. HAS. PER.5][L. DES. PER.6][L. HAS. PER.6][L.DES.TOT.AC][L.HAS.TOT.AC]"
        'Registres[29]
        s = s & "[ACT.TOT][L.DES.TOT.REA][L.HAS.TOT.REA]"
        'Registres[32]
        s = s & "[RE.FAC1][RE.FAC2][RE.FAC3][IMP. TOT. POT][IMP. TOT. AC][IMP. TOT. RE][IMP. ALQ. EQ. MED][IMPU.ELEC][IVA1][IMP.FINAL]"
        s = s & "[P. MED. ACT. TOT][P. MED. POT][FFACTURA][F.DES][F.HAS][TARIFA ATR]"
        s = s & "[EST][POT.DEM1][POT.DEM2][POT.DEM3][P. MED. POT]"
        s = s & "[L. DES. R. 2][L. HAS. R. 2][L. DES. R. 3][L. HAS. R. 3][L. DES. R. 1][L. HAS. R. 1]"
        s = s & "[L. DES. R. 4][L. HAS. R. 4][L. DES. R. 5][L. HAS. R. 5][L. DES. R. 6][L. HAS. R. 6]"
        Return s
    End Function
    ''' <summary>
    ''' Appends one timestamped line to the given file, creating the file if it does not exist. The
    ''' writer is opened and closed on every call, so a log line survives even if the run later
    ''' fails.
    ''' </summary>
    Friend Sub Log(ByVal MISSATGE As String, ByVal ARXIU_LOG As String)
        Dim objWriter As New System.IO.StreamWriter(ARXIU_LOG, True)
        objWriter.WriteLine(Now() & " : " & MISSATGE)
        objWriter.Close()
        objWriter.Dispose()
        objWriter = Nothing
    End Sub
    ''' <summary>
    ''' Returns the FACTURACAP ID for a file name, creating the row on first sight. Pass ENTRADA =
    ''' True when starting a file and False when finishing it. Finishing stamps FI_FC on an existing
    ''' row; a row created in that same call gets only INICI_FC.
    ''' </summary>
    Public Function Registre_FACTURACAP(ByVal ARXIU As String, ByVal ENTRADA As Boolean) As Integer
        Dim SQL As String
        Dim CMD As OleDbCommand = Nothing
        Dim CMD2 As OleDbCommand = Nothing
        Dim NOVA As Boolean
        Dim DR As OleDbDataReader = Nothing
        Dim RESULTAT As Integer
        NOVA = False
        ' Apostrophes are doubled for the SQL literal, so a name such as "O'X.xls" becomes
        ' 'O''X.xls'.
        Dim ARXIU_SQL As String = Replace(ARXIU, "'", "''")
        SQL = "SELECT * FROM FACTURACAP WHERE NOM_ARXIU_FC = '" & ARXIU_SQL & "'"
        CMD = BD.CreateCommand
        CMD.CommandText = SQL
        DR = CMD.ExecuteReader
        ' Only the first matching row is used if several rows share the file name.
        If DR.Read Then
            RESULTAT = DR("ID_FC")
            If Not ENTRADA Then
                SQL = "UPDATE FACTURACAP SET FI_FC = " & DataHoraSQL(Now()) & " WHERE ID_FC = " & RESULTAT
                CMD2 = BD.CreateCommand
                CMD2.CommandText = SQL
                CMD2.ExecuteNonQuery()
                CMD2.Dispose()
                CMD2 = Nothing
            End If
        Else
            NOVA = True

        End If
        DR.Close()
        DR = Nothing
        CMD.Dispose()
        CMD = Nothing
        ' The reader is closed before the insert, so the lookup and the new row never share an
        ' open reader.
        If NOVA Then
            RESULTAT = M_Comuns.Nou_Codi_Num_Ultim("FACTURACAP", "ID_FC")
            CMD = BD.CreateCommand
            CMD.CommandText = "INSERT INTO FACTURACAP (ID_FC, NOM_ARXIU_FC, INICI_FC) VALUES(?,?,?)"
            CMD.Parameters.Add("ID_FC", OleDbType.Integer)
            CMD.Parameters("ID_FC").Value = RESULTAT
            CMD.Parameters.Add("NOM_ARXIU_FC", OleDbType.VarChar)
            CMD.Parameters("NOM_ARXIU_FC").Value = ARXIU
            CMD.Parameters.Add("INICI_FC", OleDbType.Date)
            CMD.Parameters("INICI_FC").Value = Now()
            CMD.ExecuteNonQuery()
            CMD.Dispose()
        End If
        Return RESULTAT
    End Function
    ''' <summary>
    ''' True if sheet FULL is already recorded under FACTURACAP ID ARXIU, which is an ID, not a file
    ''' name. It joins TR when one is open so that rows inserted in the current transaction are
    ''' seen.
    ''' </summary>
    Public Function FullExists(ByVal ARXIU As Integer, ByVal FULL As String) As Boolean
        Dim SQL As String
        Dim CMD As OleDbCommand
        Dim DR As OleDbDataReader
        Dim NOM_FULL As String = Replace(FULL, "'", "''")
        SQL = "SELECT * FROM FACTURACAP_FULLS WHERE ID_FC_FF = " & ARXIU & " AND FULL_FF = '" & NOM_FULL & "'"
        CMD = BD.CreateCommand
        CMD.CommandText = SQL
        If TR IsNot Nothing Then
            CMD.Transaction = TR
        End If
        DR = CMD.ExecuteReader
        If DR.Read Then
            FullExists = True
        Else
            FullExists = False
        End If
        DR.Close()
        DR = Nothing
        CMD.Dispose()
        CMD = Nothing
        Return FullExists
    End Function
    ''' <summary>
    ''' The per-sheet twin of Registre_FACTURACAP: it finds or creates the FACTURACAP_FULLS row for
    ''' file ID NUM_ARXIU and sheet FULL, and returns its ID_FF_FF. Every command joins TR when
    ''' open, so sheet rows commit or roll back with that transaction's data.
    ''' </summary>
    Public Function Registre_FACTURACAP_FULLS(ByVal NUM_ARXIU As Long, ByVal FULL As String, ByVal ENTRADA As Boolean) As Integer
        Dim SQL As String
        Dim CMD As OleDbCommand = Nothing
        Dim CMD2 As OleDbCommand = Nothing
        Dim NOVA As Boolean
        Dim DR As OleDbDataReader = Nothing
        Dim RESULTAT As Integer
        NOVA = False
        Dim FULL_SQL As String = Replace(FULL, "'", "''")
        SQL = "SELECT * FROM FACTURACAP_FULLS WHERE ID_FC_FF = " & NUM_ARXIU & " AND FULL_FF = '" & FULL_SQL & "'"
        CMD = BD.CreateCommand
        CMD.CommandText = SQL
        If TR IsNot Nothing Then
            CMD.Transaction = TR
        End If
        DR = CMD.ExecuteReader
        If DR.Read Then
            RESULTAT = DR("ID_FF_FF")
            ' The update filters on both the file ID and the sheet ID, so closing one sheet never
            ' touches another file's rows.
            If Not ENTRADA Then
                SQL = "UPDATE FACTURACAP_FULLS SET FI_FF = " & DataHoraSQL(Now()) & " WHERE ID_FC_FF = " & NUM_ARXIU & " AND ID_FF_FF = " & RESULTAT
                CMD2 = BD.CreateCommand
                CMD2.CommandText = SQL
                If TR IsNot Nothing Then
                    CMD2.Transaction = TR
                End If
                CMD2.ExecuteNonQuery()
                CMD2.Dispose()
                CMD2 = Nothing
            End If
        Else
            NOVA = True

        End If
        DR.Close()
        DR = Nothing
        CMD.Dispose()
        CMD = Nothing
        If NOVA Then
            ' New sheet IDs come from M_Comuns.Nou_Codi_Num_Ultim on the ID_FF_FF column of the
            ' whole table, not from a per-file counter.
            RESULTAT = M_Comuns.Nou_Codi_Num_Ultim("FACTURACAP_FULLS", "ID_FF_FF")
            CMD = BD.CreateCommand
            CMD.CommandText = "INSERT INTO FACTURACAP_FULLS (ID_FC_FF, ID_FF_FF, FULL_FF, INICI_FF) VALUES(?,?,?,?)"
            CMD.Parameters.Add("ID_FC_FF", OleDbType.Integer)
            CMD.Parameters("ID_FC_FF").Value = NUM_ARXIU
            CMD.Parameters.Add("ID_FF_FF", OleDbType.Integer)
            CMD.Parameters("ID_FF_FF").Value = RESULTAT
            CMD.Parameters.Add("FULL_FF", OleDbType.VarChar)
            CMD.Parameters("FULL_FF").Value = FULL
            CMD.Parameters.Add("INICI_FF", OleDbType.Date)
            CMD.Parameters("INICI_FF").Value = Now()
            If TR IsNot Nothing Then
                CMD.Transaction = TR
            End If
            CMD.ExecuteNonQuery()
            CMD.Dispose()
        End If
        Return RESULTAT
    End Function
    ''' <summary>
    ''' Creates or refreshes the POLISSES row for CUPS through a data adapter. On an existing row,
    ''' contract and address are only compared and logged, never changed. Power, tariff and the
    ''' BT/MT flag are always overwritten, and district is filled only when the stored one is empty.
    ''' fila is used only in the alert text.
    ''' </summary>
    Public Sub Comprovar_Inserir_POLISSA(ByVal CUPS As String, ByVal CONTRACTE As String, ByVal ADREÇA As String, ByVal TARIFA As String, ByVal DATA_ALTA As Date, ByVal POTENCIA_CONTRACTADA As Double, ByVal DISTRICTE As String, ByVal fila As Integer, ByVal BT_MT As String, ByVal ARXIU_LOG As String)
        Dim SQL As String
        Dim CMD As OleDbCommand = Nothing
        Dim DA As New OleDb.OleDbDataAdapter
        Dim CMB As OleDbCommandBuilder
        Dim DR As DataRow
        Dim DT As New DataTable
        Dim Canviar As Boolean = False
        Dim Missatge_Alerta As String
        CMD = BD.CreateCommand
        Dim CUPS_SQL As String = Replace(CUPS, "'", "''")
        SQL = "SELECT * FROM POLISSES WHERE C_CUPS_PO = '" & CUPS_SQL & "'"
        CMD.CommandText = SQL
        If TR IsNot Nothing Then
            CMD.Transaction = TR
        End If
        DA.SelectCommand = CMD
        ' The command builder derives the insert and update statements from the SELECT.
        ' GetUpdateCommand needs that SELECT to return a primary-key or unique column.
        CMB = New OleDbCommandBuilder(DA)
        DA.InsertCommand = CMB.GetInsertCommand()
        DA.UpdateCommand = CMB.GetUpdateCommand()
        DA.Fill(DT)
        If DT.Rows.Count > 0 Then
            DR = DT.Rows(0)
            ' The comparison and its log entry happen only when COMPARAR_POLISSES is "S" in any
            ' case. The update below runs either way.
            If UCase(DictConfig("COMPARAR_POLISSES")) = "S" Then
                Dim CONTRACTE_VELL As String = DR("NUM_CONTRACTE_PO")
                Dim ADREÇA_VELL As String = DR("ADREÇA_PO")
                Dim TARIFA_VELL As String = DR("TARIFA_PO")
                Dim POTENCIA_VELL As String = DR("POTENCIA_PO")
                Missatge_Alerta = "ALERTA POLISSA " & CUPS & " camps modificats FILA " & fila & vbNewLine
                If CONTRACTE_VELL <> CONTRACTE Then
                    Canviar = True
                    Missatge_Alerta = Missatge_Alerta & "CONTRACTE" & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " ABANS   :" & CONTRACTE_VELL & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " DESPRES :" & CONTRACTE & vbNewLine
                End If
                If ADREÇA_VELL <> ADREÇA Then
                    Canviar = True
                    Missatge_Alerta = Missatge_Alerta & "ADREÇA" & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " ABANS   :" & ADREÇA_VELL & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " DESPRES :" & ADREÇA & vbNewLine
                End If
                If TARIFA_VELL <> TARIFA Then
                    Canviar = True
                    Missatge_Alerta = Missatge_Alerta & "TARIFA" & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " ABANS   :" & TARIFA_VELL & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " DESPRES :" & TARIFA & vbNewLine
                End If
                ' Both sides are compared as text: the stored value goes through String conversion
                ' and the new one through CStr. For example, 15 and 15.0 both become "15" and
                ' count as equal.
                If POTENCIA_VELL <> CStr(POTENCIA_CONTRACTADA) Then
                    Canviar = True
                    Missatge_Alerta = Missatge_Alerta & "POTENCIA" & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " ABANS   :" & POTENCIA_VELL & vbNewLine
                    Missatge_Alerta = Missatge_Alerta & " DESPRES :" & POTENCIA_CONTRACTADA & vbNewLine
                End If
                If Canviar Then
                    Log(Missatge_Alerta, ARXIU_LOG)
                End If
            End If


            ' OrElse keeps Len from running on DBNull. An existing district is never overwritten,
            ' and an empty incoming value never clears one.
            If IsDBNull(DR.Item("DISTRICTE_PO")) OrElse Len(DR.Item("DISTRICTE_PO")) = 0 Then
                If DISTRICTE <> "" Then
                    DR.Item("DISTRICTE_PO") = DISTRICTE
                End If
            End If
            DR.Item("POTENCIA_PO") = POTENCIA_CONTRACTADA
            DR.Item("TARIFA_PO") = TARIFA
            DR.Item("CONTRACTE_BT_MT_PO") = BT_MT
            DA.Update(DT)
        Else
            ' A new policy gets the full field set, including contract, address and start date,
            ' and is marked REVISAR_PO = True.
            DR = DT.NewRow
            DR.Item("C_CUPS_PO") = CUPS
            DR.Item("NUM_CONTRACTE_PO") = CONTRACTE
            DR.Item("ADREÇA_PO") = ADREÇA
            DR.Item("TARIFA_PO") = TARIFA
            DR.Item("REVISAR_PO") = True
            DR.Item("DATAALTA_PO") = DATA_ALTA
            DR.Item("POTENCIA_PO") = POTENCIA_CONTRACTADA
            If DISTRICTE <> "" Then
                DR.Item("DISTRICTE_PO") = DISTRICTE
            End If
            DR.Item("CONTRACTE_BT_MT_PO") = BT_MT
            DT.Rows.Add(DR)
            DA.Update(DT)
        End If
        If Not DT Is Nothing Then
            DT.Dispose()
            DT = Nothing
        End If
        If Not DA Is Nothing Then
            DA.Dispose()
            DA = Nothing
        End If
        If Not CMD Is Nothing Then
            CMD.Dispose()
            CMD = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Formats a date-time as a Jet/Access SQL literal, with # delimiters and the month first, so
    ''' the day and month are read in a fixed order.
    ''' </summary>
    Friend Function DataHoraSQL(ByVal DATA As DateTime) As String
        Return "#" & Format(DATA, "MM-dd-yyyy HH:mm:ss") & "#"
    End Function
    ''' <summary>
    ''' DateSerial rebuilds the date from year and month only, so day 17 at 10:30 becomes day 1 of
    ''' that month at midnight.
    ''' </summary>
    Friend Function PrimerDiaMes(ByVal data As Date) As Date

        Return DateSerial(data.Year, data.Month, 1)
    End Function

    ''' <summary>
    ''' For each line still in alert with state S, looks for an earlier N or Y line with the same
    ''' CUPS and the same consumption period. If one exists, both are disabled together. Each pair
    ''' runs in its own transaction, so a failed pair rolls back alone and the loop moves on. Only
    ''' errors outside a pair reach the message box.
    ''' </summary>
    Friend Sub Comprovar_Alertes_N_S_Y(ByVal FRM As Form)
        Dim CMD As OleDbCommand = Nothing
        Dim DR As OleDbDataReader = Nothing
        Dim DR2 As OleDbDataReader
        Dim CMD2 As OleDbCommand = Nothing
        Dim CMD3 As OleDbCommand = Nothing
        Dim CMD4 As OleDbCommand = Nothing
        Dim DEL, AFINS As Date
        Dim DesdeAlerta, FinsProvisional As Date
        Dim CUPS As String
        Dim CUPS_SQL As String
        Dim Actualitzats As Integer
        Dim SQL As String
        Try

            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("Comprovant alertes N-S-Y...")
            CMD = BD.CreateCommand
            ' -1 is the stored true value of the boolean columns. Processing oldest invoices first
            ' lets earlier alerts be settled before later ones.
            SQL = "SELECT * FROM FACTURALIN WHERE EST_FL = 'S' AND EN_ALERTA_FL = -1 ORDER BY DATA_FACTURA_FL"
            If TR IsNot Nothing Then
                CMD.Transaction = TR
            End If
            CMD.CommandText = SQL
            DR = CMD.ExecuteReader
            While DR.Read

                CUPS = DR("C_CUPS_FL")
                CUPS_SQL = Replace(CUPS, "'", "''")
                FinsProvisional = DR("DATA_FACTURA_FL")
                DEL = DR("CONSUM_DESDE_FL")
                AFINS = DR("CONSUM_FINS_FL")

                CMD2 = BD.CreateCommand

                ' Only lines that are still enabled and dated strictly before the S line qualify,
                ' oldest first. The first row read is therefore the earliest candidate.
                SQL = "SELECT * FROM FACTURALIN WHERE EST_FL IN('N','Y') AND DATA_FACTURA_FL < " & M_Comuns.DataSQL(FinsProvisional) & " AND C_CUPS_FL = '" & CUPS_SQL & "' AND CONSUM_DESDE_FL = " & M_Comuns.DataSQL(DEL) & " AND CONSUM_FINS_FL = " & M_Comuns.DataSQL(AFINS) & " AND INHABIL_FL = 0 ORDER BY DATA_FACTURA_FL"

                If TR IsNot Nothing Then
                    CMD2.Transaction = TR
                End If

                CMD2.CommandText = SQL
                DR2 = CMD2.ExecuteReader

                If DR2.Read Then

                    ' Only the earliest date is used. For example, with N lines dated day 5 and
                    ' day 10 in the same period, only the day-5 line is targeted.
                    DesdeAlerta = DR2("DATA_FACTURA_FL")
                    Try

                        ' The transaction is opened inside the loop and assigned to the module
                        ' field TR, so the helper functions would join it. It is disposed and
                        ' cleared in Finally, leaving TR empty for the next row.
                        TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)

                        CMD3 = BD.CreateCommand


                        SQL = "UPDATE FACTURALIN SET INHABIL_FL = -1 WHERE EST_FL IN('N','Y') AND DATA_FACTURA_FL = " &
                        M_Comuns.DataSQL(DesdeAlerta) &
                        " AND C_CUPS_FL = '" & CUPS_SQL & "' AND CONSUM_DESDE_FL = " &
                        M_Comuns.DataSQL(DEL) & " AND CONSUM_FINS_FL = " & M_Comuns.DataSQL(AFINS) & " AND INHABIL_FL = 0"
                        If TR IsNot Nothing Then
                            CMD3.Transaction = TR
                        End If
                        CMD3.CommandText = SQL
                        Actualitzats = CMD3.ExecuteNonQuery


                        ' Exactly one N/Y line must match. If two share the same date, the count
                        ' is 2, the pair is rolled back, and the S line stays in alert.
                        If Actualitzats <> 1 Then
                            Throw New Exception("Error en alerta!")
                        End If


                        CMD4 = BD.CreateCommand


                        ' The S line is disabled and its alert cleared in the same transaction, so
                        ' it never loses its alert unless the older line was also disabled.
                        SQL = "UPDATE FACTURALIN SET INHABIL_FL = -1, EN_ALERTA_FL = 0, CODI_ALERTA_FL = '' WHERE EST_FL = 'S' AND DATA_FACTURA_FL = " &
                        M_Comuns.DataSQL(FinsProvisional) & " AND C_CUPS_FL = '" & CUPS_SQL & "' AND CONSUM_DESDE_FL = " &
                        M_Comuns.DataSQL(DEL) & " AND CONSUM_FINS_FL = " & M_Comuns.DataSQL(AFINS)

                        If TR IsNot Nothing Then
                            CMD4.Transaction = TR
                        End If
                        CMD4.CommandText = SQL
                        Actualitzats = CMD4.ExecuteNonQuery


                        If Actualitzats <> 1 Then
                            Throw New Exception("Error en alerta!")
                        End If
                        TR.Commit()


                    Catch ex As Exception
                        ' The exception is swallowed after the rollback, so one inconsistent pair
                        ' does not stop the remaining rows.
                        If TR IsNot Nothing Then
                            TR.Rollback()
                        End If
                    Finally
                        If CMD3 IsNot Nothing Then CMD3.Dispose() : CMD3 = Nothing

                        If CMD4 IsNot Nothing Then CMD4.Dispose() : CMD4 = Nothing
                        If TR IsNot Nothing Then
                            TR.Dispose()
                            TR = Nothing
                        End If
                    End Try

                End If
                ' The inner reader and command are released on every pass, whether or not a match
                ' was found.
                If DR2 IsNot Nothing Then DR2.Close() : DR2 = Nothing
                If CMD2 IsNot Nothing Then CMD2.Dispose() : CMD2 = Nothing

            End While


        Catch ex As Exception
            ' Reached only on failures outside a pair, such as the outer query itself; changes
            ' already committed for earlier pairs stay.
            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("Error: " & ex.Message)
            MessageBox.Show(ex.Message, "Comprovar_Alertes_N_S_Y", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If DR IsNot Nothing Then DR.Close() : DR = Nothing
            If CMD IsNot Nothing Then CMD.Dispose() : CMD = Nothing
            DirectCast(FRM.MdiParent, Dependencies.I_Principal).Text_SS("")

        End Try


    End Sub
End Module
