' Stands in for System.Data.OleDb.OleDbConnection (the Jet/ACE OLE DB providers, which Mono lacks):
' opens the file named by "Data Source=" as a SQLite database through Mono.Data.Sqlite.
Imports System.Data.Common
Imports System.IO
Imports Mono.Data.Sqlite

Namespace OleDb
    Public Class OleDbConnection
        Inherits DbConnection

        Private Cadena As String = ""
        Friend Sqlite As SqliteConnection
        ' The transaction begun on this connection; every command runs inside it, named or not.
        Friend Pendent As OleDbTransaction

        Shared Sub New()
            FuncionsAccess.Registrar()
        End Sub

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString As String
            Get
                Return Cadena
            End Get
            Set(ByVal value As String)
                Cadena = If(value, "")
            End Set
        End Property

        ' The file of the "Data Source=" key with "\" made "/"; provider, password and other keys are ignored.
        Public Overrides ReadOnly Property DataSource As String
            Get
                For Each Clau As String In Cadena.Split(";"c)
                    Dim i As Integer = Clau.IndexOf("="c)
                    If i > 0 AndAlso String.Equals(Clau.Substring(0, i).Trim, "Data Source", StringComparison.OrdinalIgnoreCase) Then
                        Return Clau.Substring(i + 1).Trim.Trim(""""c).Replace("\"c, "/"c)
                    End If
                Next
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion As String
            Get
                ' On a closed connection Sqlite is Nothing, so this throws NullReferenceException
                ' where OleDbConnection throws InvalidOperationException; when open it gives
                ' SQLite's version.
                Return Sqlite.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        ' As Jet, a missing file is refused rather than created.
        Public Overrides Sub Open()
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is already open.")
            Dim Fitxer As String = DataSource
            ' Throws FileNotFoundException, where the Jet provider raises an OleDbException with
            ' this message.
            If Fitxer = "" OrElse Not File.Exists(Fitxer) Then Throw New FileNotFoundException("Could not find file '" & Fitxer & "'.", Fitxer)
            Sqlite = New SqliteConnection("Data Source=" & Fitxer & ";Version=3")
            Sqlite.Open()
        End Sub

        Public Overrides Sub Close()
            If Sqlite Is Nothing Then Return
            If Pendent IsNot Nothing Then Pendent.Rollback()
            Sqlite.Close()
            Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        Public Shadows Function BeginTransaction(ByVal isolationLevel As IsolationLevel) As OleDbTransaction
            Return DirectCast(BeginDbTransaction(isolationLevel), OleDbTransaction)
        End Function

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            If State <> ConnectionState.Open Then Throw New InvalidOperationException("BeginTransaction requires an open and available Connection.")
            If Pendent IsNot Nothing Then Throw New InvalidOperationException("OleDbConnection does not support parallel transactions.")
            ' The isolation level plays no part in this BEGIN, while OleDbConnection hands it to
            ' the provider.
            Executar("BEGIN")
            Pendent = New OleDbTransaction(Me, isolationLevel)
            Return Pendent
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        Friend Sub Executar(ByVal Sql As String)
            Using C As New SqliteCommand(Sql, Sqlite)
                C.ExecuteNonQuery()
            End Using
        End Sub
    End Class
End Namespace
