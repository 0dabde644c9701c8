' Stand-in for the program's Visual Studio 2015 style DockPanelSuite theme (VS2015TORTERIOTheme, built on the VS2015 theme
' package, not served) and for the ThemeVS2005/ThemeVS2003 theme packages. DockPanelSuite 3.1.1 ships no public theme and a
' DockPanel needs one: this is a plain theme that draws panes, captions, tabs, auto-hide tabs and the docking indicators.
Imports System.Drawing.Drawing2D

Namespace Global.WeifenLuo.WinFormsUI.ThemeVS2005
    Friend Module ThemeVS2005Namespace
    End Module
End Namespace

Namespace Global.WeifenLuo.WinFormsUI.ThemeVS2003
    Friend Module ThemeVS2003Namespace
    End Module
End Namespace

Namespace Global.WeifenLuo.WinFormsUI.Docking

    Public Class VS2015TORTERIOTheme
        Inherits ThemeBase

        Friend Shared ReadOnly Accent As Color = Color.FromArgb(0, 122, 204)
        Friend Shared ReadOnly Back As Color = Color.FromArgb(238, 238, 242)
        Friend Shared ReadOnly Border As Color = Color.FromArgb(204, 206, 219)

        Public Sub New()
            Skin = New DockPanelSkin()
            ColorPalette = New DockPanelColorPalette(New PlainPalette())
            Dim f As New PlainFactories()
            With Extender
                .DockPaneCaptionFactory = f
                .DockPaneStripFactory = f
                .AutoHideStripFactory = f
                .AutoHideWindowFactory = f
                .DockWindowFactory = f
                .WindowSplitterControlFactory = f
                .DockPaneSplitterControlFactory = f
                .DockIndicatorFactory = f
                .DockOutlineFactory = f
                .PaneIndicatorFactory = f
                .PanelIndicatorFactory = f
            End With
        End Sub

        Private Class PlainPalette
            Implements IPaletteFactory
            Public Sub Initialize(palette As DockPanelColorPalette) Implements IPaletteFactory.Initialize
                palette.MainWindowActive.Background = Back
                palette.AutoHideStripDefault.Background = Back
                palette.AutoHideStripDefault.Border = Border
                palette.AutoHideStripDefault.Text = Color.Black
                palette.ToolWindowCaptionActive.Background = Accent
                palette.ToolWindowCaptionActive.Text = Color.White
                palette.ToolWindowCaptionInactive.Background = Back
                palette.ToolWindowCaptionInactive.Text = Color.Black
                palette.TabSelectedActive.Background = Accent
                palette.TabSelectedActive.Text = Color.White
                palette.TabUnselected.Text = Color.Black
            End Sub
        End Class
    End Class

    Friend Class PlainFactories
        Implements DockPanelExtender.IDockPaneCaptionFactory, DockPanelExtender.IDockPaneStripFactory, DockPanelExtender.IAutoHideStripFactory,
            DockPanelExtender.IAutoHideWindowFactory, DockPanelExtender.IDockWindowFactory, DockPanelExtender.IWindowSplitterControlFactory,
            DockPanelExtender.IDockPaneSplitterControlFactory, DockPanelExtender.IDockIndicatorFactory, DockPanelExtender.IDockOutlineFactory,
            DockPanelExtender.IPaneIndicatorFactory, DockPanelExtender.IPanelIndicatorFactory

        Public Function CreateDockPaneCaption(pane As DockPane) As DockPaneCaptionBase Implements DockPanelExtender.IDockPaneCaptionFactory.CreateDockPaneCaption
            Return New PlainCaption(pane)
        End Function
        Public Function CreateDockPaneStrip(pane As DockPane) As DockPaneStripBase Implements DockPanelExtender.IDockPaneStripFactory.CreateDockPaneStrip
            Return New PlainPaneStrip(pane)
        End Function
        Public Function CreateAutoHideStrip(panel As DockPanel) As AutoHideStripBase Implements DockPanelExtender.IAutoHideStripFactory.CreateAutoHideStrip
            Return New PlainAutoHideStrip(panel)
        End Function
        Public Function CreateAutoHideWindow(panel As DockPanel) As DockPanel.AutoHideWindowControl Implements DockPanelExtender.IAutoHideWindowFactory.CreateAutoHideWindow
            Return New DockPanel.AutoHideWindowControl(panel)
        End Function
        Public Function CreateDockWindow(dockPanel As DockPanel, dockState As DockState) As DockWindow Implements DockPanelExtender.IDockWindowFactory.CreateDockWindow
            Return New PlainDockWindow(dockPanel, dockState)
        End Function
        Public Function CreateSplitterControl(host As ISplitterHost) As SplitterBase Implements DockPanelExtender.IWindowSplitterControlFactory.CreateSplitterControl
            Return New SplitterBase()
        End Function
        Public Function CreateSplitterControl(pane As DockPane) As DockPane.SplitterControlBase Implements DockPanelExtender.IDockPaneSplitterControlFactory.CreateSplitterControl
            Return New DockPane.SplitterControlBase(pane)
        End Function
        Public Function CreateDockIndicator(dockDragHandler As DockPanel.DockDragHandler) As DockPanel.DockDragHandler.DockIndicator Implements DockPanelExtender.IDockIndicatorFactory.CreateDockIndicator
            Return New DockPanel.DockDragHandler.DockIndicator(dockDragHandler)
        End Function
        Public Function CreateDockOutline() As DockOutlineBase Implements DockPanelExtender.IDockOutlineFactory.CreateDockOutline
            Return New PlainOutline()
        End Function
        Public Function CreatePaneIndicator(theme As ThemeBase) As DockPanel.IPaneIndicator Implements DockPanelExtender.IPaneIndicatorFactory.CreatePaneIndicator
            Return New PlainIndicator(DockStyle.None)
        End Function
        Public Function CreatePanelIndicator(style As DockStyle, theme As ThemeBase) As DockPanel.IPanelIndicator Implements DockPanelExtender.IPanelIndicatorFactory.CreatePanelIndicator
            Return New PlainIndicator(style)
        End Function
    End Class

    Friend Class PlainDockWindow
        Inherits DockWindow
        Public Sub New(dockPanel As DockPanel, dockState As DockState)
            MyBase.New(dockPanel, dockState)
        End Sub
    End Class

    ''' <summary>No outline is drawn while dragging; the indicators show where a window goes.</summary>
    Friend Class PlainOutline
        Inherits DockOutlineBase
        Protected Overrides Sub OnShow()
        End Sub
        Protected Overrides Sub OnClose()
        End Sub
    End Class

    ''' <summary>Caption of a tool window pane: its text on an accent (active) or grey bar, with a close cross.</summary>
    Friend Class PlainCaption
        Inherits DockPaneCaptionBase
        Public Sub New(pane As DockPane)
            MyBase.New(pane)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub
        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 8
        End Function
        Private ReadOnly Property CloseBounds As Rectangle
            Get
                Return New Rectangle(Width - Height, 0, Height, Height)
            End Get
        End Property
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim active = DockPane.IsActivated
            Dim fore = If(active, Color.White, Color.Black)
            e.Graphics.Clear(If(active, VS2015TORTERIOTheme.Accent, VS2015TORTERIOTheme.Back))
            TextRenderer.DrawText(e.Graphics, DockPane.CaptionText, Font, New Rectangle(4, 0, Width - Height - 4, Height), fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis)
            If DockPane.ActiveContent IsNot Nothing AndAlso DockPane.ActiveContent.DockHandler.CloseButton Then
                Dim r = CloseBounds
                r.Inflate(-Height \ 3, -Height \ 3)
                Using p As New Pen(fore, 1.5F)
                    e.Graphics.DrawLine(p, r.Left, r.Top, r.Right, r.Bottom)
                    e.Graphics.DrawLine(p, r.Left, r.Bottom, r.Right, r.Top)
                End Using
            End If
        End Sub
        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = MouseButtons.Left AndAlso CloseBounds.Contains(e.Location) AndAlso DockPane.ActiveContent IsNot Nothing AndAlso DockPane.ActiveContent.DockHandler.CloseButton Then DockPane.CloseActiveContent()
        End Sub
        Protected Overrides Sub OnRefreshChanges()
            Invalidate()
        End Sub
    End Class

    ''' <summary>Tabs of a pane laid out left to right; a tool window pane with a single window shows no tabs.</summary>
    Friend Class PlainPaneStrip
        Inherits DockPaneStripBase
        Public Sub New(pane As DockPane)
            MyBase.New(pane)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub
        Private Function TabRects() As List(Of KeyValuePair(Of Tab, Rectangle))
            Dim list As New List(Of KeyValuePair(Of Tab, Rectangle))
            Dim x = 0
            For Each t As Tab In Tabs
                Dim w = TextRenderer.MeasureText(t.Content.DockHandler.TabText, Font).Width + 16
                list.Add(New KeyValuePair(Of Tab, Rectangle)(t, New Rectangle(x, 0, w, Height)))
                x += w
            Next
            Return list
        End Function
        Protected Overrides Function MeasureHeight() As Integer
            If DockPane.Appearance = DockPane.AppearanceStyle.ToolWindow AndAlso Tabs.Count <= 1 Then Return 0
            Return Font.Height + 8
        End Function
        Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
            Return TabRects().FirstOrDefault(Function(kv) kv.Key Is tab).Value
        End Function
        Protected Overrides Function HitTest(point As Point) As Integer
            Dim rects = TabRects()
            Return rects.FindIndex(Function(kv) kv.Value.Contains(point))
        End Function
        Public Overrides Function GetOutline(index As Integer) As GraphicsPath
            Dim path As New GraphicsPath()
            Dim rects = TabRects()
            If index >= 0 AndAlso index < rects.Count Then path.AddRectangle(RectangleToScreen(rects(index).Value))
            Return path
        End Function
        Protected Overrides Sub EnsureTabVisible(content As IDockContent)
            Invalidate()
        End Sub
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(VS2015TORTERIOTheme.Back)
            For Each kv In TabRects()
                Dim selected = kv.Key.Content Is DockPane.ActiveContent
                If selected Then e.Graphics.FillRectangle(If(DockPane.IsActivated, New SolidBrush(VS2015TORTERIOTheme.Accent), Brushes.White), kv.Value)
                Dim fore = If(selected AndAlso DockPane.IsActivated, Color.White, Color.Black)
                TextRenderer.DrawText(e.Graphics, kv.Key.Content.DockHandler.TabText, Font, kv.Value, fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)
                e.Graphics.DrawLine(New Pen(VS2015TORTERIOTheme.Border), kv.Value.Right - 1, 2, kv.Value.Right - 1, kv.Value.Bottom - 2)
            Next
        End Sub
        Protected Overrides Sub OnRefreshChanges()
            Invalidate()
        End Sub
    End Class

    ''' <summary>Tabs of auto-hidden windows along the four edges of the dock panel.</summary>
    Friend Class PlainAutoHideStrip
        Inherits AutoHideStripBase
        Public Sub New(panel As DockPanel)
            MyBase.New(panel)
            SetStyle(ControlStyles.ResizeRedraw Or ControlStyles.OptimizedDoubleBuffer, True)
        End Sub
        Protected Overrides Function MeasureHeight() As Integer
            Return Font.Height + 8
        End Function
        ''' <summary>
        ''' The strip spans the whole dock panel and relies on its Region to leave the middle free; Mono ignores child
        ''' window regions, so the strip is kept behind the dock windows, which leave only the edges to it.
        ''' </summary>
        Protected Overrides Sub OnLayout(levent As LayoutEventArgs)
            MyBase.OnLayout(levent)
            If Parent IsNot Nothing AndAlso Parent.Controls.GetChildIndex(Me) <> Parent.Controls.Count - 1 Then SendToBack()
        End Sub
        Private Function TabRects() As List(Of KeyValuePair(Of Tab, Rectangle))
            Dim list As New List(Of KeyValuePair(Of Tab, Rectangle))
            Dim h = MeasureHeight()
            For Each side In {DockState.DockLeftAutoHide, DockState.DockRightAutoHide, DockState.DockTopAutoHide, DockState.DockBottomAutoHide}
                Dim vertical = side = DockState.DockLeftAutoHide OrElse side = DockState.DockRightAutoHide
                Dim pos = h
                For Each p As Pane In GetPanes(side)
                    For Each t As Tab In p.AutoHideTabs
                        Dim len = TextRenderer.MeasureText(t.Content.DockHandler.TabText, Font).Width + 16
                        Dim r As Rectangle
                        Select Case side
                            Case DockState.DockLeftAutoHide : r = New Rectangle(0, pos, h, len)
                            Case DockState.DockRightAutoHide : r = New Rectangle(Width - h, pos, h, len)
                            Case DockState.DockTopAutoHide : r = New Rectangle(pos, 0, len, h)
                            Case Else : r = New Rectangle(pos, Height - h, len, h)
                        End Select
                        list.Add(New KeyValuePair(Of Tab, Rectangle)(t, r))
                        pos += len
                    Next
                Next
            Next
            Return list
        End Function
        Protected Overrides Function GetTabBounds(tab As Tab) As Rectangle
            Return TabRects().FirstOrDefault(Function(kv) kv.Key Is tab).Value
        End Function
        Protected Overrides Function HitTest(point As Point) As IDockContent
            Dim hit = TabRects().FirstOrDefault(Function(kv) kv.Value.Contains(point))
            Return If(hit.Key Is Nothing, Nothing, hit.Key.Content)
        End Function
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.Clear(VS2015TORTERIOTheme.Back)
            Using vertical As New StringFormat(StringFormatFlags.DirectionVertical) With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                Using horizontal As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                    For Each kv In TabRects()
                        e.Graphics.DrawRectangle(New Pen(VS2015TORTERIOTheme.Border), kv.Value)
                        e.Graphics.DrawString(kv.Key.Content.DockHandler.TabText, Font, Brushes.Black, kv.Value, If(kv.Value.Height > kv.Value.Width, vertical, horizontal))
                    Next
                End Using
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' Docking target shown while dragging: a single square for a dock panel edge, or a cross of five squares
    ''' (top, left, fill, right, bottom) over a pane.
    ''' </summary>
    Friend Class PlainIndicator
        Inherits Control
        Implements DockPanel.IPaneIndicator, DockPanel.IPanelIndicator

        Private Const Cell As Integer = 25
        Private ReadOnly m_Style As DockStyle
        Private m_Status As DockStyle = DockStyle.None

        Public Sub New(style As DockStyle)
            m_Style = style
            Size = If(style = DockStyle.None, New Size(Cell * 3, Cell * 3), New Size(Cell, Cell))
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            If style = DockStyle.None Then Region = New Region(DisplayingGraphicsPath)
        End Sub

        Private Iterator Function Cells() As IEnumerable(Of KeyValuePair(Of DockStyle, Rectangle))
            If m_Style <> DockStyle.None Then
                Yield New KeyValuePair(Of DockStyle, Rectangle)(m_Style, New Rectangle(0, 0, Cell, Cell))
                Return
            End If
            Yield New KeyValuePair(Of DockStyle, Rectangle)(DockStyle.Top, New Rectangle(Cell, 0, Cell, Cell))
            Yield New KeyValuePair(Of DockStyle, Rectangle)(DockStyle.Left, New Rectangle(0, Cell, Cell, Cell))
            Yield New KeyValuePair(Of DockStyle, Rectangle)(DockStyle.Fill, New Rectangle(Cell, Cell, Cell, Cell))
            Yield New KeyValuePair(Of DockStyle, Rectangle)(DockStyle.Right, New Rectangle(Cell * 2, Cell, Cell, Cell))
            Yield New KeyValuePair(Of DockStyle, Rectangle)(DockStyle.Bottom, New Rectangle(Cell, Cell * 2, Cell, Cell))
        End Function

        Public ReadOnly Property DisplayingGraphicsPath As GraphicsPath Implements DockPanel.IPaneIndicator.DisplayingGraphicsPath
            Get
                Dim path As New GraphicsPath()
                For Each c In Cells()
                    path.AddRectangle(c.Value)
                Next
                Return path
            End Get
        End Property

        Public Function HitTest(pt As Point) As DockStyle Implements DockPanel.IHitTest.HitTest
            If Not Visible Then Return DockStyle.None
            Dim p = PointToClient(pt)
            Return Cells().FirstOrDefault(Function(c) c.Value.Contains(p)).Key
        End Function

        Public Property Status As DockStyle Implements DockPanel.IHitTest.Status
            Get
                Return m_Status
            End Get
            Set(value As DockStyle)
                m_Status = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            For Each c In Cells()
                Dim r = c.Value
                r.Inflate(-1, -1)
                e.Graphics.FillRectangle(If(c.Key = m_Status, New SolidBrush(VS2015TORTERIOTheme.Accent), Brushes.White), r)
                e.Graphics.DrawRectangle(Pens.Gray, r)
            Next
        End Sub

        Private ReadOnly Property IBottom As Integer Implements DockPanel.IPaneIndicator.Bottom
            Get
                Return Bottom
            End Get
        End Property
        Private ReadOnly Property ITop As Integer Implements DockPanel.IPaneIndicator.Top
            Get
                Return Top
            End Get
        End Property
        Private ReadOnly Property ILeft As Integer Implements DockPanel.IPaneIndicator.Left
            Get
                Return Left
            End Get
        End Property
        Private ReadOnly Property IRight As Integer Implements DockPanel.IPaneIndicator.Right
            Get
                Return Right
            End Get
        End Property
        Private ReadOnly Property IWidth As Integer Implements DockPanel.IPaneIndicator.Width, DockPanel.IPanelIndicator.Width
            Get
                Return Width
            End Get
        End Property
        Private ReadOnly Property IHeight As Integer Implements DockPanel.IPaneIndicator.Height, DockPanel.IPanelIndicator.Height
            Get
                Return Height
            End Get
        End Property
        Private ReadOnly Property IClientRectangle As Rectangle Implements DockPanel.IPaneIndicator.ClientRectangle
            Get
                Return ClientRectangle
            End Get
        End Property
        Private ReadOnly Property IBounds As Rectangle Implements DockPanel.IPanelIndicator.Bounds
            Get
                Return Bounds
            End Get
        End Property
        Private Property ILocation As Point Implements DockPanel.IPaneIndicator.Location, DockPanel.IPanelIndicator.Location
            Get
                Return Location
            End Get
            Set(value As Point)
                Location = value
            End Set
        End Property
        Private Property IVisible As Boolean Implements DockPanel.IPaneIndicator.Visible, DockPanel.IPanelIndicator.Visible
            Get
                Return Visible
            End Get
            Set(value As Boolean)
                Visible = value
            End Set
        End Property
    End Class
End Namespace
