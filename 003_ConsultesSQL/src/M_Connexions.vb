' Keeps connection records in the CONNEXIONS table of BD and switches the module-level OLEDB
' connection (CON) or ODBC connection (CON_O) to the one a record describes. Crear_Connexio and
' CopiarConnexio each insert a row under a code from Nou_Codi inside the shared transaction TR and
' return the new row, and Esborrar_Connexio deletes a row. ExecutarConnexio reads a record's type,
' connection string and path. It closes both connections before opening at most one of them, then
' stores the code in Connexio_Actual so that a repeat call for the same code does nothing.
Imports System.Data
Imports OleDb
Imports System.Data.Odbc
Imports MelviTor.M_Comuns
Imports MelviTor.M_Connexio
Imports MelviTor.M_Forms

Module M_Connexions

    Friend Sub Assignar_Connexio(ByVal codi As String)

        ' ExecutarConnexio compares the requested code with this value and skips reopening when
        ' they match.
        Connexio_Actual = codi

    End Sub

    Friend Sub Obrir_OLEDB(ByVal Cadena As String, ByVal Ruta As String)

        ' When CON is already open, the call does nothing, even with a different string, so
        ' callers must close it first. The connection string is Cadena with Ruta appended
        ' directly, for example a string ending in "Data Source=" followed by a file path.
        If CON Is Nothing Then
            CON = New OleDbConnection
            CON.ConnectionString = Cadena & Ruta
            CON.Open()
        End If

    End Sub

    Friend Sub Tancar_OLEDB()

        If CON IsNot Nothing Then
            CON.Close()
            CON.Dispose()
            ' Resetting CON to Nothing lets the next Obrir_OLEDB build a fresh connection.
            CON = Nothing
        End If

    End Sub

    Friend Sub Obrir_ODBC(ByVal Cadena As String, ByVal Ruta As String)

        ' This is the same open-once rule as Obrir_OLEDB, applied to CON_O.
        If CON_O Is Nothing Then
            CON_O = New OdbcConnection
            CON_O.ConnectionString = Cadena & Ruta
            CON_O.Open()
        End If

    End Sub

    Friend Sub Tancar_ODBC()

        If CON_O IsNot Nothing Then
            CON_O.Close()
            CON_O.Dispose()
            CON_O = Nothing
        End If

    End Sub

    Friend Function Crear_Connexio()

        Dim DA As New OleDbDataAdapter
        Dim DT As New DataTable
        Dim CM As New OleDbCommand
        Dim CB As OleDbCommandBuilder
        Dim DR As DataRow
        Dim CODI As String

        Try
            Rutina = "GalriVio: Crear_Connexio"
            ' TR is shared module state, so the Finally block disposes it and sets it to Nothing,
            ' and later rollback checks then see no stale transaction.
            TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)

            CODI = Nou_Codi("CONNEXIONS")

            CM = BD.CreateCommand
            ' Single quotes are doubled, so a code O'B becomes 'O''B'.
            CM.CommandText = "SELECT * FROM CONNEXIONS WHERE CODI_BD = '" & Replace(CODI, "'", "''") & "'"
            CM.Transaction = TR
            DA.SelectCommand = CM

            ' The builder derives the insert and update commands from the select command, which is
            ' why DA.SelectCommand is assigned first.
            CB = New OleDbCommandBuilder(DA)
            DA.InsertCommand = CB.GetInsertCommand
            DA.UpdateCommand = CB.GetUpdateCommand

            DA.Fill(DT)
            DR = DT.NewRow
            DR("CODI_BD") = CODI
            DT.Rows.Add(DR)

            DA.Fill(DT)
            ' Update sends the added row, which holds only CODI_BD, as an insert inside TR. On any
            ' error the transaction is rolled back, the message is shown and the exception is
            ' rethrown.
            DA.Update(DT)

            TR.Commit()

            Return DR
        Catch EX As Exception
            If TR IsNot Nothing Then
                TR.Rollback()
            End If
            MessageBox.Show(EX.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw EX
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
            If CM IsNot Nothing Then
                CM.Dispose()
                CM = Nothing
            End If
        End Try

    End Function

    Friend Function Esborrar_Connexio(ByVal CODI As String) As Boolean

        Dim CM As OleDbCommand
        Dim SQL As String

        Try
            Rutina = "GalriVio: Esborrar_Connexio"

            CM = BD.CreateCommand
            ' This runs outside any transaction. It returns True even when no row matched, and any
            ' exception becomes False without a message.
            SQL = "DELETE * FROM CONNEXIONS WHERE CODI_BD = '" & Replace(CODI, "'", "''") & "'"
            CM.CommandText = SQL
            CM.ExecuteNonQuery()

            Return True
        Catch EX As Exception
            Return False
        End Try

    End Function

    Friend Sub ExecutarConnexio(ByVal CODI As String)

        Dim CMConn As OleDbCommand = BD.CreateCommand
        Dim SQLConn As String
        Dim RESULTConn As OleDbDataReader
        Dim Conn As String
        Dim Ruta As String
        Dim Tipus As String

        SQLConn = "SELECT * FROM CONNEXIONS WHERE CODI_BD = '" & Replace(CODI, "'", "''") & "'"
        CMConn.CommandText = SQLConn
        RESULTConn = CMConn.ExecuteReader()

        ' A missing record leaves the type, connection string and path empty.
        If RESULTConn.Read() Then
            Tipus = RESULTConn.Item("TIPUS_BD").ToString
            Conn = RESULTConn.Item("CONN_BD").ToString
            Ruta = RESULTConn.Item("RUTA_BD").ToString
        Else
            Tipus = ""
            Conn = ""
            Ruta = ""
        End If
        RESULTConn.Close()
        RESULTConn = Nothing
        CMConn.Dispose()
        CMConn = Nothing

        'SI LA CONNEXIO NOVA ES LA MATEIXA A LA QUE ESTEM CONNECTATS ES CONTINUA
        If Connexio_Actual = CODI Then Exit Sub

        'SI ES LA CONNEXIO INTERNA
        If UCase(CODI) Like "INTERN*" Then
            ' The code is upper-cased and matched with Like, so "intern2" matches here.
            ' "ODBC-INTERN1" does not start with INTERN, so it falls through to the next branch.
            ' The internal connection reuses BD's connection string with an empty path.
            Tancar_OLEDB()
            Tancar_ODBC()
            Obrir_OLEDB(BD.ConnectionString, "")
            Assignar_Connexio(CODI)

            'SI ES LA CONNEXIO INTERNA (ODBC)
        ElseIf UCase(CODI) Like "ODBC-INTERN*" Then
            Tancar_OLEDB()
            Tancar_ODBC()
            ' This opens the database file named by BBDD through the Access ODBC driver, with the
            ' path appended after Dbq=.
            Obrir_ODBC("Driver={Microsoft Access Driver (*.mdb, *.accdb)};Uid=Admin;Pwd=PASSWORD_PLACEHOLDER;Dbq=", BBDD)
            Assignar_Connexio(CODI)

            'TANCO LES CONNEXIONS QUE PUGUIN HAVER OBERT PERQUE LA ACTUAL JA ES UNA IMPORTACIO DESDE OLEDB
        Else
            'SI ENCARA ES CONNECTAT LES TANCO
            If CON IsNot Nothing Then Tancar_OLEDB()
            ' Only a type of exactly "OLEDB" or "ODBC" opens anything. Any other type, including
            ' the empty type from a missing record, leaves both connections closed.
            If CON_O IsNot Nothing Then Tancar_ODBC()
            'SI ES UNA IMPORTACIO DESDE OLEDB CONNECTO
            If Tipus = "OLEDB" Then Obrir_OLEDB(Conn, Ruta)
            'SI ES UNA IMPORTACIO DESDE ODBSE CONNECTO
            If Tipus = "ODBC" Then Obrir_ODBC(Conn, Ruta)

            ' The code is recorded even when no connection was opened.
            Assignar_Connexio(CODI)
        End If

    End Sub

    Public Function CopiarConnexio(ByVal CODIGO As String)
        'COPIA DELS CODIS
        Dim DA As New OleDbDataAdapter
        Dim DT As New DataTable
        Dim CM As New OleDbCommand
        Dim SQL As String
        Dim Codi As String
        Dim DR As DataRow

        Try
            Rutina = "GalriVio: CopiarConnexio"
            TR = BD.BeginTransaction(IsolationLevel.ReadCommitted)

            Codi = Nou_Codi("CONNEXIONS")
            ' The copy keeps every column of the source row and replaces only the code.
            SQL = "INSERT INTO CONNEXIONS SELECT '" & Replace(Codi, "'", "''") & "' AS CODI_BD, DESC_BD, TIPUS_BD, CONN_BD, RUTA_BD FROM CONNEXIONS WHERE CODI_BD = '" & Replace(CODIGO, "'", "''") & "'"
            CM = BD.CreateCommand
            CM.CommandText = SQL
            CM.Transaction = TR
            CM.ExecuteNonQuery()
            TR.Commit()
            ' The transaction is cleared right after the commit, so a failure during the read-back
            ' does not try to roll back work that is already committed.
            TR.Dispose()
            TR = Nothing

            CM = BD.CreateCommand
            CM.CommandText = "SELECT * FROM CONNEXIONS WHERE CODI_BD = '" & Replace(Codi, "'", "''") & "'"
            DA.SelectCommand = CM
            DA.Fill(DT)
            ' When the source code does not exist, the insert adds nothing and Rows(0) throws. The
            ' catch block then shows the message and rethrows.
            DR = DT.Rows(0)

            Return DR
        Catch EX As Exception
            If TR IsNot Nothing Then
                TR.Rollback()
            End If
            MessageBox.Show(EX.Message, Rutina, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Throw EX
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
            If CM IsNot Nothing Then
                CM.Dispose()
                CM = Nothing
            End If
        End Try

    End Function

End Module
