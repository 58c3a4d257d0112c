' Stands in for GridViewExtensions' filter factory and text filter (third-party, not served): the factory makes
' one filter per grid column from DefaultGridFilterType; the text filter is a text box whose text keeps the rows
' whose value, as text, contains it.
Namespace GridFilterFactories
    Public Class DefaultGridFilterFactory
        Public Property CreateDistinctGridFilters As Boolean
        Public Property DefaultGridFilterType As Type = GetType(GridFilters.TextGridFilter)
        Public Property DefaultShowDateInBetweenOperator As Boolean
        Public Property DefaultShowNumericInBetweenOperator As Boolean
        Public Property HandleEnumerationTypes As Boolean
        Public Property MaximumDistinctValues As Integer = 20

        Friend Function CreateGridFilter(column As DataGridViewColumn) As GridFilters.TextGridFilter
            Dim f As GridFilters.TextGridFilter = DirectCast(Activator.CreateInstance(DefaultGridFilterType), GridFilters.TextGridFilter)
            f.FilterControl.Name = "Filter_" & column.Name
            Return f
        End Function
    End Class
End Namespace

Namespace GridFilters
    Public Class TextGridFilter
        Implements IDisposable

        Friend ReadOnly FilterControl As New TextBox
        Friend Event Changed As EventHandler

        Public Sub New()
            AddHandler FilterControl.TextChanged, Sub(s, e) RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ' Criterion for a DataView RowFilter: the column's value as text contains the box's text.
        Friend Function GetFilter(columnName As String) As String
            Dim t As String = FilterControl.Text
            If t = "" Then Return ""
            Dim sb As New System.Text.StringBuilder
            For Each ch As Char In t
                Select Case ch
                    Case "*"c, "%"c, "["c, "]"c
                        sb.Append("[").Append(ch).Append("]")
                    Case "'"c
                        sb.Append("''")
                    Case Else
                        sb.Append(ch)
                End Select
            Next
            Return "Convert([" & columnName.Replace("]", "\]") & "], 'System.String') LIKE '*" & sb.ToString & "*'"
        End Function

        Friend Sub Clear()
            FilterControl.Text = ""
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            FilterControl.Dispose()
        End Sub
    End Class
End Namespace
