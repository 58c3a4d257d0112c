' Deletes routes and builds, for one route, an Excel worksheet listing its POLISSES rows and
' COMPTADORSELEC meters with their two latest readings. Generar_Excel_Brigades runs a fixed
' sequence over the shared table BRIGADES_TEMP. It empties the table, appends rows for policies
' and then for meters, numbers every row in ORDRE and exports them in that order. Source data is
' read through BD and staging rows are written through DL. Each policy or meter contributes one
' 'N' row with its per-period LECT_* flags and up to two 'L' rows with dated readings, and the
' export depends on that content, so the steps only work in that order.
Imports MelviTor
Imports MelviTor.M_Connexio

Module M_Rutes

    ''' <summary>
    ''' Deletes every RUTES row whose CODI_RU equals CODI1. Any exception is swallowed and reported
    ''' as False, so callers cannot tell why a deletion failed.
    ''' </summary>
    Friend Function Esborrar_Ruta(ByVal CODI1 As String) As Boolean
        Try
            'S'ha d'esborrar la ruta
            '1) munta la SQL 
            Dim CMD As OleDb.OleDbCommand
            CMD = BD.CreateCommand

            Dim SQL As String
            SQL = "DELETE * FROM RUTES WHERE CODI_RU = ?"
            CMD.CommandText = SQL
            ' OleDb parameters are positional: the "?" name is ignored and this value binds to the
            ' only placeholder. Nothing is sent as an empty string, so the parameter never carries
            ' a null.
            CMD.Parameters.AddWithValue("?", If(CODI1, ""))
            CMD.ExecuteNonQuery()
            ' True only means no exception was raised; a code that matches no route still returns
            ' True.
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Entry point for the workbook of route RUTA; RUTA_DESC is only copied into each staging row
    ''' and into the sheet title. The first exception from any step stops the remaining steps and is
    ''' shown in a message box, leaving BRIGADES_TEMP as that step left it. The next call clears the
    ''' table first, so partial rows never carry over.
    ''' </summary>
    Friend Sub Generar_Excel_Brigades(ByVal RUTA As String, ByVal RUTA_DESC As String)
        Try
            ' Clearing must come first: both fill steps only append, so without it rows from the
            ' previous route would be numbered and exported too.
            Buidar_Brigades_Temp()
            Omplir_Brigades_Temp_Polisses(RUTA, RUTA_DESC)
            ' Meters are appended after policies, but where they appear in the output is decided
            ' later by the ORDRE numbering, not by this order.
            Omplir_Brigades_Temp_Comptadors(RUTA, RUTA_DESC)
            ' The export reads rows sorted by ORDRE, so every staged row has to be numbered before
            ' it runs.
            Omplir_Ordre_Brigades_Temp()
            Generar_Arxiu_Excel_Brigades(RUTA, RUTA_DESC)
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Generar Excel Brigades", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Empties the staging table through DL, whichever route filled it last.
    ''' </summary>
    Private Sub Buidar_Brigades_Temp()
        Dim CMD As OleDb.OleDbCommand

        CMD = DL.CreateCommand()
        CMD.CommandText = "DELETE * FROM BRIGADES_TEMP"
        CMD.ExecuteNonQuery()

        'desallotjar objetes
        CMD.Dispose()
        CMD = Nothing
    End Sub

    ''' <summary>
    ''' Appends an 'N' row for every POLISSES row of route RUTA, holding the installation data and
    ''' the twelve LECT_* flags. Each 'N' row is followed by one 'L' row for each of the two latest
    ''' LECTURACUPSLIN readings of that C_CUPS_PO. Text is spliced into the INSERT with single
    ''' quotes doubled, so d'Avall becomes 'd''Avall' in the SQL.
    ''' </summary>
    Private Sub Omplir_Brigades_Temp_Polisses(RUTA As String, RUTA_DESC As String)
        Dim SQL As String
        Dim CMD_R1 As OleDb.OleDbCommand
        Dim READ_R1 As OleDb.OleDbDataReader

        ' Derived table with one row per C_CUPS_PI. A C_CUPS_PI linked to several installations is
        ' collapsed by First() to one installation's code, scope, name and type, so the LEFT JOIN
        ' below cannot turn one policy into several rows.
        Dim PXI_FIRST As String = "(SELECT C_CUPS_PI, First(CODI_INST) AS CODI_INST, First(AMBIT_INST) AS AMBIT_INST, First(NOM_INST) AS NOM_INST, First(TIPUS_INST) AS TIPUS_INST FROM INSTALACIONS INNER JOIN POLISSESxINSTALACIONS ON INSTALACIONS.CODI_INST = POLISSESxINSTALACIONS.CODI_INST_PI GROUP BY POLISSESxINSTALACIONS.C_CUPS_PI) AS PXI_FIRST"
        Dim cmd_r2 As OleDb.OleDbCommand
        Dim read_r2 As OleDb.OleDbDataReader

        'selectiona cada ruta
        SQL = "SELECT AMBIT_INST, TIPUS_INST, CODI_INST, NOM_INST, C_CUPS_PO, NOM_PO," & _
             " LECT_P1_A_PO, LECT_P2_A_PO, LECT_P3_A_PO, LECT_P4_A_PO, LECT_P5_A_PO, LECT_P6_A_PO," & _
             " LECT_P1_R_PO, LECT_P2_R_PO, LECT_P3_R_PO, LECT_P4_R_PO, LECT_P5_R_PO, LECT_P6_R_PO" & _
             " FROM POLISSES LEFT JOIN " & PXI_FIRST & _
             " ON POLISSES.C_CUPS_PO = PXI_FIRST.C_CUPS_PI" & _
             " WHERE RUTA_PO = ?"
        ' The LEFT JOIN keeps policies that have no installation link. Their AMBIT_INST,
        ' TIPUS_INST, CODI_INST and NOM_INST come back null and are written as empty text, because
        ' ToString on DBNull yields an empty string.
        CMD_R1 = BD.CreateCommand()
        CMD_R1.CommandText = SQL
        CMD_R1.Parameters.AddWithValue("?", If(RUTA, ""))
        READ_R1 = CMD_R1.ExecuteReader()

        ' Each policy produces its 'N' row first and then its reading rows. An exception here,
        ' such as a null LECT_* flag that CBool cannot convert, ends the fill and leaves the rows
        ' already inserted in BRIGADES_TEMP.
        While READ_R1.Read()
            Dim sqli As String
            Dim cmd_i1 As OleDb.OleDbCommand
            ' CBool values concatenate as True or False and are written unquoted as boolean
            ' literals. TIPUS_ROW 'N' marks the flag row, and DATA_LECTURA is not given for it.
            sqli = "INSERT INTO BRIGADES_TEMP (CODI_RU, DESCRIPCIO_RU, AMBIT_INST, TIPUS_INST, CODI_INST, NOM_INST, ID_COMPTADOR, NOM," & _
                " ACTIVA_P1, ACTIVA_P2, ACTIVA_P3, ACTIVA_P4, ACTIVA_P5, ACTIVA_P6," & _
                " REACTIVA_P1, REACTIVA_P2, REACTIVA_P3, REACTIVA_P4, REACTIVA_P5, REACTIVA_P6, TIPUS_ROW)" & _
                        " VALUES ('" & Replace(RUTA, "'", "''") & "','" & Replace(RUTA_DESC, "'", "''") & "','" & Replace(READ_R1.Item("AMBIT_INST").ToString, "'", "''") & "','" & Replace(READ_R1.Item("TIPUS_INST").ToString, "'", "''") & "','" & _
                              Replace(READ_R1.Item("CODI_INST").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_INST").ToString, "'", "''") & "','" & _
                              Replace(READ_R1.Item("C_CUPS_PO").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_PO").ToString, "'", "''") & "'," & _
                              CBool(READ_R1.Item("LECT_P1_A_PO")) & "," & CBool(READ_R1.Item("LECT_P2_A_PO")) & "," & CBool(READ_R1.Item("LECT_P3_A_PO")) & "," & _
                              CBool(READ_R1.Item("LECT_P4_A_PO")) & "," & CBool(READ_R1.Item("LECT_P5_A_PO")) & "," & CBool(READ_R1.Item("LECT_P6_A_PO")) & "," & _
                              CBool(READ_R1.Item("LECT_P1_R_PO")) & "," & CBool(READ_R1.Item("LECT_P2_R_PO")) & "," & CBool(READ_R1.Item("LECT_P3_R_PO")) & "," & _
                              CBool(READ_R1.Item("LECT_P4_R_PO")) & "," & CBool(READ_R1.Item("LECT_P5_R_PO")) & "," & CBool(READ_R1.Item("LECT_P6_R_PO")) & _
                              ",'N')"
            ' Inserts go through DL while the source rows are read through BD.
            cmd_i1 = DL.CreateCommand
            cmd_i1.CommandText = sqli
            cmd_i1.ExecuteNonQuery()
            'desallotjar objetes
            cmd_i1.Dispose()
            cmd_i1 = Nothing

            'agafa les dues darrers lectures de cada comptador--------------------------------------------------------
            Dim sqlr2 As String

            'selectiona les 2 darreres lectures de cada comptador
            sqlr2 = "SELECT TOP 2 C_CUPS_LL, DATA_LECTURA_LL, LECT_ACTIVA_P1_LL, LECT_ACTIVA_P2_LL, LECT_ACTIVA_P3_LL, LECT_ACTIVA_P4_LL, LECT_ACTIVA_P5_LL, LECT_ACTIVA_P6_LL," & _
                            " LECT_REACTIVA_P1_LL, LECT_REACTIVA_P2_LL, LECT_REACTIVA_P3_LL, LECT_REACTIVA_P4_LL, LECT_REACTIVA_P5_LL, LECT_REACTIVA_P6_LL," & _
                            " OBSR_LL FROM LECTURACUPSLIN" & _
                            " WHERE C_CUPS_LL = ?" & _
                            " ORDER BY DATA_LECTURA_LL DESC"
            ' A new command and reader are opened on BD for every policy while READ_R1 is still
            ' open on the same connection; both are closed at the end of each iteration.
            cmd_r2 = BD.CreateCommand
            cmd_r2.CommandText = sqlr2
            cmd_r2.Parameters.AddWithValue("?", READ_R1.Item("C_CUPS_PO").ToString)
            read_r2 = cmd_r2.ExecuteReader()
            ' Zero, one or two rows arrive, newest first; a policy with no readings gets only its
            ' 'N' row.
            While read_r2.Read()
                Dim sqli2 As String
                Dim cmd_i2 As OleDb.OleDbCommand
                ' Str writes numbers with a period decimal separator whatever the regional
                ' settings, plus a leading space for non-negative values, so 1234.5 becomes "
                ' 1234.5" and the SQL stays valid. A null reading makes CDbl throw and aborts the
                ' whole fill. The date goes through M_Comuns.DataSQL and is concatenated without
                ' added quotes.
                sqli2 = "INSERT INTO BRIGADES_TEMP (CODI_RU, DESCRIPCIO_RU, AMBIT_INST, TIPUS_INST, CODI_INST, NOM_INST, ID_COMPTADOR, NOM," & _
                    " DATA_LECTURA, ACTIVA_P1, ACTIVA_P2, ACTIVA_P3, ACTIVA_P4, ACTIVA_P5, ACTIVA_P6," & _
                    " REACTIVA_P1, REACTIVA_P2, REACTIVA_P3, REACTIVA_P4, REACTIVA_P5, REACTIVA_P6, OBSR, TIPUS_ROW)" & _
                            " VALUES ('" & Replace(RUTA, "'", "''") & "','" & Replace(RUTA_DESC, "'", "''") & "','" & Replace(READ_R1.Item("AMBIT_INST").ToString, "'", "''") & "','" & _
                                  Replace(READ_R1.Item("TIPUS_INST").ToString, "'", "''") & "','" & _
                                  Replace(READ_R1.Item("CODI_INST").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_INST").ToString, "'", "''") & "','" & _
                                  Replace(READ_R1.Item("C_CUPS_PO").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_PO").ToString, "'", "''") & "'," & _
                                  M_Comuns.DataSQL(read_r2.Item("DATA_LECTURA_LL")) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P1_LL"))) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P2_LL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_ACTIVA_P3_LL"))) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P4_LL"))) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P5_LL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_ACTIVA_P6_LL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P1_LL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P2_LL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_REACTIVA_P3_LL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P4_LL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_REACTIVA_P5_LL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P6_LL"))) & ",'" & _
                                    Replace(read_r2.Item("OBSR_LL").ToString, "'", "''") & "','L')"
                cmd_i2 = DL.CreateCommand
                cmd_i2.CommandText = sqli2
                cmd_i2.ExecuteNonQuery()
                'desallotjar objetes
                cmd_i2.Dispose()
                cmd_i2 = Nothing

            End While
            ' The inner reader is closed before the next outer Read, so each policy's reading
            ' query starts fresh.
            read_r2.Close()
            read_r2 = Nothing
            cmd_r2.Dispose()
            cmd_r2 = Nothing

        End While

        READ_R1.Close()
        READ_R1 = Nothing
        CMD_R1.Dispose()
        CMD_R1 = Nothing
    End Sub

    ''' <summary>
    ''' Same pattern as the policy fill, but for the COMPTADORSELEC meters of route RUTA, with
    ''' readings from LECTURACOMPTAELLIN matched on C_COMPTAEL_COMP. Unlike the policy query, both
    ''' joins are INNER. A meter whose installation is missing, or whose RUTA_COMP has no RUTES row,
    ''' is skipped.
    ''' </summary>
    Private Sub Omplir_Brigades_Temp_Comptadors(RUTA As String, RUTA_DESC As String)
        Dim SQL As String
        Dim CMD_R1 As OleDb.OleDbCommand
        Dim READ_R1 As OleDb.OleDbDataReader

        Dim sqlr2 As String
        Dim cmd_r2 As OleDb.OleDbCommand
        Dim read_r2 As OleDb.OleDbDataReader

        'selectiona cada ruta
        SQL = "SELECT DISTINCT AMBIT_INST, TIPUS_INST, CODI_INST, NOM_INST, C_COMPTAEL_COMP, NOM_COMP," & _
              " LECT_P1_A_COMP, LECT_P2_A_COMP, LECT_P3_A_COMP, LECT_P4_A_COMP, LECT_P5_A_COMP, LECT_P6_A_COMP," & _
              " LECT_P1_R_COMP, LECT_P2_R_COMP, LECT_P3_R_COMP, LECT_P4_R_COMP, LECT_P5_R_COMP, LECT_P6_R_COMP" & _
              " FROM INSTALACIONS INNER JOIN" & _
              " (RUTES INNER JOIN COMPTADORSELEC" & _
              " ON RUTES.CODI_RU = COMPTADORSELEC.RUTA_COMP) ON INSTALACIONS.CODI_INST = COMPTADORSELEC.CODI_INST_COMP" & _
              " WHERE RUTA_COMP = ?"
        ' DISTINCT drops rows identical in every selected column, so a meter is staged once for
        ' each distinct combination of installation and flag values.
        CMD_R1 = BD.CreateCommand
        CMD_R1.CommandText = SQL
        CMD_R1.Parameters.AddWithValue("?", If(RUTA, ""))
        READ_R1 = CMD_R1.ExecuteReader()

        While READ_R1.Read()
            Dim sqli As String
            Dim cmd_i1 As OleDb.OleDbCommand
            sqli = "INSERT INTO BRIGADES_TEMP (CODI_RU, DESCRIPCIO_RU, AMBIT_INST, TIPUS_INST, CODI_INST, NOM_INST, ID_COMPTADOR, NOM," & _
                " ACTIVA_P1, ACTIVA_P2, ACTIVA_P3, ACTIVA_P4, ACTIVA_P5, ACTIVA_P6," & _
                " REACTIVA_P1, REACTIVA_P2, REACTIVA_P3, REACTIVA_P4, REACTIVA_P5, REACTIVA_P6, TIPUS_ROW)" & _
                        " VALUES ('" & Replace(RUTA, "'", "''") & "','" & Replace(RUTA_DESC, "'", "''") & "','" & Replace(READ_R1.Item("AMBIT_INST").ToString, "'", "''") & "','" & Replace(READ_R1.Item("TIPUS_INST").ToString, "'", "''") & "','" & _
                              Replace(READ_R1.Item("CODI_INST").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_INST").ToString, "'", "''") & "','" & _
                              Replace(READ_R1.Item("C_COMPTAEL_COMP").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_COMP").ToString, "'", "''") & "'," & _
                              CBool(READ_R1.Item("LECT_P1_A_COMP")) & "," & CBool(READ_R1.Item("LECT_P2_A_COMP")) & "," & CBool(READ_R1.Item("LECT_P3_A_COMP")) & "," & _
                              CBool(READ_R1.Item("LECT_P4_A_COMP")) & "," & CBool(READ_R1.Item("LECT_P5_A_COMP")) & "," & CBool(READ_R1.Item("LECT_P6_A_COMP")) & "," & _
                              CBool(READ_R1.Item("LECT_P1_R_COMP")) & "," & CBool(READ_R1.Item("LECT_P2_R_COMP")) & "," & CBool(READ_R1.Item("LECT_P3_R_COMP")) & "," & _
                              CBool(READ_R1.Item("LECT_P4_R_COMP")) & "," & CBool(READ_R1.Item("LECT_P5_R_COMP")) & "," & CBool(READ_R1.Item("LECT_P6_R_COMP")) & _
                              ",'N')"
            cmd_i1 = DL.CreateCommand
            cmd_i1.CommandText = sqli
            cmd_i1.ExecuteNonQuery()
            'desallotjar objetes
            cmd_i1.Dispose()
            cmd_i1 = Nothing

            'agafa les dues darrers lectures de cada comptador--------------------------------------------------------

            'selectiona les 2 darreres lectures de cada comptador
            sqlr2 = "SELECT TOP 2 C_COMPTAEL_LEL, DATA_LECTURA_LEL, LECT_ACTIVA_P1_LEL, LECT_ACTIVA_P2_LEL, LECT_ACTIVA_P3_LEL, LECT_ACTIVA_P4_LEL, LECT_ACTIVA_P5_LEL, LECT_ACTIVA_P6_LEL," & _
                            " LECT_REACTIVA_P1_LEL, LECT_REACTIVA_P2_LEL, LECT_REACTIVA_P3_LEL, LECT_REACTIVA_P4_LEL, LECT_REACTIVA_P5_LEL, LECT_REACTIVA_P6_LEL," & _
                            " OBSR_LEL FROM LECTURACOMPTAELLIN" & _
                            " WHERE C_COMPTAEL_LEL = ?" & _
                            " ORDER BY DATA_LECTURA_LEL DESC"
            cmd_r2 = BD.CreateCommand
            cmd_r2.CommandText = sqlr2
            cmd_r2.Parameters.AddWithValue("?", READ_R1.Item("C_COMPTAEL_COMP").ToString)
            read_r2 = cmd_r2.ExecuteReader()
            ' At most two readings per meter, newest first.
            While read_r2.Read()
                Dim sqli2 As String
                Dim cmd_i2 As OleDb.OleDbCommand
                ' Same layout as the policy reading rows, so the export treats both kinds alike.
                ' ID_COMPTADOR and NOM take the meter code and name here instead of C_CUPS_PO and
                ' NOM_PO.
                sqli2 = "INSERT INTO BRIGADES_TEMP (CODI_RU, DESCRIPCIO_RU, AMBIT_INST, TIPUS_INST, CODI_INST, NOM_INST, ID_COMPTADOR, NOM," & _
                    " DATA_LECTURA, ACTIVA_P1, ACTIVA_P2, ACTIVA_P3, ACTIVA_P4, ACTIVA_P5, ACTIVA_P6," & _
                    " REACTIVA_P1, REACTIVA_P2, REACTIVA_P3, REACTIVA_P4, REACTIVA_P5, REACTIVA_P6, OBSR, TIPUS_ROW)" & _
                            " VALUES ('" & Replace(RUTA, "'", "''") & "','" & Replace(RUTA_DESC, "'", "''") & "','" & Replace(READ_R1.Item("AMBIT_INST").ToString, "'", "''") & "','" & _
                                  Replace(READ_R1.Item("TIPUS_INST").ToString, "'", "''") & "','" & _
                                  Replace(READ_R1.Item("CODI_INST").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_INST").ToString, "'", "''") & "','" & _
                                  Replace(READ_R1.Item("C_COMPTAEL_COMP").ToString, "'", "''") & "','" & Replace(READ_R1.Item("NOM_COMP").ToString, "'", "''") & "'," & _
                                  M_Comuns.DataSQL(read_r2.Item("DATA_LECTURA_LEL")) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P1_LEL"))) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P2_LEL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_ACTIVA_P3_LEL"))) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P4_LEL"))) & "," & Str(CDbl(read_r2.Item("LECT_ACTIVA_P5_LEL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_ACTIVA_P6_LEL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P1_LEL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P2_LEL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_REACTIVA_P3_LEL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P4_LEL"))) & "," & _
                                    Str(CDbl(read_r2.Item("LECT_REACTIVA_P5_LEL"))) & "," & Str(CDbl(read_r2.Item("LECT_REACTIVA_P6_LEL"))) & ",'" & _
                                    Replace(read_r2.Item("OBSR_LEL").ToString, "'", "''") & "','L')"
                cmd_i2 = DL.CreateCommand
                cmd_i2.CommandText = sqli2
                cmd_i2.ExecuteNonQuery()
                'desallotjar objetes
                cmd_i2.Dispose()
                cmd_i2 = Nothing

            End While
            read_r2.Close()
            read_r2 = Nothing
            cmd_r2.Dispose()
            cmd_r2 = Nothing

        End While

        READ_R1.Close()
        READ_R1 = Nothing
        CMD_R1.Dispose()
        CMD_R1 = Nothing
    End Sub

    ''' <summary>
    ''' Gives every BRIGADES_TEMP row a consecutive ORDRE, starting at 1 and following the sort
    ''' below. The numbers are written back through a data adapter whose UPDATE comes from a command
    ''' builder.
    ''' </summary>
    Private Sub Omplir_Ordre_Brigades_Temp()
        Dim CMD_UPD_CP As OleDb.OleDbCommandBuilder
        Dim cmd_r1 As OleDb.OleDbCommand = Nothing
        Dim AD_CP As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter()
        Dim ds_cp As DataTable = New DataTable()
        Dim sql As String
        Dim i As Integer

        i = 1

        cmd_r1 = DL.CreateCommand()
        ' Installations are sorted by CODI_INST and their meters by descending ID_COMPTADOR.
        ' Within a meter, TIPUS_ROW 'L' sorts before 'N', and readings go by ascending date. A
        ' meter with two readings numbered from n gets n for the older reading, n+1 for the newer
        ' one and n+2 for its flag row.
        sql = "SELECT ID, ORDRE, CODI_INST, ID_COMPTADOR, TIPUS_ROW, DATA_LECTURA" & _
                 " FROM BRIGADES_TEMP" & _
                 " ORDER BY CODI_INST, ID_COMPTADOR DESC , TIPUS_ROW, DATA_LECTURA"
        cmd_r1.CommandText = sql

        AD_CP.SelectCommand = cmd_r1

        ' The builder derives the UPDATE from this SELECT, which works only if it returns the
        ' table's primary key or a unique column. Removing columns from the select can make
        ' GetUpdateCommand throw.
        CMD_UPD_CP = New OleDb.OleDbCommandBuilder(AD_CP)
        AD_CP.UpdateCommand = CMD_UPD_CP.GetUpdateCommand()

        ' Fill loads every staged row into memory; Update then sends an UPDATE for each row whose
        ' ORDRE changed.
        AD_CP.Fill(ds_cp)
        Dim row As DataRow
        ' Rows arrive in the SELECT order, so ORDRE reproduces that sort; three staged rows get 1,
        ' 2 and 3.
        For Each row In ds_cp.Rows
            row("ORDRE") = i
            i = i + 1
        Next row

        'FER L'UPDATE de la taula BRIGADES_TEMP
        AD_CP.Update(ds_cp)

        If Not ds_cp Is Nothing Then
            ds_cp.Dispose()
            ds_cp = Nothing
        End If
        If Not AD_CP Is Nothing Then
            AD_CP.Dispose()
            AD_CP = Nothing
        End If
        If Not cmd_r1 Is Nothing Then
            cmd_r1.Dispose()
            cmd_r1 = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Writes the staged BRIGADES_TEMP rows, in ORDRE order, to a new workbook in the temp folder,
    ''' then formats it, sets up the page, saves it and leaves Excel visible. It is public and reads
    ''' the table as the last fill left it, so calling it alone exports whatever was staged last.
    ''' </summary>
    Sub Generar_Arxiu_Excel_Brigades(ByVal RUTA As String, ByVal RUTA_DESC As String)
        ' Fem servir la biblioteca Excel.Application 
        ' Guardem els valors a una taula
        Dim DS As DataSet
        Dim AD As OleDb.OleDbDataAdapter
        Dim CMD As OleDb.OleDbCommand

        'excel
        Dim exApp As Microsoft.Office.Interop.Excel.Application = New Microsoft.Office.Interop.Excel.Application
        Dim exBk As Microsoft.Office.Interop.Excel.Workbook = Nothing
        Dim exSheet As Microsoft.Office.Interop.Excel.Worksheet = Nothing
        Dim nomdocautomatic As String = ""

        Dim r As Microsoft.Office.Interop.Excel.Range

        Dim Col As Long
        Dim rw As Integer


        Dim cel_columna As Integer
        Dim cel_fila As Integer
        Try
            cel_columna = 1
            cel_fila = 1

            exBk = exApp.Workbooks.Add()
            exSheet = exBk.Worksheets(1)
            ' The file name is today's date as yyyyMMdd, an underscore and the route code, so the
            ' same route exported twice on one day targets the same name.
            nomdocautomatic = Format(Today(), "yyyyMMdd") & "_" & RUTA & ".xlsx"
            ' Saved before any data is written, so a later failure leaves an empty workbook on
            ' disk.
            ' The program's temp folder on this machine (made when missing).
            exBk.SaveAs(M_Comuns.AssignarDirTemp() & nomdocautomatic)

            CMD = DL.CreateCommand
            Dim sql_s_tp As String
            ' Column order here fixes the sheet's column positions: 1 AMBIT_INST to 6 NOM, 7
            ' DATA_LECTURA, 8 to 13 ACTIVA_P1 to P6, 14 to 19 REACTIVA_P1 to P6, and 20 OBSR. The
            ' width settings for columns 4, 6 and 20 rely on this order.
            sql_s_tp = "SELECT AMBIT_INST, TIPUS_INST, CODI_INST, NOM_INST, ID_COMPTADOR, NOM," & _
                        " DATA_LECTURA, ACTIVA_P1, ACTIVA_P2, ACTIVA_P3, ACTIVA_P4, ACTIVA_P5, ACTIVA_P6," & _
                        " REACTIVA_P1, REACTIVA_P2, REACTIVA_P3, REACTIVA_P4, REACTIVA_P5, REACTIVA_P6, OBSR" & _
                        " FROM BRIGADES_TEMP" & _
                        " ORDER BY ORDRE"
            CMD.CommandText = sql_s_tp
            AD = New OleDb.OleDbDataAdapter
            AD.SelectCommand = CMD
            DS = New DataSet
            AD.Fill(DS)


            ''Definició de columnes
            'Nom de la ruta
            Col = cel_columna
            ' Row 1 holds the route label, code and description in columns 1 to 3, row 2 stays
            ' empty and row 3 gets the column names, so data starts on row 4.
            rw = cel_fila
            exSheet.Cells(rw, Col) = "RUTA:"
            Col = Col + 1
            'Codi de la ruta
            exSheet.Cells(rw, Col) = RUTA
            Col = Col + 1
            'Descripcio de la ruta
            exSheet.Cells(rw, Col) = RUTA_DESC
            r = exSheet.Range(rw & ":" & rw)
            r.Font.Bold = True
            r.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft

            'Capçalera
            rw = rw + 2
            Col = 1
            For Each column As DataColumn In DS.Tables(0).Columns
                exSheet.Cells(rw, Col) = column.ColumnName
                Col += 1
            Next
            r = exSheet.Range(rw & ":" & rw)
            r.Font.Bold = True
            r.HorizontalAlignment = Microsoft.Office.Interop.Excel.XlHAlign.xlHAlignLeft

            '-----RECORREGUT FILES----------
            rw = rw + 1
            For Each row As DataRow In DS.Tables(0).Rows
                Col = 1
                For Each column As DataColumn In DS.Tables(0).Columns
                    ' IsNumeric also accepts booleans, and numeric values from -1 to 0 are never
                    ' written. A True flag (CLng gives -1) leaves an empty cell and a False flag
                    ' (0) leaves an empty hatched cell. CLng rounds first, so a reading of 0.4
                    ' becomes 0 and shows as a hatched cell without its value.
                    If IsNumeric(row.Item(column.ColumnName)) = True Then
                        If CLng(row.Item(column.ColumnName)) <= 0 And CLng(row.Item(column.ColumnName)) >= -1 Then
                            ' Only 0 gets formatting; -1 matches no Case, so its cell stays blank.
                            Select Case CLng(row.Item(column.ColumnName))
                                'Cas de fons amb trama
                                Case Is = 0
                                    r = exSheet.Cells(rw, Col)
                                    r.Interior.Pattern = 18
                                    r.Interior.PatternColorIndex = -4105
                                    r.Interior.ThemeColor = 1
                                    r.Interior.TintAndShade = 0
                                    r.Interior.PatternTintAndShade = 0
                            End Select
                        Else
                            exSheet.Cells(rw, Col) = row.Item(column.ColumnName)
                        End If
                    Else
                        ' Non-numeric values such as dates, texts and nulls are written as they
                        ' come.
                        exSheet.Cells(rw, Col) = row.Item(column.ColumnName)
                    End If
                    Col += 1
                Next
                rw = rw + 1
            Next

            'END ----RECORREGUT FILES

            exSheet.Columns.AutoFit()


            'El text estara situat en la part superior de la cel·la
            exSheet.Cells.VerticalAlignment = -4160
            'Columna camps tipus text (Cel·les amb WrapText) que estan marcades com a llargues
            r = exSheet.Columns(4)
            ' Column 4 is NOM_INST, 6 is NOM and 20 is OBSR. These widths are set after AutoFit,
            ' so they override it for the three wrapped columns.
            r.ColumnWidth = 30
            r.HorizontalAlignment = 1
            r.WrapText = True

            'Columna camps tipus text (Cel·les amb WrapText) que estan marcades com a llargues
            r = exSheet.Columns(6)
            r.ColumnWidth = 30
            r.HorizontalAlignment = 1
            r.WrapText = True

            'Columna camps tipus text (Cel·les amb WrapText) que estan marcades com a llargues
            r = exSheet.Columns(20)
            r.ColumnWidth = 20
            r.HorizontalAlignment = 1
            r.WrapText = True

            ' The borders below apply to every cell of the sheet, not only the used range.
            r = exSheet.Cells
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalDown).LineStyle = -4142
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlDiagonalUp).LineStyle = -4142
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).LineStyle = -4118
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).ColorIndex = -4105
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).TintAndShade = 0
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeLeft).Weight = 2
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).LineStyle = -4118
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).ColorIndex = -4105
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).TintAndShade = 0
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeTop).Weight = 2
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).LineStyle = -4118
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).ColorIndex = -4105
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).TintAndShade = 0
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeBottom).Weight = 2
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).LineStyle = -4118
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).ColorIndex = -4105
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).TintAndShade = 0
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlEdgeRight).Weight = 2
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideVertical).LineStyle = -4118
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideVertical).ColorIndex = -4105
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideVertical).TintAndShade = 0
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideVertical).Weight = 2
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = -4118
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal).ColorIndex = -4105
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal).TintAndShade = 0
            r.Borders(Microsoft.Office.Interop.Excel.XlBordersIndex.xlInsideHorizontal).Weight = 2

            ' Page setup is batched between PrintCommunication False and True, so printer
            ' communication is deferred until the settings are committed.
            exApp.PrintCommunication = False
            'WorkSheet
            exSheet.PageSetup.LeftMargin = exApp.InchesToPoints(0.25)
            exSheet.PageSetup.RightMargin = exApp.InchesToPoints(0.25)
            exSheet.PageSetup.TopMargin = exApp.InchesToPoints(0.75)
            exSheet.PageSetup.BottomMargin = exApp.InchesToPoints(0.75)
            exSheet.PageSetup.HeaderMargin = exApp.InchesToPoints(0.3)
            exSheet.PageSetup.FooterMargin = exApp.InchesToPoints(0.3)
            exSheet.PageSetup.Orientation = Microsoft.Office.Interop.Excel.XlPageOrientation.xlLandscape
            exSheet.PageSetup.PaperSize = Microsoft.Office.Interop.Excel.XlPaperSize.xlPaperA3
            exSheet.PageSetup.FitToPagesWide = 1
            exSheet.PageSetup.FitToPagesTall = False
            ' Rows 1 to 3 (route title, blank row and column header) repeat on each printed page.
            exSheet.PageSetup.PrintTitleRows = "$1:$3"
            ' In Excel footer codes, &P is the page number and &F the workbook file name.
            exSheet.PageSetup.CenterFooter = "Página &P de &F"

            exApp.PrintCommunication = True


            ' Save writes to the file named by the earlier SaveAs, replacing the empty workbook
            ' stored there.
            exBk.Save()
            ' Making Excel visible hands the workbook to the user. The references below are only
            ' released and Quit is never called, so Excel keeps running.
            exApp.Application.Visible = True


            'desallotjar objetes
            exSheet = Nothing
            exBk = Nothing
            exApp = Nothing

        Catch ex As Exception
            ' Errors are shown here instead of being rethrown, so Generar_Excel_Brigades never
            ' sees an export failure.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Error exportant a Excel...")
            'desallotjar objetes
            If Not exSheet Is Nothing Then
                exSheet = Nothing
            End If
            If Not exBk Is Nothing Then
                exBk = Nothing
            End If
            If Not exApp Is Nothing Then
                exApp = Nothing
            End If
        Finally
            ' DS, AD and CMD are still Nothing if the failure came before they were created, and
            ' these checks allow for that.
            If Not DS Is Nothing Then
                DS.Dispose()
                DS = Nothing
            End If
            If Not AD Is Nothing Then
                AD.Dispose()
                AD = Nothing
            End If
            If Not CMD Is Nothing Then
                CMD.Dispose()
                CMD = Nothing
            End If
        End Try
    End Sub

End Module
