Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class F_Consum
    Inherits DockContent
    Implements M_Interfaces.IForms
    Implements M_Interfaces.IForms_TT

End Class
