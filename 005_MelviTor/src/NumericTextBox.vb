''' <summary>
''' TextBox that takes a number: digits, one decimal separator and a leading minus sign.
''' </summary>
Public Class NumericTextBox
    Inherits TextBox

    Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
        Dim Decimal_Sep As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        ' El text tal com quedarà si s'accepta la tecla
        Dim Nou As String = Text.Remove(SelectionStart, SelectionLength).Insert(SelectionStart, e.KeyChar)
        e.Handled = Not (Char.IsControl(e.KeyChar) Or Char.IsDigit(e.KeyChar) _
            Or (e.KeyChar = Decimal_Sep And Nou.IndexOf(Decimal_Sep) = Nou.LastIndexOf(Decimal_Sep)) _
            Or (e.KeyChar = "-" And Nou.LastIndexOf("-") = 0))
        MyBase.OnKeyPress(e)
    End Sub

End Class
