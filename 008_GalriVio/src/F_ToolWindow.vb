''' <summary>
''' Base of the docked tool windows of the main window (F_Dock_Mestres): a DockContent.
''' </summary>
Public Class F_ToolWindow
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
End Class
