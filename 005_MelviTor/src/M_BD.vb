' Builds and runs the OleDb SQL used for code generation, lookup lists, configuration storage and
' cascading deletion of reading groups. Commands are created from BD and, in most methods,
' enlisted in TR when it is set, so they see rows a caller has written in TR but not yet
' committed. The *_CMB functions only return SQL text and run nothing themselves.
' Esborrar_Grup_Lectures is the one method that opens, commits or rolls back TR. It hands each
' sheet to Esborrar_Grup_Lectures_Full and leaves TR set to Nothing afterwards.
Imports OleDb

Public Module M_BD
    ''' <summary>
    ''' Module-level fields, so each is a single instance shared by every caller for the life of the
    ''' program; all start empty here.
    ''' </summary>
    Public DictConfig As New Dictionary(Of String, String)
    Public DictCols As New Dictionary(Of String, Integer)
    Public DictCols_LECTURACOMPTAEL As New Dictionary(Of String, Integer)

    ''' <summary>
    ''' Returns the lowest non-negative whole number missing from CAMP's numeric values, zero-padded
    ''' to tamany. Values are read in ascending order, and idx counts up while each value equals it;
    ''' the first mismatch stops the scan. Values 0, 1, 2, 4 give idx 3, so tamany 4 returns "0003".
    ''' A table with no numeric values returns all zeros. A list starting at 1, a repeated value or
    ''' a fraction stops the scan at that point. Right keeps only the last tamany digits, so 12345
    ''' with tamany 4 becomes "2345".
    ''' </summary>
    Public Function Forat(ByVal TAULA As String, ByVal CAMP As String, ByVal tamany As Int16) As String
        Dim SQLSTR As String = ""
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing
        Dim idx As Double

        SQLSTR = "SELECT CDBL(" & CAMP & ") AS VALOR FROM " & TAULA & _
                " WHERE ISNUMERIC(" & CAMP & ")" & _
                 " ORDER BY CDBL(" & CAMP & ")"
        CMD = BD.CreateCommand
        CMD.CommandText = SQLSTR
        CMD.Transaction = TR
        RD = CMD.ExecuteReader
        idx = 0
        Do While RD.Read
            ' A VALOR that is not numeric is passed over without advancing idx or ending the scan.
            If IsNumeric(RD.Item("VALOR")) Then
                If CDbl(RD.Item("VALOR")) <> idx Then Exit Do
                idx += 1
            End If
        Loop
        RD.Close() : RD = Nothing

        CMD.Dispose()
        CMD = Nothing

        Return Right(CStr(idx).PadLeft(tamany, "0"c), tamany)
    End Function

    ''' <summary>
    ''' Returns one more than the largest numeric CAMP value, zero-padded to tamany: a maximum of 41
    ''' with tamany 5 gives "00042". When no row is numeric, MAX yields NULL and numbering starts at
    ''' 1. Unlike Forat it never reuses gaps, so values 1 and 5 give 6 here but 0 there. The same
    ''' Right truncation applies when the number has more digits than tamany.
    ''' </summary>
    Public Function Nou_Codi_String_Ultim(ByVal TAULA As String, ByVal CAMP As String, ByVal tamany As Int16) As String
        Dim SQLSTR As String = ""
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing
        Dim idx As Long

        SQLSTR = "SELECT MAX(CLNG(" & CAMP & ")) AS MAXIM FROM " & TAULA & " WHERE ISNUMERIC(" & CAMP & ")"
        CMD = BD.CreateCommand
        CMD.CommandText = SQLSTR
        CMD.Transaction = TR
        RD = CMD.ExecuteReader
        idx = 0
        If RD.Read Then
            If IsDBNull(RD.Item("MAXIM")) Then
                idx = 1
            Else
                idx = CLng(RD.Item("MAXIM")) + 1
            End If
        Else
            idx = 1
        End If
        RD.Close() : RD = Nothing

        CMD.Dispose()
        CMD = Nothing

        Return Right(CStr(idx).PadLeft(tamany, "0"c), tamany)
    End Function

    ''' <summary>
    ''' Each *_CMB function returns only query text for a two-column list: the first column is the
    ''' key and the second is the text shown. All of them except CPolisses_CMB sort by the shown
    ''' text.
    ''' </summary>
    Public Function CClients_CMB() As String
        Dim strSQL As String
        strSQL = "SELECT NIF_CLI, RAO_SOCIAL_CLI FROM CLIENTS ORDER BY RAO_SOCIAL_CLI"
        Return strSQL
    End Function

    Public Function CCodis_Seguiment_CMB() As String
        Dim strSQL As String
        strSQL = "SELECT CODI_SEG, DESC_SEG FROM CODIS_SEG ORDER BY DESC_SEG"
        Return strSQL
    End Function

    Public Function CVenciments_CMB() As String
        Dim strSQL As String
        strSQL = "SELECT CODI_VEN, DESCRIPCIO_VEN FROM VENCIMENTS ORDER BY DESCRIPCIO_VEN"
        Return strSQL
    End Function

    Public Function CFP_CMB() As String
        Dim strSQL As String
        strSQL = "SELECT CODI_FP, DESCRIPCIO_FP FROM FP ORDER BY DESCRIPCIO_FP"
        Return strSQL
    End Function

    Public Function CEmpreses_CMB() As String
        Dim strSQL As String
        strSQL = "SELECT NIF_EMP, RAO_SOCIAL_EMP FROM EMPRESES ORDER BY RAO_SOCIAL_EMP"
        Return strSQL
    End Function

    Public Function CSocis_CMB() As String
        Dim strSQL As String
        ' Only partners whose ACTIU_SOC is -1, the value Access uses for True, are listed.
        strSQL = "SELECT NIF_SOC, SOCI_SOC FROM SOCIS WHERE ACTIU_SOC = -1 ORDER BY SOCI_SOC"
        Return strSQL
    End Function
    ''' <summary>
    ''' OleDb binds ? placeholders by position, so the parameter name plays no part, and a Nothing
    ''' client is sent as an empty string. ExecuteScalar gives the first column of the first
    ''' matching row, or Nothing when no row matches; the result passes through NN with "" before
    ''' CStr. This command is not enlisted in TR.
    ''' </summary>
    Public Function Pais_Client_Potencial(ByVal CLIENT As String) As String
        Dim strSQL As String
        Dim CMD As OleDbCommand

        strSQL = "SELECT PAIS_CLI FROM CLIENTS WHERE CIF_CLI = ?"
        CMD = BD.CreateCommand
        CMD.CommandText = strSQL
        CMD.Parameters.AddWithValue("@CLIENT", If(CLIENT, ""))
        Return CStr(NN(CMD.ExecuteScalar, ""))
    End Function
    ''' <summary>
    ''' Same pattern as Pais_Client_Potencial, matched on NIF_CLI and also run outside TR.
    ''' </summary>
    Public Function Client_Desc(ByVal CLIENT As String) As String
        Dim strSQL As String
        Dim CMD As OleDbCommand

        strSQL = "SELECT RAO_SOCIAL_CLI FROM CLIENTS WHERE NIF_CLI = ?"
        CMD = BD.CreateCommand
        CMD.CommandText = strSQL
        CMD.Parameters.AddWithValue("@CLIENT", If(CLIENT, ""))
        Return CStr(NN(CMD.ExecuteScalar, ""))
    End Function

    ''' <summary>
    ''' Reads one parameter's value by name. When several rows share the name, only the first row
    ''' read is used; a missing name yields an empty string.
    ''' </summary>
    Public Function CarregarParametreConfig(ByVal QUIN As String) As String
        Dim strSql As String = ""
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        strSql = "SELECT * FROM CONFIG WHERE PARAMETRE_CFG = ?"
        CMD = BD.CreateCommand
        CMD.CommandText = strSql
        CMD.Parameters.AddWithValue("@QUIN", If(QUIN, ""))
        If Not TR Is Nothing Then CMD.Transaction = TR
        RD = CMD.ExecuteReader

        If RD.Read Then
            CarregarParametreConfig = CStr(RD("VALOR_CFG"))
        Else
            CarregarParametreConfig = ""
        End If
        RD.Close() : CMD.Dispose()
    End Function

    ''' <summary>
    ''' Empties the given dictionary, refills it with every CONFIG row as name to value, and returns
    ''' that same instance, so a caller passing DictConfig keeps its reference. Dictionary.Add
    ''' throws on a repeated PARAMETRE_CFG, which leaves the dictionary only partly filled.
    ''' </summary>
    Public Function CarregarConfig(ByVal Diccionari As Dictionary(Of String, String)) As Dictionary(Of String, String)
        Dim strSql As String = ""
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing

        Diccionari.Clear()
        strSql = "SELECT * FROM CONFIG"
        CMD = BD.CreateCommand
        CMD.CommandText = strSql
        If Not TR Is Nothing Then CMD.Transaction = TR
        RD = CMD.ExecuteReader

        While RD.Read
            Diccionari.Add(CStr(RD("PARAMETRE_CFG")), CStr(RD("VALOR_CFG")))
        End While
        RD.Close() : CMD.Dispose()

        Return Diccionari
    End Function
    ''' <summary>
    ''' Updates an existing parameter only: a name with no CONFIG row changes nothing, and no row is
    ''' inserted. The value is added first because OleDb matches parameters to the ? marks in order.
    ''' </summary>
    Public Sub GrabarConfig(ByVal Parametre As String, ByVal Valor As String)
        Dim strSql As String = ""
        Dim CMD As OleDbCommand = Nothing

        strSql = "UPDATE CONFIG SET VALOR_CFG = ? WHERE PARAMETRE_CFG = ?"
        CMD = BD.CreateCommand
        CMD.CommandText = strSql
        CMD.Parameters.AddWithValue("@VALOR", If(Valor, ""))
        CMD.Parameters.AddWithValue("@PARAMETRE", If(Parametre, ""))
        If Not TR Is Nothing Then CMD.Transaction = TR
        CMD.ExecuteNonQuery()

        CMD.Dispose()
        CMD = Nothing
    End Sub
    Public Function DataServer() As Date
        Dim strSQL As String
        Dim CMD As OleDbCommand
        Dim RD As OleDbDataReader
        Dim RES As Date

        ' The date comes from the database rather than the local clock. DATE() carries no time
        ' part. ZALTAREX needs at least one row, otherwise the local Today is returned.
        strSQL = "SELECT TOP 1 DATE() AS DATA_SERVER FROM ZALTAREX"
        CMD = BD.CreateCommand
        CMD.CommandText = strSQL
        If TR IsNot Nothing Then CMD.Transaction = TR

        RD = CMD.ExecuteReader
        If RD.Read Then
            RES = CDate(RD("DATA_SERVER"))
        Else
            RES = Today
        End If
        RD.Close() : RD = Nothing

        Return RES
    End Function

    Public Function CPerfils_CMB() As String
        Dim strSQL As String
        strSQL = "SELECT CODI_PERC, DESCRIPCIO_PERC FROM PERFILSCAP" & _
                 " ORDER BY DESCRIPCIO_PERC"
        Return strSQL
    End Function
    Public Function CIdiomes_CMB() As String
        Dim strSQL As String
        strSQL = "SELECT CODI_ID, DESCRIPCIO_ID FROM IDIOMES" & _
                 " ORDER BY DESCRIPCIO_ID"
        Return strSQL
    End Function
    ''' <summary>
    ''' Each *_Null_CMB query adds a row with a NULL key and empty text in front of the real rows.
    ''' TOP 1 over the same table supplies that row, so an empty table yields no blank row either.
    ''' UNION drops duplicate rows, and '' sorts ahead of any non-empty description.
    ''' </summary>
    Public Function CAmbits_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_AM, '' AS DESCRIPCIO_AM FROM AMBITS UNION "
        strSQL += "SELECT CODI_AM, DESCRIPCIO_AM FROM AMBITS ORDER BY DESCRIPCIO_AM"
        Return strSQL
    End Function

    Public Function CPolisses_CMB() As String
        Dim strSQL As String
        ' The shown text is the address followed by the CUPS code in brackets, so address "Carrer
        ' A 1" with code ES01 gives "Carrer A 1 (ES01)". Rows sort by the code, not by this text.
        strSQL = "SELECT C_CUPS_PO, (ADREÇA_PO  & ' (' & C_CUPS_PO & ')') AS DIRECCIO " & _
                 "FROM POLISSES" & _
                 " ORDER BY C_CUPS_PO"
        Return strSQL
    End Function

    Public Function CInstalacions_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_INST, '' AS NOM_INST FROM INSTALACIONS UNION "
        strSQL += "SELECT CODI_INST, NOM_INST FROM INSTALACIONS ORDER BY NOM_INST"
        Return strSQL
    End Function
    Public Function CRelacions_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_REL, '' AS DESCRIPCIO_REL FROM RELACIO_COMPTAEL UNION "
        strSQL += "SELECT CODI_REL, DESCRIPCIO_REL FROM RELACIO_COMPTAEL ORDER BY DESCRIPCIO_REL"
        Return strSQL
    End Function
    Public Function CTipus_Inst_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_TI, '' AS DESCRIPCIO_TI FROM TIPUS_INST UNION "
        strSQL += "SELECT CODI_TI, DESCRIPCIO_TI FROM TIPUS_INST ORDER BY DESCRIPCIO_TI"
        Return strSQL
    End Function
    Public Function CGrups_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_GR, '' AS DESCRIPCIO_GR FROM GRUPS_PO UNION "
        strSQL += "SELECT CODI_GR, DESCRIPCIO_GR FROM GRUPS_PO ORDER BY DESCRIPCIO_GR"
        Return strSQL
    End Function
    Public Function CTipus_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_CU, '' AS DESCRIPCIO_CU FROM CUPS_REALFICT UNION "
        strSQL += "SELECT CODI_CU, DESCRIPCIO_CU FROM CUPS_REALFICT ORDER BY DESCRIPCIO_CU"
        Return strSQL
    End Function
    Public Function CTitulars_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_TIT, '' AS DESCRIPCIO_TIT FROM TITULAR_PO UNION "
        strSQL += "SELECT CODI_TIT, DESCRIPCIO_TIT FROM TITULAR_PO ORDER BY DESCRIPCIO_TIT"
        Return strSQL
    End Function
    Public Function CCriteris_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_FQ, '' AS DESC_FQ FROM FORM_CRITERIS UNION "
        strSQL += "SELECT CODI_FQ, DESC_FQ FROM FORM_CRITERIS ORDER BY DESC_FQ"
        Return strSQL
    End Function
    ''' <summary>
    ''' Returns the same query text as CInstalacions_Null_CMB.
    ''' </summary>
    Public Function CInst_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_INST, '' AS NOM_INST FROM INSTALACIONS UNION "
        strSQL += "SELECT CODI_INST, NOM_INST FROM INSTALACIONS ORDER BY NOM_INST"
        Return strSQL
    End Function
    Public Function CRutes_Null_CMB() As String
        Dim strSQL As String

        strSQL = "SELECT TOP 1 NULL AS CODI_RU, '' AS DESCRIPCIO_RU FROM RUTES UNION "
        strSQL += "SELECT CODI_RU, DESCRIPCIO_RU FROM RUTES ORDER BY DESCRIPCIO_RU"
        Return strSQL
    End Function


    ''' <summary>
    ''' Deletes a whole reading group in one transaction and commits: each COMPTAEL sheet through
    ''' Esborrar_Grup_Lectures_Full, then the COMPTAEL header, then each remaining CUPS sheet the
    ''' same way, then the CUPS header. It assigns a new transaction to TR, so it expects none to be
    ''' open there. Returns True when either header delete removed rows, because the header counts
    ''' replace the helper's results. Any exception rolls everything back and returns False.
    ''' </summary>
    Public Function Esborrar_Grup_Lectures(ByVal ID_GRUP_LECTURES As Integer) As Boolean
        Dim strSQL As String
        Dim CMD As OleDbCommand = Nothing
        Dim RD As OleDbDataReader = Nothing
        Dim ID_GRUP_LECTURES_FULL As Integer
        Dim NRE_GRUP_LECTURES_FULL As Integer
        Dim NRE_GRUP_LECTURES_CAP As Integer
        Dim TRANS_FULL As Boolean
        Dim TRANS_CAP As Boolean

        Try
            ' Iniciem la transacció
            TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)
            '
            ' Esborrem els fulls associats al grup de lectures - LECTURACOMPTAEL_FULLS
            '
            strSQL = "SELECT * FROM LECTURACOMPTAEL_FULLS WHERE ID_LEC_LEF = " & ID_GRUP_LECTURES
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            RD = CMD.ExecuteReader
            While RD.Read
                ID_GRUP_LECTURES_FULL = CInt(RD("ID_LEF_LEF"))
                ' Each call clears lines and sheet rows in both table families for that sheet ID,
                ' so the later CUPS loop finds only CUPS sheets whose IDs had no COMPTAEL sheet.
                TRANS_FULL = Esborrar_Grup_Lectures_Full(ID_GRUP_LECTURES, ID_GRUP_LECTURES_FULL)
            End While
            ' Tanquem els objectes de la consulta
            RD.Close() : RD = Nothing
            CMD.Dispose() : CMD = Nothing
            '
            ' Esborrem la capçalera del grup de lectures - LECTURACOMPTAELCAP
            '
            strSQL = "DELETE * FROM LECTURACOMPTAELCAP WHERE ID_LEC = " & ID_GRUP_LECTURES
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            NRE_GRUP_LECTURES_FULL = CMD.ExecuteNonQuery()
            If NRE_GRUP_LECTURES_FULL > 0 Then
                TRANS_FULL = True
            Else
                TRANS_FULL = False
            End If
            '
            ' Esborrem els fulls associats al grup de lectures - LECTURACUPSCAP_FULLS
            '
            strSQL = "SELECT * FROM LECTURACUPSCAP_FULLS WHERE ID_LCC_LF = " & ID_GRUP_LECTURES
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            RD = CMD.ExecuteReader
            While RD.Read
                ID_GRUP_LECTURES_FULL = CInt(RD("ID_LF_LF"))
                TRANS_CAP = Esborrar_Grup_Lectures_Full(ID_GRUP_LECTURES, ID_GRUP_LECTURES_FULL)
            End While
            ' Tanquem els objectes de la consulta
            RD.Close() : RD = Nothing
            CMD.Dispose() : CMD = Nothing
            '
            ' Esborrem la capçalera CUPS del grup de lectures - LECTURACUPSCAP
            '
            strSQL = "DELETE * FROM LECTURACUPSCAP WHERE ID_LCC = " & ID_GRUP_LECTURES
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            NRE_GRUP_LECTURES_CAP = CMD.ExecuteNonQuery()
            If NRE_GRUP_LECTURES_CAP > 0 Then
                TRANS_CAP = True
            Else
                TRANS_CAP = False
            End If

            ' The commit comes before the result is chosen, so a group whose header rows are
            ' already gone still has its sheets deleted and committed, yet the call returns False.
            If Not TR Is Nothing Then TR.Commit()

            If TRANS_FULL Or TRANS_CAP Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ' Rollback undoes every delete made through TR, including those in the helper, which
            ' rethrows so that its errors reach this point.
            If Not TR Is Nothing Then TR.Rollback()
            Return False

        Finally
            ' TR is cleared on every outcome, so later methods in this module run their commands
            ' without a transaction.
            If Not TR Is Nothing Then
                TR.Dispose()
                TR = Nothing
            End If
            If Not CMD Is Nothing Then
                CMD.Dispose()
                CMD = Nothing
            End If
            If Not RD Is Nothing Then
                RD.Close()
                RD = Nothing
            End If
        End Try
    End Function
    ''' <summary>
    ''' Deletes one sheet's lines and then the sheet itself, for both the COMPTAEL and the CUPS
    ''' tables. It opens no transaction of its own. Returns True if either sheet delete removed
    ''' rows. Exceptions go on to the caller, which rolls its transaction back.
    ''' </summary>
    Public Function Esborrar_Grup_Lectures_Full(ByVal ID_GRUP_LECTURES As Integer, ByVal ID_GRUP_LECTURES_FULL As Integer) As Boolean
        Dim strSQL As String
        Dim CMD As OleDbCommand = Nothing
        Dim NRE_GRUP_LECTURES_LF As Integer
        Dim NRE_GRUP_LECTURES_LL As Integer
        Dim TRANS_CHILD_LF As Boolean
        Dim TRANS_CHILD_LL As Boolean

        Try
            ' Esborrem les línies associades al full - LECTURACOMPTAELLIN
            strSQL = "DELETE * FROM LECTURACOMPTAELLIN WHERE ID_LECTURACOMPTAEL_LEL = " & ID_GRUP_LECTURES & " AND ID_FULL_LEL = " & ID_GRUP_LECTURES_FULL
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            NRE_GRUP_LECTURES_LF = CMD.ExecuteNonQuery()
            If NRE_GRUP_LECTURES_LF > 0 Then
                TRANS_CHILD_LF = True
            Else
                TRANS_CHILD_LF = False
            End If
            CMD.Dispose() : CMD = Nothing

            ' Esborrem el full associat - LECTURACOMPTAEL_FULLS
            strSQL = "DELETE * FROM LECTURACOMPTAEL_FULLS WHERE ID_LEC_LEF = " & ID_GRUP_LECTURES & " AND ID_LEF_LEF = " & ID_GRUP_LECTURES_FULL
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            NRE_GRUP_LECTURES_LF = CMD.ExecuteNonQuery()
            If NRE_GRUP_LECTURES_LF > 0 Then
                TRANS_CHILD_LF = True
            Else
                TRANS_CHILD_LF = False
            End If
            CMD.Dispose() : CMD = Nothing

            ' Esborrem les línies associades al teòric de lectures de CUPS - LECTURACUPSLIN
            strSQL = "DELETE * FROM LECTURACUPSLIN WHERE ID_LECTURACUPS_LL = " & ID_GRUP_LECTURES & " AND ID_FULL_LL = " & ID_GRUP_LECTURES_FULL
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            NRE_GRUP_LECTURES_LL = CMD.ExecuteNonQuery()
            If NRE_GRUP_LECTURES_LL > 0 Then
                TRANS_CHILD_LL = True
            Else
                TRANS_CHILD_LL = False
            End If
            CMD.Dispose() : CMD = Nothing

            ' Esborrem el full associat del teòric de lectures de CUPS - LECTURACUPSCAP_FULLS
            strSQL = "DELETE * FROM LECTURACUPSCAP_FULLS WHERE ID_LCC_LF = " & ID_GRUP_LECTURES & " AND ID_LF_LF = " & ID_GRUP_LECTURES_FULL
            CMD = BD.CreateCommand
            CMD.CommandText = strSQL
            If Not TR Is Nothing Then CMD.Transaction = TR
            NRE_GRUP_LECTURES_LL = CMD.ExecuteNonQuery()
            If NRE_GRUP_LECTURES_LL > 0 Then
                TRANS_CHILD_LL = True
            Else
                TRANS_CHILD_LL = False
            End If
            CMD.Dispose() : CMD = Nothing
            If TRANS_CHILD_LL Or TRANS_CHILD_LF Then
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            Throw

        Finally
            ' Disposes a command that an exception left open partway through one of the four
            ' steps.
            If Not CMD Is Nothing Then
                CMD.Dispose()
                CMD = Nothing
            End If
        End Try
    End Function
End Module
