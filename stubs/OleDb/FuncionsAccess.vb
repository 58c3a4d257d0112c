' Part of the stand-in for the Jet/ACE OLE DB providers: the Access functions the program's SQL calls
' (CDBL, CLNG, ISNUMERIC, DATE() and the aggregate FIRST), registered with SQLite. They follow the VB
' conversions Access itself uses; Booleans are -1/0.
Imports Mono.Data.Sqlite

Namespace OleDb
    Friend Module FuncionsAccess
        Friend Sub Registrar()
            For Each T As Type In {GetType(FCDbl), GetType(FCLng), GetType(FIsNumeric), GetType(FDate), GetType(FFirst)}
                SqliteFunction.RegisterFunction(T)
            Next
        End Sub
    End Module

    <SqliteFunction(Name:="CDBL", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FCDbl
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return CDbl(args(0))
        End Function
    End Class

    <SqliteFunction(Name:="CLNG", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FCLng
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If IsDBNull(args(0)) Then Return DBNull.Value
            Return CInt(args(0))
        End Function
    End Class

    <SqliteFunction(Name:="ISNUMERIC", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class FIsNumeric
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(Not IsDBNull(args(0)) AndAlso IsNumeric(args(0)), -1, 0)
        End Function
    End Class

    <SqliteFunction(Name:="DATE", Arguments:=0, FuncType:=FunctionType.Scalar)>
    Friend Class FDate
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return SqlAccess.TextData(Today)
        End Function
    End Class

    ' FIRST keeps the value of the first row of each group, Null included.
    <SqliteFunction(Name:="FIRST", Arguments:=1, FuncType:=FunctionType.Aggregate)>
    Friend Class FFirst
        Inherits SqliteFunction
        Public Overrides Sub [Step](ByVal args() As Object, ByVal stepNumber As Integer, ByRef contextData As Object)
            If contextData Is Nothing Then contextData = New Object() {args(0)}
        End Sub
        Public Overrides Function Final(ByVal contextData As Object) As Object
            If contextData Is Nothing Then Return DBNull.Value
            Return DirectCast(contextData, Object())(0)
        End Function
    End Class
End Namespace
