' Records the progress of a spreadsheet import and answers the lookups the import needs. A file is
' registered by name with a header row in LECTURACOMPTAELCAP and one in LECTURACUPSCAP under a
' shared id, and each sheet gets a row under its header. Every Registre_ function finds its row by
' name, stamps its end time on a call with ENTRADA False or creates it with a start time, and
' returns its id. For a new file Registre_LECTURACOMPTAELCAP must run before
' Registre_LECTURACUPSCAP so the two ids match. Sheet and reading queries join the shared
' transaction TR when one is open, while the two header functions never set it. The rest returns
' required-column lists and copies cost amounts from a worksheet into module-level fields.
Imports System.Reflection
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices.Marshal
Imports OleDb
Imports System.Globalization.CultureInfo
Imports MelviTor.M_Connexio
Imports MelviTor.M_Comuns
Imports MelviTor.M_Idiomes
Imports MelviTor.M_Permisos
Imports MelviTor.M_Control
Imports MelviTor.M_Forms



Partial Public Module M_Importar

    ''' <summary>
    ''' Finds the file's header row by name, doubling quotes first so a name such as Lectures
    ''' d'abril.xlsx stays one SQL literal. An existing row keeps its id: with ENTRADA False its
    ''' FI_LEC is set to the current time, and with True it is left as is. A missing row is inserted
    ''' with INICI_LEC set to now and no end time, whatever ENTRADA says, so a first call with False
    ''' only creates the row and a later False call stamps its end.
    ''' </summary>
    Public Function Registre_LECTURACOMPTAELCAP(ByVal ARXIU As String, ByVal ENTRADA As Boolean) As Integer

        Dim comm_select As OleDbCommand = Nothing
        Dim comm_insert As OleDbCommand = Nothing
        Dim comm_update As OleDbCommand = Nothing
        Dim NO_EXISTEIX As Boolean = False
        Dim rec As OleDbDataReader = Nothing
        Dim ID_LEC As Integer
        Dim ARXIU2 As String
        Dim SQL As String

        ARXIU2 = Replace(ARXIU, "'", "''")

        SQL = "SELECT * FROM LECTURACOMPTAELCAP WHERE NOM_ARXIU_LEC = '" & ARXIU2 & "'"

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        rec = comm_select.ExecuteReader

        If rec.Read Then
            ID_LEC = rec.Item("ID_LEC")
            If ENTRADA = False Then
                SQL = "UPDATE LECTURACOMPTAELCAP SET FI_LEC = " & DataHoraSQL(Now) & " WHERE ID_LEC = " &
                    ID_LEC
                comm_update = BD.CreateCommand
                comm_update.CommandText = SQL
                comm_update.ExecuteNonQuery()
                comm_update.Dispose()
                comm_update = Nothing
            End If
        Else
            NO_EXISTEIX = True
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        ' The insert waits until the reader and the select command are closed and disposed.
        If NO_EXISTEIX Then
            ' A file's two headers share one id (the reading screens and Esborrar_Grup_Lectures
            ' take a file by it): this one is numbered past both tables, and
            ' Registre_LECTURACUPSCAP, called next, then takes the same number.
            ID_LEC = Math.Max(CInt(Nou_Codi_Num_Ultim("LECTURACOMPTAELCAP", "ID_LEC")), CInt(Nou_Codi_Num_Ultim("LECTURACUPSCAP", "ID_LCC")))
            comm_insert = BD.CreateCommand
            comm_insert.CommandText = "INSERT INTO LECTURACOMPTAELCAP (ID_LEC, NOM_ARXIU_LEC, INICI_LEC)" +
                " VALUES(?,?,?)"
            comm_insert.Parameters.Add("ID_LEC", OleDbType.Integer)
            comm_insert.Parameters("ID_LEC").Value = ID_LEC
            comm_insert.Parameters.Add("NOM_ARXIU_LEC", OleDbType.VarChar)
            comm_insert.Parameters("NOM_ARXIU_LEC").Value = ARXIU
            comm_insert.Parameters.Add("INICI_LEC", OleDbType.Date)
            comm_insert.Parameters("INICI_LEC").Value = Now
            comm_insert.ExecuteNonQuery()
            comm_insert.Dispose()
            comm_insert = Nothing
        End If

        Return ID_LEC

    End Function
    ''' <summary>
    ''' Same find, stamp-or-create logic for the CUPS header, keyed on NOM_ARXIU_LCC and stamping
    ''' FI_LCC.
    ''' </summary>
    Public Function Registre_LECTURACUPSCAP(ByVal ARXIU As String, ByVal ENTRADA As Boolean) As Integer

        Dim comm_select As OleDbCommand = Nothing
        Dim comm_insert As OleDbCommand = Nothing
        Dim comm_update As OleDbCommand = Nothing
        Dim NO_EXISTEIX As Boolean = False
        Dim rec As OleDbDataReader = Nothing
        Dim ID_LCC As Integer
        Dim ARXIU2 As String
        Dim SQL As String

        ARXIU2 = Replace(ARXIU, "'", "''")

        SQL = "SELECT * FROM LECTURACUPSCAP WHERE NOM_ARXIU_LCC = '" & ARXIU2 & "'"

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        rec = comm_select.ExecuteReader

        If rec.Read Then
            ID_LCC = rec.Item("ID_LCC")
            If ENTRADA = False Then
                SQL = "UPDATE LECTURACUPSCAP SET FI_LCC = " & DataHoraSQL(Now) & " WHERE ID_LCC = " &
                    ID_LCC
                comm_update = BD.CreateCommand
                comm_update.CommandText = SQL
                comm_update.ExecuteNonQuery()
                comm_update.Dispose()
                comm_update = Nothing
            End If
        Else
            NO_EXISTEIX = True
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        If NO_EXISTEIX Then
            ' Taking one off the COMPTAEL next number reuses the id that header has just received.
            ' If Nou_Codi_Num_Ultim returns one past the highest id, with LEC ids up to 7 and LCC
            ' ids up to 5 the COMPTAEL header gets Max(8, 6) = 8; here LEC's next number is 9, so
            ' Max(6, 9 - 1) = 8 and both headers share 8. Called first instead, this header would
            ' take 7 and the COMPTAEL header would then get 8.
            ID_LCC = Math.Max(CInt(Nou_Codi_Num_Ultim("LECTURACUPSCAP", "ID_LCC")), CInt(Nou_Codi_Num_Ultim("LECTURACOMPTAELCAP", "ID_LEC")) - 1)
            comm_insert = BD.CreateCommand
            comm_insert.CommandText = "INSERT INTO LECTURACUPSCAP (ID_LCC, NOM_ARXIU_LCC, INICI_LCC)" +
                " VALUES(?,?,?)"
            comm_insert.Parameters.Add("ID_LCC", OleDbType.Integer)
            comm_insert.Parameters("ID_LCC").Value = ID_LCC
            comm_insert.Parameters.Add("NOM_ARXIU_LCC", OleDbType.VarChar)
            comm_insert.Parameters("NOM_ARXIU_LCC").Value = ARXIU
            comm_insert.Parameters.Add("INICI_LCC", OleDbType.Date)
            comm_insert.Parameters("INICI_LCC").Value = Now
            comm_insert.ExecuteNonQuery()
            comm_insert.Dispose()
            comm_insert = Nothing
        End If

        Return ID_LCC

    End Function
    ''' <summary>
    ''' Reports whether the file with id ARXIU already has a row for the sheet named FULL. Quotes in
    ''' the sheet name are doubled before it goes into the SQL, and the numeric id is inlined as is.
    ''' Only the first match is read, so duplicate rows still give True.
    ''' </summary>
    Public Function FullExists_LECTURACOMPTAEL(ByVal ARXIU As Integer,
            ByVal FULL As String) As Boolean

        Dim FULL2 As String
        Dim SQL As String
        Dim comm_select As OleDbCommand
        Dim rec As OleDbDataReader
        Dim EXISTEIX As Boolean

        FULL2 = Replace(FULL, "'", "''")

        SQL = "SELECT * FROM LECTURACOMPTAEL_FULLS WHERE ID_LEC_LEF = " & ARXIU &
              " AND FULL_LEF = '" & FULL2 & "'"

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        ' OleDb refuses to run a command on a connection with a pending transaction unless the
        ' command is given that transaction, so every sheet and reading query here joins TR when
        ' it is set.
        If (TR IsNot Nothing) Then comm_select.Transaction = TR
        rec = comm_select.ExecuteReader

        If rec.Read Then
            EXISTEIX = True
        Else
            EXISTEIX = False
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        Return EXISTEIX

    End Function
    ''' <summary>
    ''' Sheet-level counterpart of the header functions. The row is keyed by the file id NUM_ARXIU
    ''' and the sheet name, and ID_LEF_LEF is numbered from the whole LECTURACOMPTAEL_FULLS table
    ''' rather than restarted for each file.
    ''' </summary>
    Public Function Registre_LECTURACOMPTAEL_FULLS(ByVal NUM_ARXIU As Long,
                                        ByVal FULL As String,
                                        ByVal ENTRADA As Boolean) As Integer

        Dim comm_select As OleDbCommand = Nothing
        Dim comm_insert As OleDbCommand = Nothing
        Dim comm_update As OleDbCommand = Nothing
        Dim NO_EXISTEIX As Boolean = False
        Dim rec As OleDbDataReader = Nothing
        Dim ID_LEF As Integer
        Dim FULL2 As String
        Dim SQL As String

        FULL2 = Replace(FULL, "'", "''")

        SQL = "SELECT * FROM LECTURACOMPTAEL_FULLS WHERE ID_LEC_LEF = " & NUM_ARXIU &
              " AND FULL_LEF = '" & FULL2 & "'"

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        If (TR IsNot Nothing) Then comm_select.Transaction = TR
        rec = comm_select.ExecuteReader

        If rec.Read Then
            ID_LEF = rec.Item("ID_LEF_LEF")
            If ENTRADA = False Then
                ' The UPDATE names both the file id and the sheet id, so only this sheet's row
                ' gets the end time.
                SQL = "UPDATE LECTURACOMPTAEL_FULLS SET FI_LEF = " & DataHoraSQL(Now) &
                    " WHERE ID_LEC_LEF = " & NUM_ARXIU & " AND ID_LEF_LEF = " & ID_LEF
                comm_update = BD.CreateCommand
                comm_update.CommandText = SQL
                If (TR IsNot Nothing) Then comm_update.Transaction = TR
                comm_update.ExecuteNonQuery()
                comm_update.Dispose()
                comm_update = Nothing
            End If
        Else
            NO_EXISTEIX = True
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        If NO_EXISTEIX Then
            ID_LEF = Nou_Codi_Num_Ultim("LECTURACOMPTAEL_FULLS", "ID_LEF_LEF")
            comm_insert = BD.CreateCommand
            comm_insert.CommandText = "INSERT INTO LECTURACOMPTAEL_FULLS (ID_LEC_LEF, ID_LEF_LEF, FULL_LEF, INICI_LEF)" +
                " VALUES(?,?,?,?)"
            comm_insert.Parameters.Add("ID_LEC_LEF", OleDbType.Integer)
            comm_insert.Parameters("ID_LEC_LEF").Value = NUM_ARXIU
            comm_insert.Parameters.Add("ID_LEF_LEF", OleDbType.Integer)
            comm_insert.Parameters("ID_LEF_LEF").Value = ID_LEF
            comm_insert.Parameters.Add("FULL_LEF", OleDbType.VarChar)
            comm_insert.Parameters("FULL_LEF").Value = FULL
            comm_insert.Parameters.Add("INICI_LEF", OleDbType.Date)
            comm_insert.Parameters("INICI_LEF").Value = Now
            ' Joining TR also means that a rollback of TR removes the new sheet row.
            If (TR IsNot Nothing) Then comm_insert.Transaction = TR
            comm_insert.ExecuteNonQuery()
            comm_insert.Dispose()
            comm_insert = Nothing
        End If

        Return ID_LEF

    End Function
    ''' <summary>
    ''' Same logic for sheets under a CUPS header, keyed on ID_LCC_LF and FULL_LF, with ID_LF_LF
    ''' numbered from all of LECTURACUPSCAP_FULLS.
    ''' </summary>
    Public Function Registre_LECTURACUPSCAP_FULLS(ByVal NUM_ARXIU As Long,
                                        ByVal FULL As String,
                                        ByVal ENTRADA As Boolean) As Integer

        Dim comm_select As OleDbCommand = Nothing
        Dim comm_insert As OleDbCommand = Nothing
        Dim comm_update As OleDbCommand = Nothing
        Dim NO_EXISTEIX As Boolean = False
        Dim rec As OleDbDataReader = Nothing
        Dim ID_LF As Integer
        Dim FULL2 As String
        Dim SQL As String

        FULL2 = Replace(FULL, "'", "''")

        SQL = "SELECT * FROM LECTURACUPSCAP_FULLS WHERE ID_LCC_LF = " & NUM_ARXIU &
              " AND FULL_LF = '" & FULL2 & "'"

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        If (TR IsNot Nothing) Then comm_select.Transaction = TR
        rec = comm_select.ExecuteReader

        If rec.Read Then
            ID_LF = rec.Item("ID_LF_LF")
            If ENTRADA = False Then
                SQL = "UPDATE LECTURACUPSCAP_FULLS SET FI_LF = " & DataHoraSQL(Now) &
                    " WHERE ID_LCC_LF = " & NUM_ARXIU & " AND ID_LF_LF = " & ID_LF
                comm_update = BD.CreateCommand
                comm_update.CommandText = SQL
                If (TR IsNot Nothing) Then comm_update.Transaction = TR
                comm_update.ExecuteNonQuery()
                comm_update.Dispose()
                comm_update = Nothing
            End If
        Else
            NO_EXISTEIX = True
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        If NO_EXISTEIX Then
            ID_LF = Nou_Codi_Num_Ultim("LECTURACUPSCAP_FULLS", "ID_LF_LF")
            comm_insert = BD.CreateCommand
            comm_insert.CommandText = "INSERT INTO LECTURACUPSCAP_FULLS (ID_LCC_LF, ID_LF_LF, FULL_LF, INICI_LF)" +
                " VALUES(?,?,?,?)"
            comm_insert.Parameters.Add("ID_LCC_LF", OleDbType.Integer)
            comm_insert.Parameters("ID_LCC_LF").Value = NUM_ARXIU
            comm_insert.Parameters.Add("ID_LF_LF", OleDbType.Integer)
            comm_insert.Parameters("ID_LF_LF").Value = ID_LF
            comm_insert.Parameters.Add("FULL_LF", OleDbType.VarChar)
            comm_insert.Parameters("FULL_LF").Value = FULL
            comm_insert.Parameters.Add("INICI_LF", OleDbType.Date)
            comm_insert.Parameters("INICI_LF").Value = Now
            If (TR IsNot Nothing) Then comm_insert.Transaction = TR
            comm_insert.ExecuteNonQuery()
            comm_insert.Dispose()
            comm_insert = Nothing
        End If

        Return ID_LF

    End Function
    ''' <summary>
    ''' Lists the columns a readings sheet must have: ID_COMPTADOR, DATA_LECTURA, six ACTIVA and six
    ''' REACTIVA periods, and OBSR. Each name is enclosed in brackets, so a lookup of "[ACTIVA_P1]"
    ''' matches that entry and no longer name that begins the same way.
    ''' </summary>
    Friend Function CadenaCampsObligatoris_LECTURES() As String

        Dim CAD As String

        CAD = "[ID_COMPTADOR][DATA_LECTURA][ACTIVA_P1][ACTIVA_P2][ACTIVA_P3][ACTIVA_P4][ACTIVA_P5][ACTIVA_P6]"
        CAD = CAD & "[REACTIVA_P1][REACTIVA_P2][REACTIVA_P3][REACTIVA_P4][REACTIVA_P5][REACTIVA_P6][OBSR]"

        Return CAD

    End Function
    ''' <summary>
    ''' True when the meter already has a reading dated strictly after DATA_LECTURA. For example, a
    ''' stored reading on day 10 gives True for a call with day 5 and False for day 10 or day 12.
    ''' </summary>
    Friend Function HiHaPosterior_LECTURACOMPTAEL(
                        ByVal COMPTADOR As String,
                        ByVal DATA_LECTURA As Date) As Boolean

        Dim SQL As String
        Dim comm_select As OleDbCommand
        Dim rec As OleDbDataReader
        Dim EXISTEIX As Boolean

        ' The meter code is sent as a parameter and the date as a literal built by DataSQL. A
        ' Nothing code is sent as an empty string, which matches only rows whose code is empty.
        SQL = "SELECT * FROM LECTURACOMPTAELLIN WHERE " &
              "C_COMPTAEL_LEL = ?" &
              " AND DATA_LECTURA_LEL > " & DataSQL(DATA_LECTURA)

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        comm_select.Parameters.Add("C_COMPTAEL_LEL", OleDbType.VarChar)
        comm_select.Parameters("C_COMPTAEL_LEL").Value = If(COMPTADOR, "")
        If (TR IsNot Nothing) Then comm_select.Transaction = TR
        rec = comm_select.ExecuteReader

        If rec.Read Then
            EXISTEIX = True
        Else
            EXISTEIX = False
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        Return EXISTEIX

    End Function
    ''' <summary>
    ''' Same strictly-later check against the CUPS reading lines, keyed on C_CUPS_LL.
    ''' </summary>
    Friend Function HiHaPosterior_LECTURACUPS(
                        ByVal COMPTADOR As String,
                        ByVal DATA_LECTURA As Date) As Boolean

        Dim SQL As String
        Dim comm_select As OleDbCommand
        Dim rec As OleDbDataReader
        Dim EXISTEIX As Boolean

        SQL = "SELECT * FROM LECTURACUPSLIN WHERE " &
              "C_CUPS_LL = ?" &
              " AND DATA_LECTURA_LL > " & DataSQL(DATA_LECTURA)

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        comm_select.Parameters.Add("C_CUPS_LL", OleDbType.VarChar)
        comm_select.Parameters("C_CUPS_LL").Value = If(COMPTADOR, "")
        If (TR IsNot Nothing) Then comm_select.Transaction = TR
        rec = comm_select.ExecuteReader

        If rec.Read Then
            EXISTEIX = True
        Else
            EXISTEIX = False
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        Return EXISTEIX

    End Function
    ''' <summary>
    ''' Checks for a reading on exactly DATA_LECTURA and chooses the table from the code. A code
    ''' starting with ES is looked up among CUPS readings, and any other code, including an empty or
    ''' Nothing one, is looked up among meter readings.
    ''' </summary>
    Public Function ExisteixLectura(ByVal COMPTADOR As String,
                                    ByVal DATA_LECTURA As Date) As Boolean

        Dim SQL As String
        Dim comm_select As OleDbCommand
        Dim rec As OleDbDataReader
        Dim EXISTEIX As Boolean

        If COMPTADOR Like "ES*" Then
            SQL = "SELECT * FROM LECTURACUPSLIN WHERE " &
                  "C_CUPS_LL = ?" &
                  " AND DATA_LECTURA_LL = " & DataSQL(DATA_LECTURA)
        Else
            SQL = "SELECT * FROM LECTURACOMPTAELLIN WHERE " &
                  "C_COMPTAEL_LEL = ?" &
                  " AND DATA_LECTURA_LEL = " & DataSQL(DATA_LECTURA)
        End If

        comm_select = BD.CreateCommand
        comm_select.CommandText = SQL
        ' OleDb binds ? placeholders by position, not by name, so this one parameter named
        ' COMPTADOR fills C_CUPS_LL or C_COMPTAEL_LEL alike.
        comm_select.Parameters.Add("COMPTADOR", OleDbType.VarChar)
        comm_select.Parameters("COMPTADOR").Value = If(COMPTADOR, "")
        If (TR IsNot Nothing) Then comm_select.Transaction = TR
        rec = comm_select.ExecuteReader

        If rec.Read Then
            EXISTEIX = True
        Else
            EXISTEIX = False
        End If

        rec.Close()
        rec = Nothing
        comm_select.Dispose()
        comm_select = Nothing

        Return EXISTEIX

    End Function
    ''' <summary>
    ''' Lists the columns an MT sheet must have. These are CUPSREE, TARIFA, six columns each of
    ''' POTENCIA_CONTRATADA, POTENCIA_MAXIMA, CONSUMO_ACTIVA and EXCESO_REACTIVA, the two totals,
    ''' ISE, IVA, the IFACTURA and FFACT fields, and twenty TCONFACn/ICONFACn pairs. The brackets
    ''' keep a lookup of "[ICONFAC1]" from matching inside "[ICONFAC10]".
    ''' </summary>
    Friend Function CadenaCampsObligatoris_MT() As String

        Dim CAD As String

        CAD = "[CUPSREE][TARIFA][POTENCIA_CONTRATADA1][POTENCIA_CONTRATADA2][POTENCIA_CONTRATADA3][POTENCIA_CONTRATADA4][POTENCIA_CONTRATADA5]"
        CAD = CAD & "[POTENCIA_CONTRATADA6]"
        CAD = CAD & "[POTENCIA_MAXIMA1][POTENCIA_MAXIMA2][POTENCIA_MAXIMA3][POTENCIA_MAXIMA4][POTENCIA_MAXIMA5][POTENCIA_MAXIMA6]"
        CAD = CAD & "[CONSUMO_ACTIVA1][CONSUMO_ACTIVA2][CONSUMO_ACTIVA3][CONSUMO_ACTIVA4][CONSUMO_ACTIVA5][CONSUMO_ACTIVA6]"
        CAD = CAD & "[CONSUMO_ACTIVA_TOT][CONSUMO_REACTIVA_TOT][ISE][IVA][IFACTURA][FFACTURA][FFACTDES][FFACTHAS]"
        CAD = CAD & "[EXCESO_REACTIVA1][EXCESO_REACTIVA2][EXCESO_REACTIVA3][EXCESO_REACTIVA4][EXCESO_REACTIVA5][EXCESO_REACTIVA6]"

        CAD = CAD & "[TCONFAC1][ICONFAC1][TCONFAC2][ICONFAC2][TCONFAC3][ICONFAC3][TCONFAC4][ICONFAC4][TCONFAC5][ICONFAC5]"
        CAD = CAD & "[TCONFAC6][ICONFAC6][TCONFAC7][ICONFAC7][TCONFAC8][ICONFAC8][TCONFAC9][ICONFAC9][TCONFAC10][ICONFAC10]"
        CAD = CAD & "[TCONFAC11][ICONFAC11][TCONFAC12][ICONFAC12][TCONFAC13][ICONFAC13][TCONFAC14][ICONFAC14][TCONFAC15][ICONFAC15]"
        CAD = CAD & "[TCONFAC16][ICONFAC16][TCONFAC17][ICONFAC17][TCONFAC18][ICONFAC18][TCONFAC19][ICONFAC19][TCONFAC20][ICONFAC20]"

        Return CAD

    End Function

    ''' <summary>
    ''' Stores the amount of one cost concept chosen by VALOR_TCONFAC, reading it from the cell
    ''' right of Fila_Actual, Columna_Actual, the same order as the TCONFACn, ICONFACn pairs in the
    ''' MT column list. For example, code 518 with row 2, column 40 puts the value of row 2, column
    ''' 41 into COSTE_POTENCIA. Codes other than the five listed are ignored, and a code met twice
    ''' keeps the later amount.
    ''' </summary>
    Friend Sub Assignar_Valor_ICONFAC(ByVal VALOR_TCONFAC As Integer,
                                    ByVal xlSH As Excel.Worksheet,
                                    ByVal Fila_Actual As Integer,
                                    ByVal Columna_Actual As Integer)

        Select Case VALOR_TCONFAC

            Case 500 'ENERGIA ACTIVA

                COSTE_ENERGIA_ACTIVA = xlSH.Cells(Fila_Actual, Columna_Actual + 1).Value

            Case 518 'POTENCIA

                COSTE_POTENCIA = xlSH.Cells(Fila_Actual, Columna_Actual + 1).Value

            Case 550 'EXCESO DE POTENCIA

                COSTE_EXCESO_POTENCIA = xlSH.Cells(Fila_Actual, Columna_Actual + 1).Value

            Case 616 'ENGERGIA  REACTIVA

                COSTE_ENERGIA_REACTIVA = xlSH.Cells(Fila_Actual, Columna_Actual + 1).Value

            Case 671 'ALQUILER DE EQUIPOS

                COSTE_ALQUILER_EQUIPOS = xlSH.Cells(Fila_Actual, Columna_Actual + 1).Value

        End Select

    End Sub

End Module
