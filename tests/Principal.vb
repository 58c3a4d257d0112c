Imports MelviTor
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' Main window stand-in for the tests: an MDI window with a DockPanel, as F_Principal hands on through
''' Dependencies.I_Principal. Text_SS keeps the status texts it is given.
''' </summary>
Friend Class Principal
    Inherits Form
    Implements Dependencies.I_Principal, M_Interfaces.IForms

    ''' <summary>
    ''' Every status text passed to Text_SS, in call order.
    ''' </summary>
    Public ReadOnly Estats As New List(Of String)
    ''' <summary>
    ''' Dock host that Obrir docks screens into and Oberta searches.
    ''' </summary>
    Public Property DPanel As DockPanel Implements Dependencies.I_Principal.DPanel

    Public Sub New()
        ' IsMdiContainer must be True before any form sets MdiParent to this window; otherwise
        ' that assignment throws.
        IsMdiContainer = True
        Size = New Size(1200, 800)
        DPanel = New DockPanel With {.Dock = DockStyle.Fill, .Theme = New DockTheme.PlainTheme, .DocumentStyle = DocumentStyle.DockingMdi}
        Controls.Add(DPanel)
    End Sub

    ''' <summary>
    ''' Returns True only for a Principal, so this window itself counts as the main one.
    ''' </summary>
    Public Function Classe_F_Principal(ByVal Formulari As Form) As Boolean Implements Dependencies.I_Principal.Classe_F_Principal
        Return TypeOf Formulari Is Principal
    End Function
    ''' <summary>
    ''' Menu activation, permissions, saving and refreshing do nothing in this window.
    ''' </summary>
    Public Sub ActivarMenu(ByVal Inici As Boolean) Implements Dependencies.I_Principal.ActivarMenu
    End Sub
    Public Sub Text_SS(ByVal Text As String) Implements Dependencies.I_Principal.Text_SS
        Estats.Add(Text)
    End Sub
    Public Sub AplicarPermisos() Implements M_Interfaces.IForms.AplicarPermisos
    End Sub
    Public Sub Finalitzar() Implements M_Interfaces.IForms.Finalitzar
    End Sub
    Public Sub Guardar(ByVal Registre As DataRow) Implements M_Interfaces.IForms.Guardar
    End Sub
    Public Sub Refrescar() Implements M_Interfaces.IForms.Refrescar
    End Sub
End Class
