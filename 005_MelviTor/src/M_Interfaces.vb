''' <summary>
''' What MelviTor and the forms call on one another: IForms on every area form, IForms_TT on the
''' forms that have a tooltip.
''' </summary>
Public Module M_Interfaces

    Public Interface IForms
        Sub AplicarPermisos()
        Sub Finalitzar()
        Sub Guardar(ByVal Registre As DataRow)
        Sub Refrescar()
    End Interface

    Public Interface IForms_TT
        Property ControlToolTip As ToolTip
    End Interface

End Module
