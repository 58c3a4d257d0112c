' Stands in for System.Data.OleDb.OleDbTransaction: BEGIN / COMMIT / ROLLBACK on the SQLite connection.
Imports System.Data.Common

Namespace OleDb
    ''' <summary>
    ''' Unlike System.Data.OleDb.OleDbTransaction, which is sealed, this stub class can be
    ''' inherited.
    ''' </summary>
    Public Class OleDbTransaction
        Inherits DbTransaction

        Private Connexio As OleDbConnection
        Private ReadOnly Nivell As IsolationLevel

        Friend Sub New(ByVal Connexio As OleDbConnection, ByVal Nivell As IsolationLevel)
            Me.Connexio = Connexio
            Me.Nivell = Nivell
        End Sub

        Protected Overrides ReadOnly Property DbConnection As DbConnection
            Get
                Return Connexio
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
            Get
                Return Nivell
            End Get
        End Property

        Public Overrides Sub Commit()
            Acabar("COMMIT")
        End Sub

        Public Overrides Sub Rollback()
            Acabar("ROLLBACK")
        End Sub

        Private Sub Acabar(ByVal Sql As String)
            If Connexio Is Nothing OrElse Connexio.Pendent IsNot Me Then Throw New InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.")
            Dim C As OleDbConnection = Connexio
            Connexio = Nothing
            C.Pendent = Nothing
            C.Executar(Sql)
        End Sub

        ' A transaction disposed while still pending is rolled back.
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing AndAlso Connexio IsNot Nothing AndAlso Connexio.Pendent Is Me AndAlso Connexio.State = ConnectionState.Open Then Rollback()
            MyBase.Dispose(disposing)
        End Sub
    End Class
End Namespace
