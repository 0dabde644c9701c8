' Stand-in for the Autodesk DWF Viewer ActiveX control as wrapped by AxImp (AxExpressViewerDll.AxCExpressViewerControl
' and its event classes): a plain WinForms control that loads the file it is given, draws a blank sheet, keeps the view,
' and raises the viewer's load, draw, mouse and key events from real input.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.AxExpressViewerDll

    Public Class HandledFlag
        Public Property State As Boolean
    End Class

    Public Class IAdViewerEvents_OnBeginDrawEvent
        Public pRect As Object
        Public nReason As Integer
        Public Sub New(pRect As Object, nReason As Integer)
            Me.pRect = pRect : Me.nReason = nReason
        End Sub
    End Class

    Public Class IAdViewerEvents_OnEndDrawEvent
        Public nReason As Integer
        Public Sub New(nReason As Integer)
            Me.nReason = nReason
        End Sub
    End Class

    Public Class IAdViewerEvents_OnBeginLoadItemEvent
        Public bstrItemType As String
        Public vData As Object
        Public Sub New(bstrItemType As String, vData As Object)
            Me.bstrItemType = bstrItemType : Me.vData = vData
        End Sub
    End Class

    Public Class IAdViewerEvents_OnEndLoadItemEvent
        Public bstrItemName As String
        Public vData As Object
        Public Sub New(bstrItemName As String, vData As Object)
            Me.bstrItemName = bstrItemName : Me.vData = vData
        End Sub
    End Class

    Public Class IAdViewerEvents_OnKeyDownEvent
        Public wChar As Integer
        Public Sub New(wChar As Integer)
            Me.wChar = wChar
        End Sub
    End Class

    Public Class IAdViewerEvents_OnKeyUpEvent
        Inherits IAdViewerEvents_OnKeyDownEvent
        Public Sub New(wChar As Integer)
            MyBase.New(wChar)
        End Sub
    End Class

    Public Class IAdViewerEvents_OnMouseEvent
        Public nButtons As Integer
        Public nX As Integer
        Public nY As Integer
        Public pHandled As New HandledFlag
        Public Sub New(nButtons As Integer, nX As Integer, nY As Integer)
            Me.nButtons = nButtons : Me.nX = nX : Me.nY = nY
        End Sub
    End Class

    Public Class IAdViewerEvents_OnLButtonDownEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class
    Public Class IAdViewerEvents_OnLButtonUpEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class
    Public Class IAdViewerEvents_OnLButtonDblClickEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class
    Public Class IAdViewerEvents_OnRButtonDownEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class
    Public Class IAdViewerEvents_OnRButtonUpEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class
    Public Class IAdViewerEvents_OnMButtonDownEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class
    Public Class IAdViewerEvents_OnMButtonUpEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class
    Public Class IAdViewerEvents_OnMouseMoveEvent : Inherits IAdViewerEvents_OnMouseEvent
        Public Sub New(b As Integer, x As Integer, y As Integer)
            MyBase.New(b, x, y)
        End Sub
    End Class

    Public Class AxCExpressViewerControl
        Inherits Control
        Implements ISupportInitialize

        ''' <summary>Draw reasons: 0 = repaint, 1 = the view changed.</summary>
        Private Const ReasonRepaint As Integer = 0, ReasonViewChanged As Integer = 1

        Public Event OnBeginDraw(sender As Object, e As IAdViewerEvents_OnBeginDrawEvent)
        Public Event OnEndDraw(sender As Object, e As IAdViewerEvents_OnEndDrawEvent)
        Public Event OnBeginLoadItem(sender As Object, e As IAdViewerEvents_OnBeginLoadItemEvent)
        Public Event OnEndLoadItem(sender As Object, e As IAdViewerEvents_OnEndLoadItemEvent)
        Public Shadows Event OnKeyDown(sender As Object, e As IAdViewerEvents_OnKeyDownEvent)
        Public Shadows Event OnKeyUp(sender As Object, e As IAdViewerEvents_OnKeyUpEvent)
        Public Shadows Event OnMouseMove(sender As Object, e As IAdViewerEvents_OnMouseMoveEvent)
        Public Event OnLButtonDown(sender As Object, e As IAdViewerEvents_OnLButtonDownEvent)
        Public Event OnLButtonUp(sender As Object, e As IAdViewerEvents_OnLButtonUpEvent)
        Public Event OnLButtonDblClick(sender As Object, e As IAdViewerEvents_OnLButtonDblClickEvent)
        Public Event OnRButtonDown(sender As Object, e As IAdViewerEvents_OnRButtonDownEvent)
        Public Event OnRButtonUp(sender As Object, e As IAdViewerEvents_OnRButtonUpEvent)
        Public Event OnMButtonDown(sender As Object, e As IAdViewerEvents_OnMButtonDownEvent)
        Public Event OnMButtonUp(sender As Object, e As IAdViewerEvents_OnMButtonUpEvent)

        Private ReadOnly m_Doc As ExpressViewerDocument
        Private m_SourcePath As String = ""
        Private m_Loaded As Boolean
        Private m_PendingLoad As Boolean
        Private m_ViewChanged As Boolean
        Private m_Mode As String = "SELECT"
        Private m_DragStart As Point?
        Private m_DragView As Double()

        Public Sub New()
            m_Doc = New ExpressViewerDocument(Me)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.Selectable Or ControlStyles.ResizeRedraw, True)
            BackColor = Color.White
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property DocumentHandler As Object
            Get
                Return m_Doc
            End Get
        End Property

        Public ReadOnly Property ECompositeViewer As ECompositeViewer.IAdECompositeViewer
            Get
                Return m_Doc
            End Get
        End Property

        Public ReadOnly Property Viewer As Object
            Get
                Return m_Doc
            End Get
        End Property

        ''' <summary>Setting a path loads that file (asynchronously, like the viewer); an empty path clears the viewer.</summary>
        Public Property SourcePath As String
            Get
                Return m_SourcePath
            End Get
            Set(value As String)
                m_Loaded = False
                m_PendingLoad = False
                If String.IsNullOrEmpty(value) Then
                    m_SourcePath = ""
                    Invalidate()
                    Return
                End If
                If Not File.Exists(value) Then
                    Throw New COMException("The system cannot find the file specified: " & value, &H80070002)
                End If
                Using fs = File.OpenRead(value)
                End Using
                m_SourcePath = value
                m_PendingLoad = True
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(AddressOf LoadSource))
            End Set
        End Property

        Protected Overrides Sub OnHandleCreated(e As EventArgs)
            MyBase.OnHandleCreated(e)
            If m_PendingLoad Then BeginInvoke(New MethodInvoker(AddressOf LoadSource))
        End Sub

        Private Sub LoadSource()
            If Not m_PendingLoad Then Return
            m_PendingLoad = False
            Dim sheet = Path.GetFileNameWithoutExtension(m_SourcePath)
            RaiseEvent OnBeginLoadItem(Me, New IAdViewerEvents_OnBeginLoadItemEvent("DOCUMENT", m_SourcePath))
            m_Doc.ReadLayers(m_SourcePath)
            RaiseEvent OnEndLoadItem(Me, New IAdViewerEvents_OnEndLoadItemEvent("DOCUMENT", m_SourcePath))
            RaiseEvent OnBeginLoadItem(Me, New IAdViewerEvents_OnBeginLoadItemEvent("SHEET", sheet))
            m_Loaded = True
            m_Doc.HomeView()
            RaiseEvent OnEndLoadItem(Me, New IAdViewerEvents_OnEndLoadItemEvent("SHEET", sheet))
            ViewChanged()
        End Sub

        Public Sub ExecuteCommand(bstrCommand As String)
            Dim cmd = CType(m_Doc.CommandList(bstrCommand), AdCommand)
            If Not cmd.Enabled Then Return
            Select Case cmd.Name
                Case "HOMEVIEW"
                    m_Doc.HomeView()
                    ViewChanged()
                Case "SELECTORTOOL"
                Case Else
                    m_Mode = cmd.Name
                    For Each c As AdCommand In m_Doc.CommandList
                        c.Toggled = (c Is cmd)
                    Next
            End Select
        End Sub

        ''' <summary>A new size shows another part of the sheet: the viewer reports it as a view change.</summary>
        Private Sub Control_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
            ViewChanged()
        End Sub

        Friend Sub ViewChanged()
            m_ViewChanged = True
            Invalidate()
        End Sub

        Friend Sub Render(g As Graphics, w As Integer, h As Integer)
            g.Clear(If(m_Loaded AndAlso m_Doc.PaperVisible, SystemColors.ControlDark, Color.White))
            If Not m_Loaded Then Return
            Dim paper = CType(m_Doc.Page, AdPage).Paper
            Dim a = m_Doc.ToScreen(0, paper.Height, w, h), b = m_Doc.ToScreen(paper.Width, 0, w, h)
            Dim r = RectangleF.FromLTRB(a.X, a.Y, b.X, b.Y)
            g.FillRectangle(Brushes.White, r)
            If m_Doc.PaperVisible Then g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
            m_Doc.DrawLayers(g, w, h)
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim reason = If(m_ViewChanged, ReasonViewChanged, ReasonRepaint)
            m_ViewChanged = False
            Dim c = e.ClipRectangle
            RaiseEvent OnBeginDraw(Me, New IAdViewerEvents_OnBeginDrawEvent(InterfaceShim.As("AdCommon.IAdRect", New AdRect(c.Left, c.Top, c.Right, c.Bottom)), reason))
            Render(e.Graphics, ClientSize.Width, ClientSize.Height)
            MyBase.OnPaint(e)
            RaiseEvent OnEndDraw(Me, New IAdViewerEvents_OnEndDrawEvent(reason))
        End Sub

        Private Shared Function Flags(b As MouseButtons) As Integer
            Return If((b And MouseButtons.Left) <> 0, 1, 0) Or If((b And MouseButtons.Right) <> 0, 2, 0) Or If((b And MouseButtons.Middle) <> 0, &H10, 0)
        End Function

        Private Sub Control_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
            Focus()
            Dim f = Flags(Control.MouseButtons)
            Select Case e.Button
                Case MouseButtons.Left
                    m_DragStart = e.Location
                    m_DragView = {m_Doc.ViewL, m_Doc.ViewB, m_Doc.ViewR, m_Doc.ViewT}
                    RaiseEvent OnLButtonDown(Me, New IAdViewerEvents_OnLButtonDownEvent(f, e.X, e.Y))
                Case MouseButtons.Right
                    RaiseEvent OnRButtonDown(Me, New IAdViewerEvents_OnRButtonDownEvent(f, e.X, e.Y))
                Case MouseButtons.Middle
                    RaiseEvent OnMButtonDown(Me, New IAdViewerEvents_OnMButtonDownEvent(f, e.X, e.Y))
            End Select
        End Sub

        Private Sub Control_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp
            Dim f = Flags(Control.MouseButtons)
            Select Case e.Button
                Case MouseButtons.Left
                    If m_Mode = "ZOOMRECT" AndAlso m_DragStart.HasValue AndAlso Math.Abs(e.X - m_DragStart.Value.X) > 3 AndAlso Math.Abs(e.Y - m_DragStart.Value.Y) > 3 Then
                        Dim x1, y1, x2, y2 As Double
                        m_Doc.ToPaper(m_DragStart.Value.X, m_DragStart.Value.Y, ClientSize.Width, ClientSize.Height, x1, y1)
                        m_Doc.ToPaper(e.X, e.Y, ClientSize.Width, ClientSize.Height, x2, y2)
                        m_Doc.SetView(x1, y1, x2, y2)
                    End If
                    m_DragStart = Nothing
                    RaiseEvent OnLButtonUp(Me, New IAdViewerEvents_OnLButtonUpEvent(f, e.X, e.Y))
                Case MouseButtons.Right
                    RaiseEvent OnRButtonUp(Me, New IAdViewerEvents_OnRButtonUpEvent(f, e.X, e.Y))
                Case MouseButtons.Middle
                    RaiseEvent OnMButtonUp(Me, New IAdViewerEvents_OnMButtonUpEvent(f, e.X, e.Y))
            End Select
        End Sub

        Private Sub Control_MouseMove(sender As Object, e As MouseEventArgs) Handles MyBase.MouseMove
            If m_Loaded AndAlso m_DragStart.HasValue AndAlso (e.Button And MouseButtons.Left) <> 0 Then
                Dim v = m_DragView, w = ClientSize.Width, h = ClientSize.Height
                Dim s = Math.Min(Math.Max(w, 1) / (v(2) - v(0)), Math.Max(h, 1) / (v(3) - v(1)))
                Dim dx = (e.X - m_DragStart.Value.X) / s, dy = (e.Y - m_DragStart.Value.Y) / s
                Select Case m_Mode
                    Case "PAN"
                        m_Doc.SetView(v(0) - dx, v(1) + dy, v(2) - dx, v(3) + dy)
                    Case "ZOOM"
                        Dim k = Math.Pow(2, (e.Y - m_DragStart.Value.Y) / 100.0)
                        Dim cx = (v(0) + v(2)) / 2, cy = (v(1) + v(3)) / 2
                        m_Doc.SetView(cx - (v(2) - v(0)) / 2 * k, cy - (v(3) - v(1)) / 2 * k, cx + (v(2) - v(0)) / 2 * k, cy + (v(3) - v(1)) / 2 * k)
                End Select
            End If
            RaiseEvent OnMouseMove(Me, New IAdViewerEvents_OnMouseMoveEvent(Flags(e.Button), e.X, e.Y))
        End Sub

        Private Sub Control_MouseWheel(sender As Object, e As MouseEventArgs) Handles MyBase.MouseWheel
            If Not m_Loaded Then Return
            Dim x, y As Double
            m_Doc.ToPaper(e.X, e.Y, ClientSize.Width, ClientSize.Height, x, y)
            Dim k = If(e.Delta > 0, 0.8, 1.25)
            m_Doc.SetView(x - (x - m_Doc.ViewL) * k, y - (y - m_Doc.ViewB) * k, x + (m_Doc.ViewR - x) * k, y + (m_Doc.ViewT - y) * k)
        End Sub

        Private Sub Control_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDoubleClick
            If e.Button = MouseButtons.Left Then RaiseEvent OnLButtonDblClick(Me, New IAdViewerEvents_OnLButtonDblClickEvent(Flags(e.Button), e.X, e.Y))
        End Sub

        Private Sub Control_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
            RaiseEvent OnKeyDown(Me, New IAdViewerEvents_OnKeyDownEvent(CInt(e.KeyCode)))
        End Sub

        Private Sub Control_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
            RaiseEvent OnKeyUp(Me, New IAdViewerEvents_OnKeyUpEvent(CInt(e.KeyCode)))
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace
