' Stands in for System.Data.OleDb.OleDbParameter, OleDbParameterCollection and OleDbType: values
' handed to SQLite in the forms the database file keeps (Yes/No as -1/0, dates as ISO text).
Imports System.Data.Common

Namespace OleDb
    Public Enum OleDbType
        [Integer] = 3
        [Date] = 7
        VarChar = 200
    End Enum

    Public Class OleDbParameter
        Inherits DbParameter

        Public Sub New()
        End Sub

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Sub New(ByVal name As String, ByVal dataType As OleDbType)
            ParameterName = name
            ' Only OleDbType is set here, and DbType keeps its own value (Object by default). In
            ' the public class, setting either of these two properties changes the other to match.
            OleDbType = dataType
        End Sub

        Public Property OleDbType As OleDbType
        Public Overrides Property DbType As DbType = DbType.Object
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.Object
        End Sub

        ' Yes/No is kept as -1/0 and dates as "yyyy-MM-dd HH:mm:ss", so that they compare with what is stored.
        Friend Function ValorSqlite() As Object
            Dim V As Object = Value
            If V Is Nothing OrElse TypeOf V Is DBNull Then Return DBNull.Value
            If TypeOf V Is Boolean Then Return If(CBool(V), -1, 0)
            If OleDbType = OleDbType.Date AndAlso TypeOf V Is String Then V = CDate(V)
            If TypeOf V Is Date Then Return SqlAccess.TextData(CDate(V))
            If TypeOf V Is Decimal OrElse TypeOf V Is Single Then Return CDbl(V)
            If TypeOf V Is Char Then Return V.ToString
            Return V
        End Function
    End Class

    Public Class OleDbParameterCollection
        Inherits DbParameterCollection

        Private ReadOnly Llista As New List(Of OleDbParameter)

        Public Overloads Function Add(ByVal value As OleDbParameter) As OleDbParameter
            Llista.Add(value)
            Return value
        End Function

        Public Overloads Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType))
        End Function

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        Default Public Shadows Property Item(ByVal index As Integer) As OleDbParameter
            Get
                Return Llista(index)
            End Get
            Set(ByVal value As OleDbParameter)
                Llista(index) = value
            End Set
        End Property

        Default Public Shadows Property Item(ByVal parameterName As String) As OleDbParameter
            Get
                Dim i As Integer = IndexOf(parameterName)
                If i < 0 Then Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName & "' is not contained by this OleDbParameterCollection.")
                Return Llista(i)
            End Get
            Set(ByVal value As OleDbParameter)
                ' A name not in the list makes IndexOf give -1, so this setter and RemoveAt by
                ' name fail with the list's ArgumentOutOfRangeException, where the public class
                ' throws IndexOutOfRangeException.
                Llista(IndexOf(parameterName)) = value
            End Set
        End Property

        Public Overloads Overrides Function Add(ByVal value As Object) As Integer
            ' Nothing, or a parameter already held by another collection, is added here without
            ' complaint; the public class throws for both.
            Llista.Add(DirectCast(value, OleDbParameter))
            Return Llista.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal values As Array)
            For Each V As Object In values
                Add(V)
            Next
        End Sub

        Public Overrides Sub Clear()
            Llista.Clear()
        End Sub

        Public Overrides Function Contains(ByVal value As Object) As Boolean
            Return Llista.Contains(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function Contains(ByVal value As String) As Boolean
            Return IndexOf(value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
            DirectCast(Llista, ICollection).CopyTo(array, index)
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return Llista.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return Llista
            End Get
        End Property

        Public Overrides Function GetEnumerator() As IEnumerator
            Return Llista.GetEnumerator()
        End Function

        Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
            Return Llista(index)
        End Function

        Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
            Return Item(parameterName)
        End Function

        Public Overrides Function IndexOf(ByVal value As Object) As Integer
            Return Llista.IndexOf(TryCast(value, OleDbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
            Return Llista.FindIndex(Function(P) String.Equals(P.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
            Llista.Insert(index, DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal value As Object)
            ' A parameter not in the list is passed over silently here, where the public class
            ' throws ArgumentException.
            Llista.Remove(DirectCast(value, OleDbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal index As Integer)
            Llista.RemoveAt(index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal parameterName As String)
            Llista.RemoveAt(IndexOf(parameterName))
        End Sub

        Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
            Llista(index) = DirectCast(value, OleDbParameter)
        End Sub

        Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
            Item(parameterName) = DirectCast(value, OleDbParameter)
        End Sub
    End Class
End Namespace
