' Stands in for GridViewExtensions' DataGridFilterExtender (third-party DataGridView filter extender, not served):
' only the members the forms call. It shows one filter box per visible column above the grid and filters the
' grid's rows for real through the RowFilter of the DataView behind the grid (BindingSource.Filter when the
' grid is bound through a BindingSource), joining the boxes' criteria with the chosen operator.
Imports System.ComponentModel

Public Enum RefreshMode
    OnInput
End Enum

Public Enum FilterPosition
    Top
    Off
End Enum

Public Enum LogicalOperators
    [And]
    [Or]
End Enum

Public Class DataGridFilterExtender
    Inherits Component
    Implements ISupportInitialize

    Private WithEvents m_Grid As DataGridView
    Private m_Posicio As FilterPosition = FilterPosition.Off
    Private m_Operador As LogicalOperators = LogicalOperators.And
    Private m_Factory As GridFilterFactories.DefaultGridFilterFactory = New GridFilterFactories.DefaultGridFilterFactory
    Private m_Inicialitzant As Boolean
    Private m_Panel As Panel
    Private m_Desplacat As Integer
    Private ReadOnly m_Filtres As New Dictionary(Of DataGridViewColumn, GridFilters.TextGridFilter)

    Public Sub New()
    End Sub

    Public Sub New(container As IContainer)
        container.Add(Me)
    End Sub

    Public Property AutoAdjustGridPosition As Boolean = True
    Public Property AutoRefreshMode As RefreshMode = RefreshMode.OnInput
    Public Property FilterTextVisible As Boolean

    Public Property DataGridView As DataGridView
        Get
            Return m_Grid
        End Get
        Set(value As DataGridView)
            Treure()
            m_Grid = value
            Refer()
        End Set
    End Property

    Public Property FilterBoxPosition As FilterPosition
        Get
            Return m_Posicio
        End Get
        Set(value As FilterPosition)
            m_Posicio = value
            Refer()
        End Set
    End Property

    Public Property [Operator] As LogicalOperators
        Get
            Return m_Operador
        End Get
        Set(value As LogicalOperators)
            m_Operador = value
            Aplicar()
        End Set
    End Property

    Public Property FilterFactory As GridFilterFactories.DefaultGridFilterFactory
        Get
            Return m_Factory
        End Get
        Set(value As GridFilterFactories.DefaultGridFilterFactory)
            m_Factory = value
            Treure()
            Refer()
        End Set
    End Property

    ''' <summary>Empties every filter box and shows all rows again.</summary>
    Public Sub ClearFilters()
        For Each f In m_Filtres.Values
            f.Clear()
        Next
        Aplicar()
    End Sub

    ' The filter expression now in force: the boxes' criteria joined by the operator.
    Private Function Expressio() As String
        Dim parts As New List(Of String)
        For Each kv In m_Filtres
            Dim c As String = kv.Value.GetFilter(NomColumna(kv.Key))
            If c <> "" Then parts.Add("(" & c & ")")
        Next
        Return String.Join(If(m_Operador = LogicalOperators.Or, " OR ", " AND "), parts)
    End Function

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        m_Inicialitzant = True
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        m_Inicialitzant = False
        Refer()
    End Sub

    Private Shared Function NomColumna(c As DataGridViewColumn) As String
        Return If(String.IsNullOrEmpty(c.DataPropertyName), c.Name, c.DataPropertyName)
    End Function

    ' Removes the boxes and gives the grid back the room they took.
    Private Sub Treure()
        If m_Panel IsNot Nothing Then
            If m_Grid IsNot Nothing AndAlso m_Desplacat <> 0 Then
                m_Grid.SetBounds(m_Grid.Left, m_Grid.Top - m_Desplacat, m_Grid.Width, m_Grid.Height + m_Desplacat)
            End If
            m_Desplacat = 0
            m_Panel.Parent = Nothing
            m_Panel.Dispose()
            m_Panel = Nothing
        End If
        For Each f In m_Filtres.Values
            f.Dispose()
        Next
        m_Filtres.Clear()
    End Sub

    ' Builds one box per visible bound column; the boxes are shown only when the position is not Off.
    Private Sub Refer()
        If m_Inicialitzant OrElse m_Grid Is Nothing Then Return
        Dim textos As New Dictionary(Of String, String)
        For Each kv In m_Filtres
            textos(NomColumna(kv.Key)) = kv.Value.FilterControl.Text
        Next
        Treure()
        If m_Posicio = FilterPosition.Off OrElse m_Grid.Parent Is Nothing Then
            Aplicar()
            Return
        End If
        m_Panel = New Panel With {.Height = 22, .Name = "FilterPanel"}
        For Each c As DataGridViewColumn In m_Grid.Columns
            If c.Visible Then
                Dim f As GridFilters.TextGridFilter = m_Factory.CreateGridFilter(c)
                Dim t As String = Nothing
                If textos.TryGetValue(NomColumna(c), t) Then f.FilterControl.Text = t
                AddHandler f.Changed, AddressOf Filtre_Changed
                m_Filtres.Add(c, f)
                m_Panel.Controls.Add(f.FilterControl)
            End If
        Next
        m_Panel.SetBounds(m_Grid.Left, m_Grid.Top, m_Grid.Width, m_Panel.Height)
        m_Panel.Anchor = (m_Grid.Anchor And Not AnchorStyles.Bottom) Or AnchorStyles.Top
        m_Grid.Parent.Controls.Add(m_Panel)
        If AutoAdjustGridPosition Then
            m_Desplacat = m_Panel.Height
            m_Grid.SetBounds(m_Grid.Left, m_Grid.Top + m_Desplacat, m_Grid.Width, m_Grid.Height - m_Desplacat)
        End If
        Situar()
        Aplicar()
    End Sub

    ' Places each box over its column.
    Private Sub Situar()
        If m_Panel Is Nothing Then Return
        Dim x As Integer = If(m_Grid.RowHeadersVisible, m_Grid.RowHeadersWidth, 0) - m_Grid.HorizontalScrollingOffset
        For Each c As DataGridViewColumn In m_Grid.Columns.Cast(Of DataGridViewColumn).Where(Function(k) k.Visible).OrderBy(Function(k) k.DisplayIndex)
            Dim f As GridFilters.TextGridFilter = Nothing
            If m_Filtres.TryGetValue(c, f) Then f.FilterControl.SetBounds(x, 0, c.Width, m_Panel.Height)
            x += c.Width
        Next
    End Sub

    Private Sub Filtre_Changed(sender As Object, e As EventArgs)
        If AutoRefreshMode = RefreshMode.OnInput Then Aplicar()
    End Sub

    ' Hands the expression to the list behind the grid.
    Private Sub Aplicar()
        If m_Grid Is Nothing Then Return
        Dim expr As String = Expressio()
        Dim origen As Object = m_Grid.DataSource
        If TypeOf origen Is BindingSource Then
            Dim bs As BindingSource = DirectCast(origen, BindingSource)
            If If(bs.Filter, "") <> expr Then bs.Filter = If(expr = "", Nothing, expr)
        ElseIf TypeOf origen Is DataView Then
            DirectCast(origen, DataView).RowFilter = expr
        ElseIf TypeOf origen Is DataTable Then
            DirectCast(origen, DataTable).DefaultView.RowFilter = expr
        End If
    End Sub

    Private Sub m_Grid_ColumnsChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles m_Grid.ColumnAdded, m_Grid.ColumnRemoved
        If m_Panel IsNot Nothing Then Refer()
    End Sub

    Private Sub m_Grid_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles m_Grid.DataBindingComplete
        If m_Panel IsNot Nothing AndAlso m_Filtres.Count <> m_Grid.Columns.Cast(Of DataGridViewColumn).Count(Function(k) k.Visible) Then Refer()
    End Sub

    Private Sub m_Grid_Layout(sender As Object, e As EventArgs) Handles m_Grid.ColumnWidthChanged, m_Grid.Scroll, m_Grid.SizeChanged, m_Grid.RowHeadersWidthChanged
        Situar()
    End Sub

    Private Sub m_Grid_ParentChanged(sender As Object, e As EventArgs) Handles m_Grid.ParentChanged
        If m_Panel Is Nothing AndAlso m_Posicio <> FilterPosition.Off Then Refer()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            m_Filtres.Clear()
            m_Grid = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub
End Class
