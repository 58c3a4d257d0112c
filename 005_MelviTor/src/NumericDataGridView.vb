''' <summary>
''' DataGridView whose cells take numbers only while edited (digits, decimal separator, minus).
''' </summary>
Public Class NumericDataGridView
    Inherits DataGridView

    Protected Overrides Sub OnEditingControlShowing(ByVal e As DataGridViewEditingControlShowingEventArgs)
        MyBase.OnEditingControlShowing(e)
        ' El mateix control d'edició es reutilitza: es treu abans d'afegir-lo
        RemoveHandler e.Control.KeyPress, AddressOf TeclatNumeric
        AddHandler e.Control.KeyPress, AddressOf TeclatNumeric
    End Sub

    Private Sub TeclatNumeric(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        Dim Decimal_Sep As String = Globalization.CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator
        If Not (Char.IsControl(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or e.KeyChar = Decimal_Sep Or e.KeyChar = "-") Then
            e.Handled = True
        End If
    End Sub

End Class
