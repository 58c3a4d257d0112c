' Stands in for System.Data.OleDb.OleDbDataReader. The rows are read from SQLite at once, so several
' readers can be open on one connection and other commands (and COMMIT/ROLLBACK) run while they are.
' Values come typed as Access gives them: LONG Integer, DOUBLE Double, YESNO Boolean, TEXT/MEMO String,
' DATETIME Date.
Imports System.Data.Common
Imports System.Globalization
Imports Mono.Data.Sqlite

Namespace OleDb
    Public Class OleDbDataReader
        Inherits DbDataReader

        Private ReadOnly Noms As New List(Of String)
        Private ReadOnly Tipus As New List(Of Type)
        Private ReadOnly Files As New List(Of Object())
        Private ReadOnly Esquema As DataTable
        Private ReadOnly Afectats As Integer
        Private Fila As Integer = -1
        Private Tancat As Boolean

        Friend Sub New(ByVal C As SqliteCommand, ByVal behavior As CommandBehavior)
            ' CloseConnection is dropped, so closing this reader never closes the connection,
            ' unlike OleDbDataReader opened with that behavior.
            Using R As SqliteDataReader = C.ExecuteReader(behavior And Not CommandBehavior.CloseConnection)
                For i As Integer = 0 To R.VisibleFieldCount - 1
                    Noms.Add(R.GetName(i))
                    Tipus.Add(TipusAccess(R.GetDataTypeName(i), R.GetFieldType(i)))
                Next
                ' Without KeyInfo or SchemaOnly the schema stays Nothing, so GetSchemaTable
                ' returns Nothing, while OleDbDataReader builds a schema table for any open
                ' reader.
                If (behavior And (CommandBehavior.KeyInfo Or CommandBehavior.SchemaOnly)) <> 0 Then
                    Esquema = R.GetSchemaTable()
                    Esquema.Columns("DataType").ReadOnly = False
                    For Each F As DataRow In Esquema.Rows
                        Dim o As Integer = CInt(F("ColumnOrdinal"))
                        If o < Tipus.Count Then F("DataType") = Tipus(o)
                    Next
                End If
                While R.Read()
                    Dim V(Noms.Count - 1) As Object
                    For i As Integer = 0 To V.Length - 1
                        V(i) = Convertir(R.GetValue(i), Tipus(i))
                    Next
                    Files.Add(V)
                End While
                Afectats = R.RecordsAffected
            End Using
        End Sub

        ' The .NET type for a column's declared Access type; an expression keeps SQLite's, whole numbers as Integer.
        Private Shared Function TipusAccess(ByVal Declarat As String, ByVal Sqlite As Type) As Type
            Dim D As String = If(Declarat, "").ToUpperInvariant
            If D.Contains("(") Then D = D.Substring(0, D.IndexOf("("c)).Trim
            Select Case True
                Case D = "YESNO" OrElse D = "BIT" OrElse D = "LOGICAL" OrElse D.StartsWith("BOOL")
                    Return GetType(Boolean)
                Case D.Contains("DATE") OrElse D.Contains("TIME")
                    Return GetType(Date)
                Case D.Contains("CHAR") OrElse D.Contains("TEXT") OrElse D = "MEMO" OrElse D = "NOTE"
                    Return GetType(String)
                Case D.Contains("INT") OrElse D = "LONG" OrElse D = "COUNTER" OrElse D = "SHORT" OrElse D = "BYTE"
                    Return GetType(Integer)
                Case D = "DOUBLE" OrElse D = "FLOAT" OrElse D = "REAL" OrElse D = "SINGLE" OrElse D = "CURRENCY" OrElse D = "NUMERIC" OrElse D = "DECIMAL"
                    Return GetType(Double)
                Case Sqlite Is GetType(Long)
                    Return GetType(Integer)
            End Select
            Return Sqlite
        End Function

        ' A value that does not fit (a whole number beyond Integer, text in a number column) stays as SQLite gave it.
        Private Shared Function Convertir(ByVal V As Object, ByVal T As Type) As Object
            If V Is Nothing OrElse TypeOf V Is DBNull OrElse T Is GetType(Object) OrElse T.IsInstanceOfType(V) Then Return V
            Try
                Return Convert.ChangeType(V, T, CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return V
            End Try
        End Function

        Public Overrides Function Read() As Boolean
            If Tancat Then Throw New InvalidOperationException("Invalid attempt to call Read when reader is closed.")
            If Fila < Files.Count Then Fila += 1
            Return Fila < Files.Count
        End Function

        Public Overrides Sub Close()
            Tancat = True
        End Sub

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return Tancat
            End Get
        End Property

        ''' <summary>
        ''' Still answers after Close, where OleDbDataReader throws InvalidOperationException on a
        ''' closed reader.
        ''' </summary>
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return Files.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return Noms.Count
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return Afectats
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return GetValue(ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return GetValue(GetOrdinal(name))
            End Get
        End Property

        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            If Tancat OrElse Fila < 0 OrElse Fila >= Files.Count Then Throw New InvalidOperationException("No data exists for the row/column.")
            Return Files(Fila)(ordinal)
        End Function

        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Dim n As Integer = Math.Min(values.Length, FieldCount)
            For i As Integer = 0 To n - 1
                values(i) = GetValue(i)
            Next
            Return n
        End Function

        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Dim i As Integer = Noms.IndexOf(name)
            If i < 0 Then i = Noms.FindIndex(Function(N) String.Equals(N, name, StringComparison.OrdinalIgnoreCase))
            If i < 0 Then Throw New IndexOutOfRangeException(name)
            Return i
        End Function

        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return Noms(ordinal)
        End Function

        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return Tipus(ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            ' Gives the .NET type's name, such as Int32, where OleDbDataReader gives the provider
            ' type name, such as DBTYPE_I4.
            Return Tipus(ordinal).Name
        End Function

        Public Overrides Function GetSchemaTable() As DataTable
            Return Esquema
        End Function

        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return TypeOf GetValue(ordinal) Is DBNull
        End Function

        Public Overrides Function NextResult() As Boolean
            ' Only the first result set is read, so this is always False, while OleDbDataReader
            ' moves on to the next result of a batch.
            Return False
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        ''' <summary>
        ''' These typed getters go through Convert, so GetInt32 on a Double value converts it, where
        ''' OleDbDataReader throws InvalidCastException for a column of another type.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return Convert.ToBoolean(GetValue(ordinal))
        End Function

        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return Convert.ToByte(GetValue(ordinal))
        End Function

        ''' <summary>
        ''' GetBytes and GetChars throw here, while OleDbDataReader copies the asked slice of a
        ''' binary or text value into the buffer.
        ''' </summary>
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Throw New NotSupportedException()
        End Function

        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return Convert.ToChar(GetValue(ordinal))
        End Function

        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Throw New NotSupportedException()
        End Function

        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return Convert.ToDateTime(GetValue(ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return Convert.ToDecimal(GetValue(ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return Convert.ToDouble(GetValue(ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return Convert.ToSingle(GetValue(ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return DirectCast(GetValue(ordinal), Guid)
        End Function

        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return Convert.ToInt16(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return Convert.ToInt32(GetValue(ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return Convert.ToInt64(GetValue(ordinal))
        End Function

        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return Convert.ToString(GetValue(ordinal))
        End Function
    End Class
End Namespace
