' Part of the stand-in for the Jet/ACE OLE DB providers: rewrites the Access SQL the program sends into
' SQLite SQL - DELETE *, TOP n (also in a member of a UNION), & with Null as empty text, #date# literals,
' True/False as -1/0, "text" literals and positional ? parameters (made @p1, @p2, ...).
Imports System.Globalization
Imports System.Text

Namespace OleDb
    Friend Module SqlAccess

        ' Words and signs that end an operand of &.
        Private ReadOnly Limits As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase) From {
            "SELECT", "FROM", "WHERE", "AND", "OR", "NOT", "ON", "HAVING", "BY", "AS", "SET", "VALUES", "WHEN", "THEN",
            "ELSE", "END", "CASE", "LIKE", "IN", "IS", "BETWEEN", "UNION", "JOIN", "ORDER", "GROUP", "INTO",
            ",", "=", "<", ">", ";"}

        Private ReadOnly FormatsData() As String = {"M-d-yyyy", "M-d-yyyy H:m:s", "M/d/yyyy", "M/d/yyyy H:m:s", "yyyy-M-d", "yyyy-M-d H:m:s"}

        ' How dates are kept in the database file: text that sorts and compares in date order.
        Friend Function TextData(ByVal D As Date) As String
            Return D.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Friend Function Traduir(ByVal Sql As String, ByRef Parametres As Integer) As String
            Dim T As List(Of String) = Trossos(Sql)
            Parametres = 0
            For i As Integer = 0 To T.Count - 1
                Dim s As String = T(i)
                If s = "?" Then
                    Parametres += 1
                    T(i) = "@p" & Parametres
                ElseIf s.Length > 1 AndAlso s.StartsWith("#") AndAlso s.EndsWith("#") Then
                    T(i) = "'" & TextData(LlegirData(s.Substring(1, s.Length - 2))) & "'"
                ElseIf s.StartsWith("""") Then
                    T(i) = "'" & s.Substring(1, s.Length - 2).Replace("""""", """").Replace("'", "''") & "'"
                ElseIf (Es(s, "TRUE") OrElse Es(s, "FALSE")) AndAlso Anterior(T, i) <> "." Then
                    T(i) = If(Es(s, "TRUE"), "-1", "0")
                ElseIf s = "*" AndAlso Es(Anterior(T, i), "DELETE") Then
                    T(i) = ""
                End If
            Next
            TreureTop(T)
            If T.Contains("&") Then
                Dim k As Integer = 0
                Dim Sortida As New StringBuilder(Concatenar(T, k))
                While k < T.Count
                    Sortida.Append(")").Append(Concatenar(T, k))
                End While
                Return Sortida.ToString
            End If
            Return String.Concat(T)
        End Function

        ' Blanks, 'text', "text", [name], #date#, words, and single signs.
        Private Function Trossos(ByVal Sql As String) As List(Of String)
            Dim L As New List(Of String)
            Dim i As Integer = 0
            While i < Sql.Length
                Dim c As Char = Sql(i)
                Dim j As Integer = i + 1
                If Char.IsWhiteSpace(c) Then
                    While j < Sql.Length AndAlso Char.IsWhiteSpace(Sql(j))
                        j += 1
                    End While
                ElseIf c = "'"c OrElse c = """"c Then
                    Do
                        While j < Sql.Length AndAlso Sql(j) <> c
                            j += 1
                        End While
                        j = Math.Min(j + 1, Sql.Length)
                        If j < Sql.Length AndAlso Sql(j) = c Then j += 1 Else Exit Do
                    Loop
                ElseIf c = "["c OrElse c = "#"c Then
                    j = Sql.IndexOf(If(c = "["c, "]"c, "#"c), i + 1) + 1
                    If j = 0 Then j = Sql.Length
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    While j < Sql.Length AndAlso (Char.IsLetterOrDigit(Sql(j)) OrElse Sql(j) = "_"c)
                        j += 1
                    End While
                End If
                L.Add(Sql.Substring(i, j - i))
                i = j
            End While
            Return L
        End Function

        Private Function Es(ByVal Tros As String, ByVal Paraula As String) As Boolean
            Return String.Equals(Tros, Paraula, StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function Anterior(ByVal T As List(Of String), ByVal i As Integer) As String
            For k As Integer = i - 1 To 0 Step -1
                If T(k).Trim <> "" Then Return T(k)
            Next
            Return ""
        End Function

        Private Function Seguent(ByVal T As List(Of String), ByVal i As Integer) As Integer
            Dim k As Integer = i + 1
            While k < T.Count AndAlso T(k).Trim = ""
                k += 1
            End While
            Return k
        End Function

        Private Function LlegirData(ByVal Text As String) As Date
            Dim D As Date
            If Date.TryParseExact(Text.Trim, FormatsData, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, D) Then Return D
            Return Date.Parse(Text, CultureInfo.InvariantCulture)
        End Function

        ' SELECT [DISTINCT] TOP n ... becomes ... LIMIT n at the end of that SELECT; a member of a
        ' UNION is wrapped as SELECT * FROM (... LIMIT n) first.
        Private Sub TreureTop(ByVal T As List(Of String))
            Dim i As Integer = -1
            While i < T.Count - 1
                i += 1
                If Not Es(T(i), "SELECT") Then Continue While
                Dim k As Integer = Seguent(T, i)
                If k < T.Count AndAlso (Es(T(k), "DISTINCT") OrElse Es(T(k), "DISTINCTROW") OrElse Es(T(k), "ALL")) Then k = Seguent(T, k)
                If k >= T.Count OrElse Not Es(T(k), "TOP") Then Continue While
                Dim n As Integer = Seguent(T, k)
                ' Only the number after TOP is taken, so in TOP n PERCENT the word PERCENT stays
                ' in the text. LIMIT n also cuts off rows tied at the nth place, which Jet returns
                ' as well.
                Dim Limit As String = T(n)
                T.RemoveRange(k, n - k + 1)
                Dim Compost As Boolean = Es(Anterior(T, i), "UNION") OrElse Es(Anterior(T, i), "ALL")
                Dim Nivell As Integer = 0
                Dim Fi As Integer = i + 1
                While Fi < T.Count
                    If T(Fi) = "(" Then
                        Nivell += 1
                    ElseIf T(Fi) = ")" Then
                        If Nivell = 0 Then Exit While
                        Nivell -= 1
                    ElseIf Nivell = 0 AndAlso T(Fi) = ";" Then
                        Exit While
                    ElseIf Nivell = 0 AndAlso Es(T(Fi), "UNION") Then
                        Compost = True
                        Exit While
                    End If
                    Fi += 1
                End While
                If Compost Then
                    T.Insert(Fi, " LIMIT " & Limit & ") ")
                    T.Insert(i, "SELECT * FROM (")
                Else
                    T.Insert(Fi, " LIMIT " & Limit & " ")
                End If
            End While
        End Sub

        ' a & b & c (at one level of brackets) becomes (IFNULL(a,'') || IFNULL(b,'') || IFNULL(c,'')).
        ' Stops after the ")" that closes the level it started in.
        Private Function Concatenar(ByVal T As List(Of String), ByRef i As Integer) As String
            Dim Sortida As New StringBuilder
            Dim Operands As New List(Of String)
            Dim Actual As New StringBuilder
            While i < T.Count
                Dim s As String = T(i)
                i += 1
                If s = ")" Then
                    Exit While
                ElseIf s = "(" Then
                    Actual.Append("(").Append(Concatenar(T, i)).Append(")")
                ElseIf s = "&" Then
                    Operands.Add(Actual.ToString)
                    Actual.Clear()
                ElseIf Limits.Contains(s) Then
                    Buidar(Sortida, Operands, Actual)
                    Sortida.Append(s)
                Else
                    Actual.Append(s)
                End If
            End While
            Buidar(Sortida, Operands, Actual)
            Return Sortida.ToString
        End Function

        Private Sub Buidar(ByVal Sortida As StringBuilder, ByVal Operands As List(Of String), ByVal Actual As StringBuilder)
            If Operands.Count = 0 Then
                Sortida.Append(Actual.ToString)
            Else
                Operands.Add(Actual.ToString)
                ' Every Null operand becomes '', so Null & Null gives '' here, while Access gives
                ' Null when both sides are Null.
                Sortida.Append(" (").Append(String.Join(" || ", Operands.Select(Function(o) "IFNULL(" & o.Trim & ",'')"))).Append(") ")
                Operands.Clear()
            End If
            Actual.Clear()
        End Sub
    End Module
End Namespace
