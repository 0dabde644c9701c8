' Connects the embedded DWF viewer control to the drawing document of the current XML document.
' Viewer draw events request a redraw, and a short one-shot timer merges those requests into one
' pass. That pass pushes screen size, CAD extent, clip rectangle and rotation into the drawing
' document and then draws. ReadViewerCoords fills the shared fields tLLeft, tURight, ViewPClipRect
' and ViewPRotation, which InternalDrawGraphDoc reads. Resizing rebuilds the drawing surfaces and
' suspends drawing while the user drags, and left mouse up turns clicks and drags on the viewer
' into point or rectangle selections in CAD coordinates.
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.XMLStructure
Imports TORTERIO.My.Resources
Imports System.Runtime.InteropServices
Imports System.Diagnostics.CodeAnalysis
Imports TORTERIOResources.ControlInterfaces
Imports TORTERIOResources.ResourceKeys
Imports TORTERIO.Localization

Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Hides the viewer's own toolbars, bars and panes, leaves only the SELECT command active, and
    ''' switches off paper display, the built-in user interface and all hyperlink behaviour. Any
    ''' exception ends the remaining steps silently because of the outer empty Catch.
    ''' </summary>
    Private Sub InitViewerState()
        Try

            ' One-based index into the command collection. It advances once per enumerated
            ' command, so each command is matched to its name by position.
            Dim tComputeItem As Integer = 1
            Dim AdComm As AdCommon.IAdCollection = dwfMain.ECompositeViewer.Commands
            Try
                Dim tItemName As String = AdComm.ItemName(tComputeItem)
            Catch ex As Exception
                tComputeItem = 1
            End Try

            For Each command As AdCommon.IAdCommand In AdComm
                Select Case AdComm.ItemName(tComputeItem)
                    ' A command with an empty name is left unchanged.
                    Case String.Empty
                    Case "ANIMATIONBAR", "ANIMATIONBAND", "CANVASTITLE", "CANVASROLLOVER", "GRIDROLLOVER", "TOOLBAR"
                        command.Toggled = False
                        command.Visible = False
                    Case "DATAFRAMEUI", "DATAFRAME", "TILES", "GRAYSCALE", "PRINT", "HPIP", "STEERINGWHEEL"
                        command.Toggled = False
                        command.Visible = False
                    Case "BUZZSAWSAVE",
                        "REVIEWTOOLBAR",
                        "CANVASTOOLBAR",
                        "ANIMATIONTOOLBAR",
                        "CANVASPANEUI"
                        command.Toggled = False
                        command.Visible = False
                    ' The ribbon bar is the only command here that is also disabled, not just
                    ' hidden and untoggled.
                    Case "RIBBONBAR"
                        command.Toggled = False
                        command.Visible = False
                        command.Enabled = False
                    ' SELECT is the one command forced on, making selection the viewer's default
                    ' tool.
                    Case "SELECT"
                        command.Toggled = True
                        command.Enabled = True
                        command.Visible = True
                End Select
                tComputeItem = tComputeItem + 1
            Next command

            dwfMain.ECompositeViewer.PaperVisible = False

            dwfMain.ECompositeViewer.UserInterfaceEnabled = False
            dwfMain.ECompositeViewer.HyperlinksEnabled = False
            dwfMain.ECompositeViewer.HyperlinksHighlightingEnabled = False
            dwfMain.ECompositeViewer.HyperlinksSingleClickEnabled = False
            dwfMain.ECompositeViewer.HyperlinksTooltipsEnabled = False
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ViewerDoc_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
    End Sub
    ''' <summary>
    ''' Keeps the viewer one pixel smaller than the tool container's content panel and throws away
    ''' the drawing surfaces built for the old size.
    ''' </summary>
    Private Sub ViewerDoc_Resize(sender As Object, e As EventArgs) Handles Me.Resize

        dwfMain.Size = New Size(toolContainer.ContentPanel.Size.Width - 1, toolContainer.ContentPanel.Height - 1)

        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
            If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                ' The buffer is dropped so no draw uses a buffer of the old size. A new one is
                ' allocated only when the window is in Normal state, not when it is minimized or
                ' maximized.
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.BufGfx = Nothing
                ' Mono clips a CreateGraphics surface to the size it was made with: the next draw makes a new one.
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph = Nothing
                If Me.WindowState = FormWindowState.Normal Then
                    UpdateBufGfx()
                End If

                ' The next draw must not blit the stale buffer image; InternalDrawGraphDoc sets
                ' UseBuffer back to True when it draws.
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.UseBuffer = False
            End If
        Else
            'I should be avaible on the new Position (in the middle)
        End If

        ' The error label is centred horizontally, and its top edge sits at half the panel height.
        lblProjectError.Location = New Point(toolContainer.ContentPanel.Width / 2 - lblProjectError.Width / 2,
                                             toolContainer.ContentPanel.Height / 2)
        LayoutToolStripsInRow()

    End Sub

    ''' <summary>Mono's ToolStripPanel overlaps the designer's strips and hides a second row: each panel shows its visible strips side by side.</summary>
    Private Sub LayoutToolStripsInRow()
        ' Only runs on the Mono runtime; on other runtimes the designer layout is kept.
        If Type.GetType("Mono.Runtime") Is Nothing Then Return
        For Each panel In {toolContainer.TopToolStripPanel, toolContainer.BottomToolStripPanel}
            ' Each visible strip starts where the previous one ended, e.g. widths 100 and 80 put
            ' the strips at x = 0 and x = 100.
            Dim x = 0
            For Each ts In panel.Controls.OfType(Of ToolStrip)().Where(Function(t) t.Visible).ToList()
                ts.Location = New Point(x, 0)
                x += ts.Width
            Next
        Next
    End Sub

    ''' <summary>A strip shown after the last layout: it gets its own width back (Mono squeezes a hidden strip) and the row is laid out again.</summary>
    Private Sub tsLayersetting_VisibleChanged(sender As Object, e As EventArgs) Handles tsLayersetting.VisibleChanged
        tsLayersetting.Size = tsLayersetting.PreferredSize
        LayoutToolStripsInRow()
    End Sub

    ''' <summary>
    ''' Sets the drawing document's Suspended flag for the whole drag, so InternalDrawGraphDoc skips
    ''' drawing until ResizeEnd clears it.
    ''' </summary>
    Private Sub ViewerDoc_ResizeBegin(sender As Object, e As EventArgs) _
        Handles Me.ResizeBegin
        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
            If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Suspended = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears Suspended so later draw requests are carried out again; this handler does not request
    ''' a draw by itself.
    ''' </summary>
    Private Sub ViewerDoc_ResizeEnd(sender As Object, e As EventArgs) _
        Handles Me.ResizeEnd
        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
            If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Suspended = False
            End If
        End If
    End Sub


    ''' <summary>
    ''' Hides the viewer so the label, centred in the resize handler, is seen in its place.
    ''' </summary>
    Sub ProjectError()
        dwfMain.Visible = False
        lblProjectError.Visible = True
        lblProjectError.Text = "Fehler beim Projektladen!" '"Error while opening project!"
    End Sub

