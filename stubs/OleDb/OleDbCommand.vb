' Stands in for System.Data.OleDb.OleDbCommand: runs the Access SQL text, rewritten for SQLite by SqlAccess,
' with the positional ? parameters bound in order (their names are ignored, as OLE DB does).
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace OleDb
    Public Class OleDbCommand
        Inherits DbCommand

        Private Text As String = ""
        Private Connexio As OleDbConnection
        Private Trans As OleDbTransaction
        Private ReadOnly Params As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String)
            CommandText = cmdText
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Connexio = connection
        End Sub

        Public Overrides Property CommandText As String
            Get
                Return Text
            End Get
            Set(ByVal value As String)
                Text = If(value, "")
            End Set
        End Property

        ''' <summary>
        ''' CommandTimeout is kept but never handed to SQLite, so no timeout applies here, unlike
        ''' OleDbCommand.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' CommandType is never read when the command runs, so the text always runs as SQL, while
        ''' OleDbCommand also honours StoredProcedure and TableDirect.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource = UpdateRowSource.Both

        Public Shadows Property Connection As OleDbConnection
            Get
                Return Connexio
            End Get
            Set(ByVal value As OleDbConnection)
                Connexio = value
            End Set
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Connexio
            End Get
            Set(ByVal value As DbConnection)
                Connexio = DirectCast(value, OleDbConnection)
            End Set
        End Property

        ' Kept for the callers; SQLite has one transaction per connection, so a command joins the
        ' pending one whether it is named here or not.
        Public Shadows Property Transaction As OleDbTransaction
            Get
                Return Trans
            End Get
            Set(ByVal value As OleDbTransaction)
                ' The value is only stored. OleDbCommand instead refuses to run when its
                ' connection has a pending transaction that the command does not name.
                Trans = value
            End Set
        End Property

        Protected Overrides Property DbTransaction As DbTransaction
            Get
                Return Trans
            End Get
            Set(ByVal value As DbTransaction)
                Trans = DirectCast(value, OleDbTransaction)
            End Set
        End Property

        Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return Params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Params
            End Get
        End Property

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New OleDbParameter()
        End Function

        ''' <summary>
        ''' Cancel and Prepare do nothing in this stub, while OleDbCommand passes both to the
        ''' provider.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Public Overrides Function ExecuteNonQuery() As Integer
            Using C As SqliteCommand = Preparar()
                Return C.ExecuteNonQuery()
            End Using
        End Function

        ' The first column of the first row; Nothing when there is no row.
        Public Overrides Function ExecuteScalar() As Object
            Using R As OleDbDataReader = ExecuteReader()
                If R.Read() Then Return R.GetValue(0)
                Return Nothing
            End Using
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return ExecuteReader(CommandBehavior.Default)
        End Function

        Public Shadows Function ExecuteReader(ByVal behavior As CommandBehavior) As OleDbDataReader
            Using C As SqliteCommand = Preparar()
                Return New OleDbDataReader(C, behavior)
            End Using
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Return ExecuteReader(behavior)
        End Function

        Private Function Preparar() As SqliteCommand
            If Connexio Is Nothing OrElse Connexio.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The command requires an open and available Connection. The connection's current state is closed.")
            End If
            Dim Nombre As Integer
            Dim C As New SqliteCommand(SqlAccess.Traduir(Text, Nombre), Connexio.Sqlite)
            If Nombre > Params.Count Then
                C.Dispose()
                Throw New InvalidOperationException("No value given for one or more required parameters.")
            End If
            For i As Integer = 0 To Nombre - 1
                C.Parameters.AddWithValue("@p" & (i + 1), Params(i).ValorSqlite())
            Next
            Return C
        End Function
    End Class
End Namespace
