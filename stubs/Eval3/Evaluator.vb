' Stand-in for the Eval3 expression evaluator (an outside DLL, not served) as the criteria form of
' ConsultesSQL calls it: Evaluator(New), eParserSyntax, AddEnvironmentFunctions, Parse(...).value.
' The expression is handed on to DynamicExpresso (NuGet DynamicExpresso.Core) once its single-quoted
' strings are written double-quoted; the object given to AddEnvironmentFunctions is its "this", so
' its public fields and functions (Today, DateAdd, CFecha, DataSQL...) are used by bare name. As in Visual
' Basic, whose syntax the criteria are written in, / divides two whole numbers as Double.

Public Enum eParserSyntax
    Vb
End Enum

Public Class Evaluator

    Private ReadOnly Interpret As DynamicExpresso.Interpreter

    Public Sub New(ByVal Sintaxi As eParserSyntax, ByVal CaseSensitive As Boolean)
        If CaseSensitive Then
            Interpret = New DynamicExpresso.Interpreter()
        Else
            Interpret = New DynamicExpresso.Interpreter(DynamicExpresso.InterpreterOptions.Default Or DynamicExpresso.InterpreterOptions.CaseInsensitive)
        End If
    End Sub

    Public Sub AddEnvironmentFunctions(ByVal Entorn As Object)
        Interpret.SetVariable("this", Entorn)
    End Sub

    ''' <summary>An empty expression gives Nothing as its value.</summary>
    Public Function Parse(ByVal Expressio As String) As opCode
        Dim Arbre As Expression = New DivisioVB().Visit(Interpret.Parse(Cometes(If(Expressio, ""))).Expression)
        Return New opCode(Expression.Lambda(Arbre).Compile())
    End Function

    ''' <summary>Rewrites a / between two whole numbers as a division of Doubles.</summary>
    Private Class DivisioVB
        Inherits ExpressionVisitor

        Protected Overrides Function VisitBinary(ByVal node As BinaryExpression) As Expression
            Dim B As Expression = MyBase.VisitBinary(node)
            Dim D As BinaryExpression = TryCast(B, BinaryExpression)
            If D Is Nothing OrElse D.NodeType <> ExpressionType.Divide OrElse Not Enter(D.Left.Type) OrElse Not Enter(D.Right.Type) Then Return B
            Return Expression.Divide(Expression.Convert(D.Left, GetType(Double)), Expression.Convert(D.Right, GetType(Double)))
        End Function

        Private Shared Function Enter(ByVal T As Type) As Boolean
            Select Case Type.GetTypeCode(T)
                Case TypeCode.Byte, TypeCode.SByte, TypeCode.Int16, TypeCode.UInt16, TypeCode.Int32, TypeCode.UInt32, TypeCode.Int64, TypeCode.UInt64
                    Return True
            End Select
            Return False
        End Function
    End Class

    ''' <summary>'text' becomes "text" ('' inside it stands for one '); double-quoted text is kept.</summary>
    Private Shared Function Cometes(ByVal S As String) As String
        Dim R As New System.Text.StringBuilder
        Dim I As Integer = 0
        Dim C As Char
        While I < S.Length
            C = S(I)
            If C = "'"c Then
                R.Append(""""c)
                I += 1
                While I < S.Length
                    C = S(I)
                    If C = "'"c Then
                        If I + 1 < S.Length AndAlso S(I + 1) = "'"c Then
                            R.Append("'"c)
                            I += 1
                        Else
                            Exit While
                        End If
                    ElseIf C = """"c OrElse C = "\"c Then
                        R.Append("\"c).Append(C)
                    Else
                        R.Append(C)
                    End If
                    I += 1
                End While
                R.Append(""""c)
            ElseIf C = """"c Then
                R.Append(C)
                I += 1
                While I < S.Length AndAlso S(I) <> """"c
                    If S(I) = "\"c AndAlso I + 1 < S.Length Then
                        R.Append(S(I))
                        I += 1
                    End If
                    R.Append(S(I))
                    I += 1
                End While
                If I < S.Length Then R.Append(S(I))
            Else
                R.Append(C)
            End If
            I += 1
        End While
        Return R.ToString
    End Function

End Class

''' <summary>A parsed expression; value evaluates it.</summary>
Public Class opCode

    Private ReadOnly Expressio As [Delegate]

    Friend Sub New(ByVal Compilada As [Delegate])
        Expressio = Compilada
    End Sub

    Public ReadOnly Property value As Object
        Get
            Return Expressio.DynamicInvoke()
        End Get
    End Property

End Class
