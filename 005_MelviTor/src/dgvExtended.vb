''' <summary>
''' DataGridView the designers create with the form's components container.
''' </summary>
Public Class dgvExtended
    Inherits DataGridView

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        MyClass.New()
        If container IsNot Nothing Then container.Add(Me)
    End Sub

End Class
