' Stands in for a DockPanelSuite 3.1.1 theme package (the ThemeVS20xx packages are not served; 3.1.1 shows no
' docked window until DockPanel.Theme is a real theme): a plain theme that supplies every factory of the
' Extender, drawn simply: document/tool tabs with a close button, pane captions with close and auto-hide buttons,
' the auto-hide strip along the panel's edges, splitters, and the drag indicators.
' Use: DockPanel.Theme = New DockTheme.PlainTheme (before any content is shown).
Imports System.Drawing.Drawing2D
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>
''' Gives DockPanelSuite a plain theme. The constructor sets a default DockPanelSkin and points
''' every factory of the Extender at a new Factories object. Those factories build the simple
''' controls declared below: tabs, captions, the auto-hide strip and window, dock windows,
''' splitters, the drag outline and the indicators. The drag handler's DockIndicator is the
''' library's own. Under Mono, PlainStrip and PlainDockWindow share the fields EnMono and Activat:
''' PlainStrip raises activation for MDI documents, and PlainDockWindow lays the MdiClient over the
''' document area.
''' </summary>
Public Class PlainTheme
    Inherits ThemeBase

    Public Sub New()
        Skin = New DockPanelSkin
        With Extender
            .DockPaneStripFactory = New Factories
            .DockPaneCaptionFactory = New Factories
            .AutoHideStripFactory = New Factories
            .AutoHideWindowFactory = New Factories
            .DockWindowFactory = New Factories
            .DockPaneSplitterControlFactory = New Factories
            .WindowSplitterControlFactory = New Factories
            .DockIndicatorFactory = New Factories
            .DockOutlineFactory = New Factories
            .PaneIndicatorFactory = New Factories
            .PanelIndicatorFactory = New Factories
        End With
    End Sub

    Private Class Factories
        Implements DockPanelExtender.IDockPaneStripFactory, DockPanelExtender.IDockPaneCaptionFactory,
            DockPanelExtender.IAutoHideStripFactory, DockPanelExtender.IAutoHideWindowFactory,
            DockPanelExtender.IDockWindowFactory, DockPanelExtender.IDockPaneSplitterControlFactory,
            DockPanelExtender.IWindowSplitterControlFactory, DockPanelExtender.IDockIndicatorFactory,
            DockPanelExtender.IDockOutlineFactory, DockPanelExtender.IPaneIndicatorFactory,
            DockPanelExtender.IPanelIndicatorFactory

        Public Function CreateDockPaneStrip(pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
            Return New PlainStrip(pane)
        End Function
        Public Function CreateDockPaneCaption(pane As DockPane) As DockPaneCaptionBase Implements DockPanelExtender.IDockPaneCaptionFactory.CreateDockPaneCaption
            Return New PlainCaption(pane)
        End Function
        Public Function CreateAutoHideStrip(panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
            Return New PlainAutoHideStrip(panel)
        End Function
        Public Function CreateAutoHideWindow(panel As DockPanel) As DockPanel.AutoHideWindowControl Implements DockPanelExtender.IAutoHideWindowFactory.CreateAutoHideWindow
            Return New PlainAutoHideWindow(panel)
        End Function
        Public Function CreateDockWindow(dockPanel As DockPanel, dockState As DockState) As DockWindow Implements DockPanelExtender.IDockWindowFactory.CreateDockWindow
            Return New PlainDockWindow(dockPanel, dockState)
        End Function
        Public Function CreatePaneSplitter(pane As DockPane) As DockPane.SplitterControlBase Implements DockPanelExtender.IDockPaneSplitterControlFactory.CreateSplitterControl
            Return New PlainPaneSplitter(pane)
        End Function
        Public Function CreateWindowSplitter(host As ISplitterHost) As SplitterBase Implements DockPanelExtender.IWindowSplitterControlFactory.CreateSplitterControl
            Return New PlainWindowSplitter(host)
        End Function
        Public Function CreateDockIndicator(handler As DockPanel.DockDragHandler) As DockPanel.DockDragHandler.DockIndicator Implements DockPanelExtender.IDockIndicatorFactory.CreateDockIndicator
            Return New DockPanel.DockDragHandler.DockIndicator(handler)
        End Function
        Public Function CreateDockOutline() As DockOutlineBase Implements DockPanelExtender.IDockOutlineFactory.CreateDockOutline
            Return New PlainOutline
        End Function
        ''' <summary>
        ''' The theme argument is ignored, so the indicator draws only flat system-colour squares;
        ''' the DockPanelSuite theme packages build their pane indicator from the theme's images.
        ''' </summary>
        Public Function CreatePaneIndicator(theme As ThemeBase) As DockPanel.IPaneIndicator Implements DockPanelExtender.IPaneIndicatorFactory.CreatePaneIndicator
            Return New PlainPaneIndicator
        End Function
        ''' <summary>
        ''' The theme argument is ignored here as well, so the side indicator is a flat 24-pixel
        ''' square instead of the theme-supplied image that the DockPanelSuite theme packages draw.
        ''' </summary>
        Public Function CreatePanelIndicator(style As DockStyle, theme As ThemeBase) As DockPanel.IPanelIndicator Implements DockPanelExtender.IPanelIndicatorFactory.CreatePanelIndicator
            Return New PlainPanelIndicator(style)
        End Function
    End Class

    ' Small button drawn as a cross (close) or a bar (auto-hide).
    Private Class BotoPetit
        Inherits Control
        Private ReadOnly m_Creu As Boolean
        Public Sub New(creu As Boolean, nom As String)
            m_Creu = creu
            Name = nom
            AccessibleName = nom
            Size = New Size(16, 16)
            Cursor = Cursors.Hand
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.Control)
            Using p As New Pen(SystemColors.ControlText, 2)
                If m_Creu Then
                    e.Graphics.DrawLine(p, 4, 4, Width - 5, Height - 5)
                    e.Graphics.DrawLine(p, Width - 5, 4, 4, Height - 5)
                Else
                    e.Graphics.DrawRectangle(p, 4, 5, Width - 9, Height - 10)
                End If
            End Using
        End Sub
    End Class

    ' Tabs of a pane, left to right; the button on the right closes the active content.
    Private Class PlainStrip
        Inherits DockPaneStripBase

        Private ReadOnly m_Tancar As New BotoPetit(True, "Close")

        Public Sub New(pane As DockPane)
            MyBase.New(pane)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            Font = SystemFonts.MenuFont
            Controls.Add(m_Tancar)
            AddHandler m_Tancar.Click, Sub()
                                           If DockPane.ActiveContent IsNot Nothing AndAlso DockPane.ActiveContent.DockHandler.CloseButton Then DockPane.CloseActiveContent()
                                       End Sub
        End Sub

        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 10
        End Function

        Private Function Rectangles() As List(Of Rectangle)
            Dim l As New List(Of Rectangle)
            Dim x As Integer = 2
            For i As Integer = 0 To Tabs.Count - 1
                Dim w As Integer = TextRenderer.MeasureText(Tabs(i).Content.DockHandler.TabText, Font).Width + 16
                l.Add(New Rectangle(x, 2, w, Height - 2))
                x += w + 1
            Next
            Return l
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            m_Tancar.Location = New Point(Width - m_Tancar.Width - 3, (Height - m_Tancar.Height) \ 2)
            m_Tancar.Visible = Appearance = DockPane.AppearanceStyle.Document
            MyBase.OnLayout(e)
        End Sub

        Protected Overrides Sub OnSizeChanged(e As EventArgs)
            MyBase.OnSizeChanged(e)
            PerformLayout()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.Control)
            Dim r As List(Of Rectangle) = Rectangles()
            For i As Integer = 0 To Tabs.Count - 1
                Dim actiu As Boolean = Tabs(i).Content Is DockPane.ActiveContent
                Using b As New SolidBrush(If(actiu, SystemColors.Window, SystemColors.ControlLight))
                    e.Graphics.FillRectangle(b, r(i))
                End Using
                e.Graphics.DrawRectangle(SystemPens.ControlDark, r(i).X, r(i).Y, r(i).Width - 1, r(i).Height)
                TextRenderer.DrawText(e.Graphics, Tabs(i).Content.DockHandler.TabText, Font, r(i), SystemColors.ControlText,
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            Next
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, Height - 1, Width, Height - 1)
        End Sub

        Protected Overrides Function HitTest(point As Point) As Integer
            Dim r As List(Of Rectangle) = Rectangles()
            For i As Integer = 0 To r.Count - 1
                If r(i).Contains(point) Then Return i
            Next
            Return -1
        End Function

        Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
            Dim i As Integer = Tabs.IndexOf(tab)
            Return If(i < 0, Rectangle.Empty, Rectangles()(i))
        End Function

        Public Overrides Function GetOutline(index As Integer) As GraphicsPath
            Dim p As New GraphicsPath
            p.AddRectangle(RectangleToScreen(Rectangles()(index)))
            p.AddRectangle(DockPane.RectangleToScreen(DockPane.DisplayingRectangle))
            Return p
        End Function

        ' Under Mono a document brought to the front by its tab, or shown when another closes, raises no Activated as
        ' on Windows: it is activated here, and its Activated raised where Mono's MDI activation leaves it out.
        Protected Overrides Sub EnsureTabVisible(content As IDockContent)
            Invalidate()
            Dim f As Form = TryCast(content, Form)
            If Not PlainDockWindow.EnMono OrElse f Is Nothing OrElse f.MdiParent Is Nothing OrElse f Is PlainDockWindow.Activat Then Return
            f.Activate()
            If f IsNot PlainDockWindow.Activat Then GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {EventArgs.Empty})
        End Sub

        Protected Overrides Sub OnRefreshChanges()
            PerformLayout()
            Invalidate()
        End Sub
    End Class

    ' Caption of a tool window pane: its text, a button that toggles auto-hide and one that closes.
    Private Class PlainCaption
        Inherits DockPaneCaptionBase

        Private ReadOnly m_Tancar As New BotoPetit(True, "Close")
        Private ReadOnly m_Amagar As New BotoPetit(False, "AutoHide")

        Public Sub New(pane As DockPane)
            MyBase.New(pane)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            Font = SystemFonts.MenuFont
            Controls.Add(m_Tancar)
            Controls.Add(m_Amagar)
            AddHandler m_Tancar.Click, Sub()
                                           If DockPane.ActiveContent IsNot Nothing AndAlso DockPane.ActiveContent.DockHandler.CloseButton Then DockPane.CloseActiveContent()
                                       End Sub
            AddHandler m_Amagar.Click, Sub() DockPane.DockState = DockHelper.ToggleAutoHideState(DockPane.DockState)
        End Sub

        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 8
        End Function

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            m_Tancar.Location = New Point(Width - m_Tancar.Width - 2, (Height - m_Tancar.Height) \ 2)
            m_Amagar.Location = New Point(m_Tancar.Left - m_Amagar.Width - 2, m_Tancar.Top)
            m_Amagar.Visible = DockPane.DockState <> DockState.Float
            MyBase.OnLayout(e)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(If(DockPane.IsActivated, SystemColors.ActiveCaption, SystemColors.InactiveCaption))
            Dim r As New Rectangle(4, 0, m_Amagar.Left - 6, Height)
            TextRenderer.DrawText(e.Graphics, DockPane.CaptionText, Font, r,
                                  If(DockPane.IsActivated, SystemColors.ActiveCaptionText, SystemColors.InactiveCaptionText),
                                  TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
        End Sub

        Protected Overrides Sub OnRefreshChanges()
            PerformLayout()
            Invalidate()
        End Sub
    End Class

    ' Tabs of the auto-hidden windows along the panel's four edges; clicking one slides its window out.
    Private Class PlainAutoHideStrip
        Inherits AutoHideStripBase

        Private Shared ReadOnly Estats As DockState() = {DockState.DockTopAutoHide, DockState.DockBottomAutoHide, DockState.DockLeftAutoHide, DockState.DockRightAutoHide}

        Public Sub New(panel As DockPanel)
            MyBase.New(panel)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint, True)
            Font = SystemFonts.MenuFont
        End Sub

        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 8
        End Function

        Private Function Pestanyes() As List(Of KeyValuePair(Of Tab, Rectangle))
            Dim l As New List(Of KeyValuePair(Of Tab, Rectangle))
            For Each st As DockState In Estats
                Dim zona As Rectangle = GetTabStripRectangle(st)
                Dim vertical As Boolean = st = DockState.DockLeftAutoHide OrElse st = DockState.DockRightAutoHide
                Dim pos As Integer = If(vertical, zona.Top, zona.Left) + 2
                For Each p As Pane In GetPanes(st)
                    For Each t As Tab In p.AutoHideTabs
                        Dim w As Integer = TextRenderer.MeasureText(t.Content.DockHandler.TabText, Font).Width + 12
                        Dim r As Rectangle = If(vertical, New Rectangle(zona.Left, pos, zona.Width, w), New Rectangle(pos, zona.Top, w, zona.Height))
                        l.Add(New KeyValuePair(Of Tab, Rectangle)(t, r))
                        pos += w + 2
                    Next
                    pos += 6
                Next
            Next
            Return l
        End Function

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.ControlLight)
            Using f As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                For Each kv In Pestanyes()
                    Dim r As Rectangle = kv.Value
                    e.Graphics.FillRectangle(SystemBrushes.Control, r)
                    e.Graphics.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1)
                    Dim estat As GraphicsState = e.Graphics.Save()
                    If r.Height > r.Width Then
                        ' Side strips: the text runs downwards.
                        e.Graphics.TranslateTransform(r.Right, r.Top)
                        e.Graphics.RotateTransform(90)
                        r = New Rectangle(0, 0, r.Height, r.Width)
                    End If
                    e.Graphics.DrawString(kv.Key.Content.DockHandler.TabText, Font, SystemBrushes.ControlText, r, f)
                    e.Graphics.Restore(estat)
                Next
            End Using
        End Sub

        Protected Overrides Function HitTest(point As Point) As IDockContent
            For Each kv In Pestanyes()
                If kv.Value.Contains(point) Then Return kv.Key.Content
            Next
            Return Nothing
        End Function

        Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
            For Each kv In Pestanyes()
                If kv.Key Is tab Then Return kv.Value
            Next
            Return Rectangle.Empty
        End Function

        Protected Overrides Sub OnRefreshChanges()
            Invalidate()
        End Sub
    End Class

    ' With DocumentStyle DockingMdi the documents are MDI children of the panel's form, living in its MdiClient
    ' behind the panel, which lets them through by clipping its own window region; Mono does not clip child
    ' windows by region, so there the MdiClient is laid over the documents' content area instead, without scroll bars.
    Private Class PlainDockWindow
        Inherits DockWindow
        Friend Shared ReadOnly EnMono As Boolean = Type.GetType("Mono.Runtime") IsNot Nothing
        ' The document whose Activated was raised last (PlainStrip.EnsureTabVisible raises it for the one shown).
        Friend Shared Activat As Form

        Public Sub New(dockPanel As DockPanel, dockState As DockState)
            MyBase.New(dockPanel, dockState)
            If EnMono AndAlso dockState = DockState.Document Then AddHandler dockPanel.ContentAdded, AddressOf ContingutAfegit
        End Sub

        ' Mono's MDI child, once closed, disposes itself and then reads its MdiParent, which the panel has just
        ' cleared while taking the disposed document out: that handler is let go before the close goes on.
        Private Sub ContingutAfegit(sender As Object, e As DockContentEventArgs)
            Dim f As Form = TryCast(e.Content, Form)
            If f Is Nothing Then Return
            AddHandler f.FormClosing, AddressOf Tancant
            AddHandler f.Activated, Sub() Activat = f
        End Sub

        Private Shared Sub Tancant(sender As Object, e As FormClosingEventArgs)
            If e.Cancel OrElse DirectCast(sender, Form).MdiParent Is Nothing Then Return
            Dim clau As Object = GetType(Form).GetField("ClosedEvent", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic)?.GetValue(Nothing)
            Dim llista As ComponentModel.EventHandlerList = TryCast(GetType(ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(sender), ComponentModel.EventHandlerList)
            If clau Is Nothing OrElse llista Is Nothing OrElse llista(clau) Is Nothing Then Return
            For Each d As [Delegate] In llista(clau).GetInvocationList()
                If d.Target IsNot Nothing AndAlso d.Target.GetType.Name = "MdiWindowManager" Then llista.RemoveHandler(clau, d)
            Next
        End Sub

        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            MyBase.OnLayout(e)
            If EnMono AndAlso DockState = DockState.Document AndAlso DockPanel.DocumentStyle = DocumentStyle.DockingMdi Then PosarMdiClient()
        End Sub

        Private Sub PosarMdiClient()
            Dim f As Form = DockPanel.FindForm()
            If f Is Nothing OrElse Not f.IsMdiContainer Then Return
            Dim mdi As MdiClient = f.Controls.OfType(Of MdiClient).FirstOrDefault
            If mdi Is Nothing Then Return
            Dim r As Rectangle = Rectangle.Empty
            If Visible Then
                For Each p As DockPane In VisibleNestedPanes
                    Dim c As Rectangle = p.ClientRectangle
                    Dim strip As PlainStrip = p.Controls.OfType(Of PlainStrip).FirstOrDefault
                    If strip IsNot Nothing Then c = Rectangle.FromLTRB(c.Left, c.Top + strip.Height, c.Right, c.Bottom)
                    Dim ctl As Control = p
                    While ctl IsNot f AndAlso ctl IsNot Nothing
                        c.Offset(ctl.Location)
                        ctl = ctl.Parent
                    End While
                    r = If(r.IsEmpty, c, Rectangle.Union(r, c))
                Next
            End If
            mdi.Dock = DockStyle.None
            ' Mono's MdiClient shows scroll bars for the documents the panel parks off screen; its own flag stops that.
            Dim bloc As Reflection.FieldInfo = GetType(MdiClient).GetField("lock_sizing", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
            If bloc IsNot Nothing Then bloc.SetValue(mdi, True)
            Dim vora As Integer = (mdi.Width - mdi.ClientSize.Width) \ 2
            If Not r.IsEmpty Then r.Inflate(vora, vora)
            If mdi.Bounds <> r Then
                mdi.Bounds = r
                For Each p As DockPane In VisibleNestedPanes
                    p.PerformLayout()
                Next
            End If
            mdi.Visible = Not r.IsEmpty
            mdi.BringToFront()
            For Each c As Control In f.Controls.OfType(Of DockPanel.AutoHideWindowControl).ToList
                c.BringToFront()
            Next
        End Sub
    End Class

    Private Class PlainPaneSplitter
        Inherits DockPane.SplitterControlBase
        Public Sub New(pane As DockPane)
            MyBase.New(pane)
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.ControlDark)
        End Sub
    End Class

    Private Class PlainWindowSplitter
        Inherits SplitterBase
        Private ReadOnly m_Host As ISplitterHost
        Public Sub New(host As ISplitterHost)
            m_Host = host
        End Sub
        Protected Overrides ReadOnly Property SplitterSize As Integer
            Get
                Return If(m_Host.IsDockWindow, m_Host.DockPanel.Theme.Measures.SplitterSize, m_Host.DockPanel.Theme.Measures.AutoHideSplitterSize)
            End Get
        End Property
        Protected Overrides Sub StartDrag()
            m_Host.DockPanel.BeginDrag(m_Host, m_Host.DragControl.RectangleToScreen(Bounds))
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(SystemColors.ControlDark)
        End Sub
    End Class

    ' The drop target of a drag is kept by the base; nothing is drawn while dragging.
    Private Class PlainOutline
        Inherits DockOutlineBase
        Protected Overrides Sub OnShow()
        End Sub
        Protected Overrides Sub OnClose()
        End Sub
    End Class

    ' Drag target on one side of the panel.
    Private Class PlainPanelIndicator
        Inherits Control
        Implements DockPanel.IPanelIndicator

        Private ReadOnly m_Style As DockStyle
        Private m_Status As DockStyle = DockStyle.None

        Public Sub New(style As DockStyle)
            m_Style = style
            Size = New Size(24, 24)
            Visible = False
        End Sub

        Private Property Estat As DockStyle Implements DockPanel.IHitTest.Status
            Get
                Return m_Status
            End Get
            Set(value As DockStyle)
                m_Status = value
                Invalidate()
            End Set
        End Property

        Private Function Prova(pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
            Return If(Visible AndAlso RectangleToScreen(ClientRectangle).Contains(pt), m_Style, DockStyle.None)
        End Function

        Private Property Lloc As Point Implements DockPanel.IPanelIndicator.Location
            Get
                Return Location
            End Get
            Set(value As Point)
                Location = value
            End Set
        End Property

        Private Property Visible_ As Boolean Implements DockPanel.IPanelIndicator.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private ReadOnly Property Limits As Rectangle Implements DockPanel.IPanelIndicator.Bounds
            Get
                Return Bounds
            End Get
        End Property

        Private ReadOnly Property Ample As Integer Implements DockPanel.IPanelIndicator.Width
            Get
                Return Width
            End Get
        End Property

        Private ReadOnly Property Alt As Integer Implements DockPanel.IPanelIndicator.Height
            Get
                Return Height
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(If(m_Status = m_Style, SystemColors.Highlight, SystemColors.ControlDark))
        End Sub
    End Class

    ' Drag target over a pane: four sides and the centre (fill).
    Private Class PlainPaneIndicator
        Inherits Control
        Implements DockPanel.IPaneIndicator

        Private Const C As Integer = 24
        Private m_Status As DockStyle = DockStyle.None

        Public Sub New()
            Size = New Size(3 * C, 3 * C)
            Visible = False
        End Sub

        Private Function Zones() As Dictionary(Of DockStyle, Rectangle)
            Return New Dictionary(Of DockStyle, Rectangle) From {
                {DockStyle.Top, New Rectangle(C, 0, C, C)}, {DockStyle.Left, New Rectangle(0, C, C, C)},
                {DockStyle.Fill, New Rectangle(C, C, C, C)}, {DockStyle.Right, New Rectangle(2 * C, C, C, C)},
                {DockStyle.Bottom, New Rectangle(C, 2 * C, C, C)}}
        End Function

        Private Property Estat As DockStyle Implements DockPanel.IHitTest.Status
            Get
                Return m_Status
            End Get
            Set(value As DockStyle)
                m_Status = value
                Invalidate()
            End Set
        End Property

        Private Function Prova(pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
            If Not Visible Then Return DockStyle.None
            Dim p As Point = PointToClient(pt)
            For Each kv In Zones()
                If kv.Value.Contains(p) Then Return kv.Key
            Next
            Return DockStyle.None
        End Function

        Private Property Lloc As Point Implements DockPanel.IPaneIndicator.Location
            Get
                Return Location
            End Get
            Set(value As Point)
                Location = value
            End Set
        End Property

        Private Property Visible_ As Boolean Implements DockPanel.IPaneIndicator.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property

        Private ReadOnly Property Esquerra As Integer Implements DockPanel.IPaneIndicator.Left
            Get
                Return Left
            End Get
        End Property

        Private ReadOnly Property Dalt As Integer Implements DockPanel.IPaneIndicator.Top
            Get
                Return Top
            End Get
        End Property

        Private ReadOnly Property Dreta As Integer Implements DockPanel.IPaneIndicator.Right
            Get
                Return Right
            End Get
        End Property

        Private ReadOnly Property Baix As Integer Implements DockPanel.IPaneIndicator.Bottom
            Get
                Return Bottom
            End Get
        End Property

        Private ReadOnly Property Client As Rectangle Implements DockPanel.IPaneIndicator.ClientRectangle
            Get
                Return ClientRectangle
            End Get
        End Property

        Private ReadOnly Property Ample As Integer Implements DockPanel.IPaneIndicator.Width
            Get
                Return Width
            End Get
        End Property

        Private ReadOnly Property Alt As Integer Implements DockPanel.IPaneIndicator.Height
            Get
                Return Height
            End Get
        End Property

        Private ReadOnly Property Cami As GraphicsPath Implements DockPanel.IPaneIndicator.DisplayingGraphicsPath
            Get
                Dim p As New GraphicsPath
                For Each r As Rectangle In Zones().Values
                    p.AddRectangle(r)
                Next
                Return p
            End Get
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            For Each kv In Zones()
                e.Graphics.FillRectangle(If(kv.Key = m_Status, SystemBrushes.Highlight, SystemBrushes.ControlDark), kv.Value)
                e.Graphics.DrawRectangle(SystemPens.ControlLightLight, kv.Value.X, kv.Value.Y, kv.Value.Width - 1, kv.Value.Height - 1)
            Next
        End Sub
    End Class
    ' Finestra emergent de la tira d'ocultació automàtica: la 3.1.1 deixa al tema col·locar-hi la subfinestra.
    Private Class PlainAutoHideWindow
        Inherits DockPanel.AutoHideWindowControl
        Public Sub New(panel As DockPanel)
            MyBase.New(panel)
        End Sub
        Protected Overrides Sub OnLayout(e As LayoutEventArgs)
            DockPadding.All = 0
            Select Case DockState
                Case DockState.DockLeftAutoHide : DockPadding.Right = 2 : m_splitter.Dock = DockStyle.Right
                Case DockState.DockRightAutoHide : DockPadding.Left = 2 : m_splitter.Dock = DockStyle.Left
                Case DockState.DockTopAutoHide : DockPadding.Bottom = 2 : m_splitter.Dock = DockStyle.Bottom
                Case DockState.DockBottomAutoHide : DockPadding.Top = 2 : m_splitter.Dock = DockStyle.Top
            End Select
            Dim r As Rectangle = DisplayingRectangle
            For Each p As DockPane In Controls.OfType(Of DockPane)().ToList
                p.Bounds = If(p Is ActivePane, r, New Rectangle(-r.Width, r.Y, r.Width, r.Height))
            Next
            MyBase.OnLayout(e)
        End Sub
    End Class
End Class
