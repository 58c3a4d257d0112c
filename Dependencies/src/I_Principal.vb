''' <summary>
''' The main window as the other parts see it: menus, status text and the dock panel where their
''' windows are shown.
''' </summary>
Public Interface I_Principal
    Sub ActivarMenu(ByVal Inici As Boolean)
    Sub Text_SS(ByVal Text As String)
    Function Classe_F_Principal(ByVal Formulari As System.Windows.Forms.Form) As Boolean
    Property DPanel As WeifenLuo.WinFormsUI.Docking.DockPanel
End Interface
