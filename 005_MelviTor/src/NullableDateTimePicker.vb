''' <summary>
''' Date picker that can hold no date: its check box is shown, and Value is Nothing while it is
''' unchecked. Setting Nothing or DBNull unchecks it.
''' </summary>
Public Class NullableDateTimePicker
    Inherits DateTimePickerBC

    Public Sub New()
        MyBase.New()
        ShowCheckBox = True
    End Sub

    Public Shadows Property Value As Object
        Get
            If Checked Then Return MyBase.Value
            Return Nothing
        End Get
        Set(ByVal valor As Object)
            If valor Is Nothing OrElse IsDBNull(valor) Then
                Checked = False
            Else
                MyBase.Value = CDate(valor)
                Checked = True
            End If
        End Set
    End Property

End Class