#Region "Draw ECW Image"
    ''' <summary>
    ''' Sets the clip of the shared back buffer before the viewer draws and hands that buffer to the
    ''' drawing document.
    ''' </summary>
    Private Sub dwfMain_OnBeginDraw(sender As Object, e As AxExpressViewerDll.IAdViewerEvents_OnBeginDrawEvent) _
        Handles dwfMain.OnBeginDraw
        Dim pRect As AdCommon.IAdRect = e.pRect
        Try
            ' For reason 2 the clip is the rectangle reported by the viewer, grown by 3 to the
            ' right and upward. For example, Left 10, Bottom 20, Right 110, Top 70 gives x 10, y
            ' 20, width 103, height 53.
            If e.nReason = 2 Then
                Dim DrawPage As New RectangleF(pRect.Left, pRect.Bottom, pRect.Right + 3 - pRect.Left, pRect.Top + 3 - pRect.Bottom)
                Dim usedRegion As New Region(DrawPage)
                pBufGfx.Graphics.Clip = usedRegion
            ElseIf Not pBufGfx Is Nothing Then
                ' For any other reason, with a buffer present, the clip covers the whole control
                ' starting at (1,1).
                Dim DrawPage As New Region(New RectangleF(1, 1, dwfMain.Width, dwfMain.Height))
                pBufGfx.Graphics.Clip = DrawPage
            End If

            If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.BufGfx = pBufGfx
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Turns finished viewer draws into redraw requests. Nothing happens while the form shuts down,
    ''' a drop is handled or an item loads, or when called off the UI thread or with the viewer
    ''' hidden.
    ''' </summary>
    Private Sub dwfMain_OnEndDraw(sender As Object, e As AxExpressViewerDll.IAdViewerEvents_OnEndDrawEvent) _
        Handles dwfMain.OnEndDraw
        If Not pFormShuttingDown AndAlso Not pDropEvent AndAlso Not pItemLoading Then 'Eigentlich nur bei Form.Drop als pre-action
            If Not dwfMain.InvokeRequired Then
                If dwfMain.Visible Then
                    ' Reason 0 asks for a full redraw; reason 2 asks for a draw without the Redraw
                    ' flag.
                    If e.nReason = 0 Then 'Wenn es notwendig ist ECW Rendern dann gleichzeitig GDoc updaten
                        If timDWFRefresh.Enabled Then
                            timDWFRefresh.Tag = False
                        End If
                        DrawGraphdoc(True, 10)
                    ElseIf e.nReason = 1 Then
                        ' Reason 1 first rereads the visible CAD extent; ReadViewerCoords then
                        ' requests the draw itself.
                        ReadViewerCoords()
                    ElseIf e.nReason = 2 Then
                        If timDWFRefresh.Enabled Then
                            timDWFRefresh.Tag = False
                        End If
                        DrawGraphdoc(False, 10)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Converts the viewer's visible screen area into a CAD extent (tLLeft, tURight). When a layout
    ''' viewport exists, it also builds the viewport's clip rectangle and rotation. It ends by
    ''' scheduling a redraw, and pInFunctionReadOut stays True only while it runs.
    ''' </summary>
    Private Sub ReadViewerCoords()
        pInFunctionReadOut = True
        Try
            Dim tCoord() As Double
            Dim tPointX As Double
            Dim tPointY As Double
            Dim tPointZ As Double
            ReDim tCoord(2)
            Dim tPoint(2) As Double
            ' While an item is still being finished loading, no coordinates are read and no draw
            ' is requested.
            If Not pInFunctionEndLoadItem Then
                Do
                Loop While pInFunctionEndLoadItem And Not pDropEvent

                ' The viewer's document handler is fetched once and cached for later calls.
                If pDWFViewer Is Nothing Then pDWFViewer = dwfMain.DocumentHandler
                ' A missing XML document counts as having no viewport.
                If Not If(XMLDocument.XMLDoc.CurrentXMLDoc?.IsViewportAviable, False) Then
                    ViewPClipRect = Nothing
                    ViewPRotation = 0
                    ' Without a viewport, the pixels one inside the lower-left and upper-right
                    ' corners are converted directly; the results are read back from tPoint(0) and
                    ' tPoint(1).
                    tCoord(0) = 1
                    tCoord(1) = dwfMain.Height - 1
                    pDWFViewer.TransformPointC(2, tCoord(0), 0, tPoint(0))
                    tLLeft.X = tPoint(0)
                    tLLeft.Y = tPoint(1)

                    tCoord(0) = dwfMain.Width - 1
                    tCoord(1) = 1
                    pDWFViewer.TransformPointC(2, tCoord(0), 0, tPoint(0))
                    tURight.X = tPoint(0)
                    tURight.Y = tPoint(1)

                Else
                    Dim tVP As TORTERIOAcadViewport
                    ' Only the first viewport of the collection is used.
                    tVP = CType(XMLDocument.XMLDoc.CurrentXMLDoc.ViewPortCol.Item(1), TORTERIOAcadViewport)
                    ReDim ViewPClipRect(1)
                    tCoord(0) = 0
                    tCoord(1) = dwfMain.Height
                    ' Belege die untere linke Seite für Autocad mit einer Point
                    pDWFViewer.TransformPointC(2, tCoord(0), 0, tPoint(0))
                    tPointX = tPoint(0)
                    tPointY = tPoint(1)
                    ' Paper to model: (paper - PaperLL) / Scaling + ModelLL. For example, paper x
                    ' 150, PaperLL.x 50, ScalingX 2 and ModelLL.x 1000 give 75 - 25 + 1000 = 1050.
                    ' The "/ 1" and "* 1" leave ModelLL unchanged.
                    tLLeft.X = ((tPointX / tVP.ScalingX) - tVP.PaperLL.x / tVP.ScalingX) + (tVP.ModelLL.x / 1)
                    tLLeft.Y = ((tPointY / tVP.ScalingY) - tVP.PaperLL.y / tVP.ScalingY) + (tVP.ModelLL.y / 1)
                    tCoord(0) = dwfMain.Width
                    tCoord(1) = 0

                    ' Belege die Obere Rechte Seite für Autocad mit einer Punkt Values

                    pDWFViewer.TransformPointC(2, tCoord(0), 0, tPoint(0))
                    tPointX = tPoint(0)
                    tPointY = tPoint(1)
                    tURight.X = ((tPointX / tVP.ScalingX) - tVP.PaperLL.x / tVP.ScalingX) + (tVP.ModelLL.x * 1)
                    tURight.Y = ((tPointY / tVP.ScalingY) - tVP.PaperLL.y / tVP.ScalingY) + (tVP.ModelLL.y * 1)

                    Dim tTopLeft As New TORTERIOPoint
                    Dim tLowerRight As New TORTERIOPoint
                    ViewPRotation = tVP.Rotation

                    ' The viewport's paper corners are converted into the viewer's other
                    ' coordinate space to form the two-point clip rectangle used by the drawing
                    ' document.
                    tTopLeft.X = 0 + tVP.PaperLL.x
                    tTopLeft.Y = 0 + tVP.PaperLL.y

                    pDWFViewer.TransformPoint2(0, tTopLeft.X, tTopLeft.Y, 0, 2, tPointX, tPointY, tPointZ)
                    tTopLeft.X = tPointX
                    tTopLeft.Y = tPointY
                    tLowerRight.X = tVP.PaperUR.x
                    tLowerRight.Y = tVP.PaperUR.y

                    pDWFViewer.TransformPoint2(0, tLowerRight.X, tLowerRight.Y, 0, 2, tPointX, tPointY, tPointZ)
                    tLowerRight.X = tPointX
                    tLowerRight.Y = tPointY

                    ViewPClipRect(0) = tTopLeft
                    ViewPClipRect(1) = tLowerRight
                End If
                ' Called with the default arguments, so the timer draws with Redraw = True.
                DrawGraphdoc()
            End If
        Catch ex As Exception

        End Try

        ' Reached even after an exception, because the Catch swallows it.
        pInFunctionReadOut = False
    End Sub
    Private Sub timCMDActiveRedraw(state As Object)
    End Sub


    ''' <summary>
    ''' One-shot: the timer stops on its first tick, so each DrawGraphdoc call leads to at most one
    ''' draw. Nothing is drawn while printing or while the viewer or document is missing.
    ''' </summary>
    Private Sub timDWFRefresh_Tick(sender As Object, e As EventArgs) Handles timDWFRefresh.Tick
        timDWFRefresh.Stop()
        If dwfMain.Visible AndAlso
            Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso
            Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing AndAlso
             Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.IsPrinting Then
            ' The Tag holds the Redraw flag of the most recent DrawGraphdoc call.
            InternalDrawGraphDoc(timDWFRefresh.Tag)
        End If
    End Sub
    ''' <summary>
    ''' Restarting the timer on each call merges quick requests. For example, DrawGraphdoc(True) and
    ''' then DrawGraphdoc(False) 5 ms later give a single draw with False, Tick ms after the second
    ''' call.
    ''' </summary>
    Sub DrawGraphdoc(Optional ByVal Redraw As Boolean = True, Optional Tick As Integer = 10)
        timDWFRefresh.Tag = Redraw
        timDWFRefresh.Stop()
        timDWFRefresh.Interval = Tick
        timDWFRefresh.Start()
    End Sub

    ''' <summary>
    ''' Pushes the current view state into the drawing document and draws it. The flag makes a
    ''' nested call return at once, and it is cleared at the end even if an exception is swallowed.
    ''' </summary>
    Private Sub InternalDrawGraphDoc(Optional ByVal Redraw As Boolean = True)
        'Einzige Stelle wo die ClipsRects gesetzt werden dürfen 
        If pInInternalDrawGraphdoc Then Exit Sub
        pInInternalDrawGraphdoc = True
        Try

            If (Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing) AndAlso
                (Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing) AndAlso
                (XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Suspended = False) AndAlso
                toolContainer.Visible Then
                With XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc
                    ' The graphics surface is created lazily, which restores it after the resize
                    ' handler set it to Nothing.
                    If .Graph Is Nothing Then
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph = dwfMain.CreateGraphics
                    End If

                    ' If the buffered image is usable or was in use, the state is switched to draw
                    ' without the buffer and only the viewer is repainted. The drawing document is
                    ' not drawn in this pass.
                    If .BufferImageState = TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.BufferImageStateEnum.AktKoord_outdated_BufferImage_correct Or .BufferImageState = TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.BufferImageStateEnum.use_actual_Koord_draw_with_Buffer Then

                        .BufferImageState = TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.BufferImageStateEnum.use_actual_Koord_draw_without_buffer  'Sperre auf am End of freigeben
                        dwfMain.Refresh()
                    Else
                        ' On a pass that finds the without-buffer state, the state moves on to
                        ' AktKoord_outdated_BufferImage_correct before drawing.
                        If .BufferImageState = TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.BufferImageStateEnum.use_actual_Koord_draw_without_buffer Then .BufferImageState = TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.BufferImageStateEnum.AktKoord_outdated_BufferImage_correct
                        .ControlWndHandle = Me.Handle
                        If Not Me.ParentForm Is Nothing Then
                            .MainWndHandle = Me.ParentForm.Handle
                        End If
                        .GraphEditmode = My.Settings.as_GraphEditMode
                        .UseBuffer = True

                        ' Screen extent is the full control in pixels, and the CAD extent is the
                        ' one last computed by ReadViewerCoords, so both describe the same area.
                        .SetViewPortScreen(New PointF(0, 0), New PointF(dwfMain.Width, dwfMain.Height))
                        .SetViewPortCAD(tLLeft, tURight)
                        .ClipRect = ViewPClipRect
                        .Rotation = ViewPRotation

                        If XMLDocument.XMLDoc.CurrentXMLDoc.IsViewportAviable Then
                            Dim tVP As TORTERIOAcadViewport
                            tVP = CType(XMLDocument.XMLDoc.CurrentXMLDoc.ViewPortCol.Item(1), TORTERIOAcadViewport)
                            Dim td1 As Double
                            Dim td2 As Double
                            Dim td3 As Double
                            Dim tDWFViewer As EPlotViewer.IAdPageViewer2 = dwfMain.DocumentHandler
                            Dim tPCVR As TORTERIOAcadVPPoint
                            Dim tCVR As TORTERIOPoint
                            ' The value left for Draw is the viewport's paper rotation point
                            ' converted by the viewer, which replaces the earlier model-based
                            ' value.
                            tPCVR = CType(XMLDocument.XMLDoc.CurrentXMLDoc.ViewPortCol.Item(1), TORTERIOAcadViewport).RotationNullPoint
                            tCVR = CType(XMLDocument.XMLDoc.CurrentXMLDoc.ViewPortCol.Item(1), TORTERIOAcadViewport).RotationNullPointPaper

                            Dim tCPR As New TORTERIOPoint(tPCVR.x, tPCVR.y)  'RotationNullPoint in Geo Layout
                            .RotationNullPointCalc = TORTERIOPoint.FromPointF(.TransformPoint(tCPR))

                            tDWFViewer.TransformPoint2(0, tCVR.X, tCVR.Y, 0, 2, td1, td2, td3)
                            .RotationNullPointCalc = New TORTERIOPoint(td1, td2)  'RotationNullPoint in DWFPoint
                        End If
                        .Draw(Redraw)
                        ' Refreshes the coordinates shown in the tool container and status bar
                        ' after the draw.
                        SetViewInternal()    'coords in ToolCont,/sb setzen
                    End If
                End With
            End If
        Catch ex As Exception

        End Try
        pInInternalDrawGraphdoc = False
    End Sub


#End Region


    ''' <summary>
    ''' Replaces the back buffer with one sized to the viewer's current client area. The
    ''' buffered-graphics context is fetched once, and the new buffer is shared with the drawing
    ''' document.
    ''' </summary>
    Private Sub UpdateBufGfx()
        Try
            If Not pBufGfx Is Nothing Then
                pBufGfx.Dispose()
                pBufGfx = Nothing
            End If
            If pContext Is Nothing Then
                pContext = BufferedGraphicsManager.Current
            End If
            pBufGfx = pContext.Allocate(dwfMain.CreateGraphics, New Rectangle(0, 0, dwfMain.Width, dwfMain.Height))
            XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.BufGfx = pBufGfx
        Catch e As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Remembers the press position in control pixels for the drag test on button up.
    ''' </summary>
    Private Sub dwfMain_OnLButtonDown(sender As Object, e As AxExpressViewerDll.IAdViewerEvents_OnLButtonDownEvent) Handles dwfMain.OnLButtonDown
        pMouseDownPoint = New Point(e.nX, e.nY)
    End Sub

    Private Sub dwfMain_OnLButtonUp(sender As Object, e As AxExpressViewerDll.IAdViewerEvents_OnLButtonUpEvent) Handles dwfMain.OnLButtonUp
        ' Width and height can be negative when the drag goes left or up, so the tests compare
        ' absolute values.
        Dim rect As RectangleF = New RectangleF(pMouseDownPoint.X, pMouseDownPoint.Y, e.nX - pMouseDownPoint.X, e.nY - pMouseDownPoint.Y)
        Dim fMouseUp As Boolean = False
        ' With the pan tool, moving less than 7 px on both axes still counts as a click. For
        ' example, down at (100,100) and up at (104,97) gives 4 by -3, which is a click.
        If tsbPan.Checked AndAlso Math.Abs(rect.Width) < 7 AndAlso Math.Abs(rect.Height) < 7 Then
            fMouseUp = True
        End If

        If tsbSelect.Checked OrElse fMouseUp Then
            If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
                If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                    With XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc
                        Dim extent As PointF() = Nothing
                        Dim pkts As TORTERIOPoint() = Nothing
                        If Not .CMDActive Then

                            ' Outside a running command, a drag above 13 px on either axis becomes
                            ' a rectangle selection. Its four screen corners are converted to CAD
                            ' with rotation, and the selection menu is shown unless in deselect
                            ' mode. Smaller moves in select mode fall through to a point click.
                            If (Math.Abs(rect.Width) > 13 OrElse Math.Abs(rect.Height) > 13) Then
                                ReDim extent(3)
                                extent(0) = New PointF(pMouseDownPoint.X, pMouseDownPoint.Y)
                                extent(1) = New PointF(e.nX, pMouseDownPoint.Y)
                                extent(2) = New PointF(e.nX, e.nY)
                                extent(3) = New PointF(pMouseDownPoint.X, e.nY)
                                pkts = .TransformPointCAD_WithRotation(extent)
                                .MouseSelectRectangle(pkts, pDeselectMode)
                                If pDeselectMode Then GoTo SetClickDelay
                                ShowSelectionContextMenu(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc, e.nX, e.nY, .SelectionMode)
                                GoTo SetClickDelay
                            End If
                        End If
                        Dim pts As New TORTERIOPoint(e.nX, e.nY)

                        ' With a viewport clip rectangle, the click point is rotated by the
                        ' negative view rotation around the clip rectangle's centre, so it lands
                        ' in unrotated CAD space.
                        If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect IsNot Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(0) IsNot Nothing Then

                            Dim uClipRect(1) As TORTERIOPoint
                            uClipRect(0) = New TORTERIOPoint(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(0).X,
                                                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(0).Y)  'oben links  untere Teil
                            uClipRect(1) = New TORTERIOPoint(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(1).X,
                                                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(1).Y)  'unten rechts  rechtes Teil

                            'Zur Berechnung des Mittelpunktes der Darstellung
                            Dim CPoint As New TORTERIOPoint
                            ' Midpoint of the two clip corners. For example, (0,100) and (200,0)
                            ' give X 0 + 100 = 100 and Y 0 + 50 = 50.
                            CPoint.X = ((uClipRect(0).X) + ((uClipRect(1).X - uClipRect(0).X) / 2))
                            CPoint.Y = uClipRect(1).Y + (((uClipRect(0).Y) - uClipRect(1).Y) / 2)
                            Dim DP As TORTERIOPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPointCAD(CPoint)

                            Dim MCP As TORTERIOPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPointCAD(New PointF(e.nX, e.nY))
                            Dim Rot As Double = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Rotation
                            Dim RotAngle As Double = TORTERIO.TORTERIO2DEngine.Math.Math.AngleFromXAxis(DP, MCP)
                            pts = TORTERIO.TORTERIO2DEngine.Math.Math.RotateVector(DP, MCP, -Rot)

                            XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.MouseClick(pts, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0,
                                                                              e.nX, e.nY, 0), pDeselectMode)
                        Else
                            ' Without a clip rectangle, the click is converted straight to CAD
                            ' coordinates.
                            XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.MouseClick(
                                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPointCAD(New PointF(e.nX, e.nY)),
                                New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, e.nX, e.nY, 0), pDeselectMode)
                        End If
                    End With
                End If
            End If
        End If
SetClickDelay:
        ' The click-delay timer is started only when the pointer moved between press and release;
        ' a click in place leaves it off.
        timMouseClickDelay.Enabled = pMouseDownPoint.X <> e.nX OrElse pMouseDownPoint.Y <> e.nY
    End Sub
End Class
