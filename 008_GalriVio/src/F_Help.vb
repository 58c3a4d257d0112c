Imports MelviTor.M_Forms

''' <summary>
''' Help window, docked in the main window; its caption and text come from TEXTS (F_HELP) in the
''' user's language.
''' </summary>
Public Class F_Help
    Implements MelviTor.M_Interfaces.IForms

    Private Sub F_Help_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Carregar_Form(Me, Nothing)
    End Sub

    Public Sub AplicarPermisos() Implements MelviTor.M_Interfaces.IForms.AplicarPermisos

    End Sub

    Public Sub Finalitzar() Implements MelviTor.M_Interfaces.IForms.Finalitzar

    End Sub

    Public Sub Guardar(Registre As DataRow) Implements MelviTor.M_Interfaces.IForms.Guardar

    End Sub

    Public Sub Refrescar() Implements MelviTor.M_Interfaces.IForms.Refrescar

    End Sub

End Class
