' Zooms the plan viewer onto a graphic element, shows and parses the display scale in the combo
' box, opens the print window and adds an IFC 3D viewer next to the 2D viewer. Each zoom path
' builds a rectangle in drawing coordinates, hands it to SetView and then redraws through
' DrawGraphdoc. For the display scale, OnDisplayScaleChanged writes the text while pDropEvent
' blocks the selection handler. GotFocus saves the old text in Tag, and LostFocus compares it and
' calls SetDisplayScale, which parses the text into SetViewFromDisplayScale. For IFC,
' IFC_ImplementViewerUI builds the viewer and split container before IFC_OnEndLoadDrawing looks
' for .ifc/.ifczip files next to the drawing, and OnIfcLoadCompleted reacts once loading has
' finished.
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.XMLStructure
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports System.Drawing.Printing
Imports TORTERIO.Localization
Imports System.Text.RegularExpressions
Imports System.IO
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports System.Drawing.Drawing2D
Imports TORTERIO.TORTERIO2DEngine.TORTERIOIfc
Imports System.Windows.Media.Imaging
Imports Xbim.IO
Imports Xbim.Presentation.ModelGeomInfo
Imports Xbim.Viewer.Config
Imports Xbim.Presentation


Imports Xbim.Ifc
Imports Xbim.ModelGeometry.Scene
Imports Xbim.Common.Geometry
Imports Xbim.Common
Imports Xbim.Ifc4.Interfaces
Imports Xbim.Geometry.Engine.Interop


''' <summary>
''' Grundfenster für die Pläne
''' </summary>
Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    ''' <summary>
    ''' Rejiziert das Element im aktuellen DWF und zoomt darauf
    ''' </summary>
    ''' <param name="Base">ISHGBase</param>
    Public Sub ZoomOnElement(Base As ISHGBase, viewDistance As Double)

        ' Precondition: the element must belong to the graph document of the current XML document,
        ' otherwise the method throws before the window or view is touched.
        If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Equals(Base.Document) Then
            Throw New InvalidOperationException("Element muß sich im aktuellen Plan befinden!")
        End If


        ' Brings this window to the front and lets pending window messages run, so the view change
        ' below goes to an active, laid-out viewer.
        Activate()
        Application.DoEvents()

        Dim dwf = CType(dwfMain.DocumentHandler, EPlotViewer.IAdPageViewer2)

        ' Types are matched by their Name string, so an element counts as a polyline only when its
        ' runtime type name equals ISHGPolyLine's; anything else goes to the icon test or the
        ' generic point branch.
        If Base.GetType.Name = GetType(ISHGPolyLine).Name Then

            Dim Size As RectangleF = DirectCast(Base, ISHGPolyLine).GetBounds
            Dim vp1 As New TORTERIOPoint(Size.X, Size.Y)
            Dim vp2 As New TORTERIOPoint(Size.X + Size.Width, Size.Y + Size.Height)
            ' A viewDistance of -1 pads by half the bounds on every side, so the view is twice the
            ' element's size: bounds (0,0) 10x4 become (-5,-2)-(15,6). Any other value pads every
            ' side by that fixed amount.
            If viewDistance = -1 Then
                vp1.X -= Size.Width * 0.5
                vp1.Y -= Size.Height * 0.5
                vp2.X += Size.Width * 0.5
                vp2.Y += Size.Height * 0.5
            Else
                vp1.X -= viewDistance
                vp1.Y -= viewDistance
                vp2.X += viewDistance
                vp2.Y += viewDistance
            End If

            If XMLDocument.XMLDoc.CurrentXMLDoc.IsViewportAviable Then
                Dim vpo As TORTERIOAcadViewport = XMLDocument.XMLDoc.CurrentXMLDoc.ViewPort(1)
                'Drehpunkt des Viewports holen
                Dim viewCenter As New TORTERIOPoint(vpo.RotationNullPoint.x, vpo.RotationNullPoint.y)


                ' SetView gets the lower-left corner first, so these branches swap coordinates
                ' until the first pair holds the minimums. If the width or height is zero, none of
                ' them matches and only the redraw at the end runs.
                If vp1.X < vp2.X AndAlso vp1.Y < vp2.Y Then
                    SetView(vp1.X, vp1.Y, vp2.X, vp2.Y, 0)
                ElseIf vp1.X > vp2.X AndAlso vp1.Y < vp2.Y Then
                    SetView(vp2.X, vp1.Y, vp1.X, vp2.Y, 0)
                ElseIf vp1.X < vp2.X AndAlso vp1.Y > vp2.Y Then
                    SetView(vp1.X, vp2.Y, vp2.X, vp1.Y, 0)
                ElseIf vp1.X > vp2.X AndAlso vp1.Y > vp2.Y Then
                    SetView(vp2.X, vp2.Y, vp1.X, vp1.Y, 0)
                End If

            Else
                ' Without a viewport the corners go to SetView as computed.
                SetView(vp1.X, vp1.Y, vp2.X, vp2.Y, 0)
            End If

        ElseIf Base.GetType.Name = GetType(ISHGIcon).Name Then
            Dim icon As ISHGIcon = DirectCast(Base, ISHGIcon)
            ' The icon's view size starts at Width x Height, is multiplied by Scale only when
            ' Scaled is set, then by 2.2 if selected and always by 2.5. Example: a 4x2 icon with
            ' Scaled and Scale 0.5, not selected, gives 2x1 and then 5x2.5.
            Dim DrBr As New SizeF(1, 1)
            DrBr.Width = icon.Width
            DrBr.Height = icon.Height
            If icon.Scaled Then
                DrBr.Width = DrBr.Width * icon.Scale
                DrBr.Height = DrBr.Height * icon.Scale
            End If
            If icon.Selected Then
                DrBr.Width = DrBr.Width * 2.2
                DrBr.Height = DrBr.Height * 2.2
            End If
            DrBr.Width = DrBr.Width * 2.5
            DrBr.Height = DrBr.Height * 2.5

            Dim Point1 As New TORTERIOPoint(icon.X, icon.Y)

            ' The centre is X/Y plus half of Width*Scale and Height*Scale, whatever the Scaled
            ' flag is. With X=10, Width 4 and Scale 0.5 the centre X is 11, and the 5-wide extent
            ' gives vp1.X=8.5 and vp2.X=13.5.
            Point1.X += icon.Width * icon.Scale / 2
            Point1.Y += icon.Height * icon.Scale / 2
            Dim vp1 As New TORTERIOPoint(Point1.X - DrBr.Width / 2, Point1.Y - DrBr.Height / 2)
            Dim vp2 As New TORTERIOPoint(Point1.X + DrBr.Width / 2, Point1.Y + DrBr.Height / 2)
            ' For icons, -1 adds no margin beyond the 2.5 factor, unlike the polyline branch.
            If viewDistance <> -1 Then
                vp1.X -= viewDistance
                vp1.Y -= viewDistance
                vp2.X += viewDistance
                vp2.Y += viewDistance
            End If


            ' The same corner ordering as for polylines runs when a viewport exists.
            If XMLDocument.XMLDoc.CurrentXMLDoc.IsViewportAviable Then
                If vp1.X < vp2.X AndAlso vp1.Y < vp2.Y Then
                    SetView(vp1.X, vp1.Y, vp2.X, vp2.Y, 0)
                ElseIf vp1.X > vp2.X AndAlso vp1.Y < vp2.Y Then
                    SetView(vp2.X, vp1.Y, vp1.X, vp2.Y, 0)
                ElseIf vp1.X < vp2.X AndAlso vp1.Y > vp2.Y Then
                    SetView(vp1.X, vp2.Y, vp2.X, vp1.Y, 0)
                ElseIf vp1.X > vp2.X AndAlso vp1.Y > vp2.Y Then
                    SetView(vp2.X, vp2.Y, vp1.X, vp1.Y, 0)
                End If

            Else
                SetView(vp1.X, vp1.Y, vp2.X, vp2.Y, 0)
            End If

        Else
            ' Any other element is treated as a point at Base.X/Base.Y and framed by a square. Its
            ' half-size is viewDistance, or 1 when it is -1: (100,50) gives (99,49)-(101,51).
            Dim vp1 As New TORTERIOPoint(Base.X, Base.Y)
            Dim vp2 As New TORTERIOPoint(Base.X, Base.Y)


            If viewDistance <> -1 Then
                vp1.X -= viewDistance
                vp1.Y -= viewDistance
                vp2.X += viewDistance
                vp2.Y += viewDistance
            Else
                vp1.X -= 1
                vp1.Y -= 1
                vp2.X += 1
                vp2.Y += 1
            End If

            SetView(vp1.X, vp1.Y, vp2.X, vp2.Y, 0)


        End If
        DrawGraphdoc(True, 10)

    End Sub

    ''' <summary>
    ''' Runs the zoom-fit button's own click handling, so both ways of zooming to extents go through
    ''' the same code.
    ''' </summary>
    Public Sub ZoomExtends(ByVal sender As Object, ByVal e As EventArgs)
        tsbZoomFit.PerformClick()
    End Sub

    Private Sub hlpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hlpButton.Click
        PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/grafik.chm::/grafik.htm#GrafikUeberschrift")
    End Sub

    ''' <summary>
    ''' Owner-draws the tooltip: a gradient fill and the standard border, then the tooltip text,
    ''' read as RTF, drawn through an offscreen bitmap.
    ''' </summary>
    Private Sub toolTipDWF_Draw(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs) Handles toolTipDWF.Draw
        'Hintergrundfarbe
        Dim pointOne As New Point(e.Bounds.Left, e.Bounds.Top)
        Dim pointTwo As New Point(e.Bounds.Right, e.Bounds.Bottom)
        Dim gradBrush As New LinearGradientBrush(pointOne, pointTwo, Color.FromArgb(&HFFEAF0F9), Color.FromArgb(&HFFC0D3EC))
        e.Graphics.FillRectangle(gradBrush, e.Bounds)
        gradBrush.Dispose()

        e.DrawBorder()

        'Mit eigener Textdarstellung malen
        Dim offset As Integer = 15
        Dim offEnd As Integer = 12
        ' The bitmap is the tooltip size minus the offsets, so when drawn at (offset, offEnd) it
        ' reaches exactly the right and bottom edges.
        Dim sourceImage As New Bitmap(e.Bounds.Width - offset, e.Bounds.Height - offEnd)

        Using gp As Graphics = Graphics.FromImage(sourceImage)

            Dim tempRich As New RTFRenderer()
            Dim rtfFont As New Font("Arial", 8)
            tempRich.Font = rtfFont
            tempRich.Rtf = e.ToolTipText
            tempRich.BackColor = Color.White
            Dim tempRect As New Rectangle(0, 0, e.Bounds.Right - offset, e.Bounds.Bottom - offEnd)

            tempRich.Draw(tempRect, gp)
            tempRich.Dispose()
            rtfFont.Dispose()

        End Using
        sourceImage.MakeTransparent(Color.White)
        e.Graphics.DrawImage(sourceImage, offset, offEnd)
        sourceImage.Dispose()

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click

        ' Lists the composite viewer's command collection in a separate, non-modal form.
        Dim tempForm As New FViewerCommands(dwfMain.ECompositeViewer.Commands)
        tempForm.Show()

    End Sub

    ''' <summary>
    ''' One-shot timer: it disables itself first so each Enabled=True gives a single delayed redraw.
    ''' </summary>
    Private Sub timMouseClickDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timMouseClickDelay.Tick
        timMouseClickDelay.Enabled = False
        InternalDrawGraphDoc(True)
    End Sub

    Private Sub timViewerSelectorSetDelay_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timViewerSelectorSetDelay.Tick
        ' One-shot as well. It sends the viewer's SELECT command, and any exception from the
        ' viewer is ignored, leaving the viewer as it was.
        timViewerSelectorSetDelay.Enabled = False
        Try
            dwfMain.ExecuteCommand("SELECT")
        Catch ex As Exception

        End Try
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' The overlapping-windows form gets the parent form's handle and the viewer's handle.
        Dim tempForm As New FOverlappingWindows(Me.ParentForm.Handle, dwfMain.Handle)
        tempForm.Show()
    End Sub

    Public Sub MakeAdmin()
        ' Admin mode only makes the DWF command toolbar visible.
        Me.toolDWFCommands.Visible = True
        ' Mono's strip panel leaves a strip shown later under its neighbours until the next resize.
        LayoutToolStripsInRow()
    End Sub

#Region "Drucken"
    ''' <summary>
    ''' Druckvorschau öffnen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintSplit.Click, tsbPrint2.Click
        '---------Absturz von PRint Button nach Click auf PRint-Split Button
        If Not tsbPrintSplit.DropDownButtonPressed Then
            ' A click on the split button's arrow opens its menu instead, so the preview opens
            ' only for the button part.
            OpenPrintWindow(False, False)
        End If

    End Sub
    ''' <summary>
    ''' Druckvorschau öffnen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbPrintFitAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintFitAuto.Click
        ' Opens the print window in auto-fit mode.
        OpenPrintWindow(True, False)
    End Sub
    ''' <summary>
    ''' Druckvorschau öffnen
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsbPrintFitList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintFitList.Click
        ' Opens the print window in fit-to-next-scale mode.
        OpenPrintWindow(False, True)
    End Sub

    ''' <summary>
    ''' Keeps a single print dialog per document window: a new one is made only when none exists or
    ''' it was disposed. Size comes from stored properties, defaulting to 1000 high and 740 wide.
    ''' Failures are logged and shown as a localized error.
    ''' </summary>
    Private Sub OpenPrintWindow(ByVal autoFit As Boolean, ByVal fitToNextScale As Boolean)
        Try
            If m_DlgSimplePrint Is Nothing OrElse m_DlgSimplePrint.IsDisposed Then
                m_DlgSimplePrint = New FSimplePrint(Me)
                m_DlgSimplePrint.Height = PropertyService.Get(Of Integer)("ELDATIAView.Printing.Height", 1000)
                m_DlgSimplePrint.Width = PropertyService.Get(Of Integer)("ELDATIAView.Printing.Width", 740)
                m_DlgSimplePrint.DWFMain = DWFViewer
                ' The fit flags are set only on creation; showing an existing dialog again keeps
                ' the mode it was first opened with.
                m_DlgSimplePrint.FitToPage = autoFit
                m_DlgSimplePrint.FitToPageList = fitToNextScale
                m_DlgSimplePrint.Show()
                ' The session flag marks the print window as open; OnPrintWindowClosed resets it
                ' to 0.
                SessionService.Set("ELDATIAView_Main", "ELDATIAView_Print_WindowOpen", 1)
                ' The close handler is attached once per new dialog instance, so reopening a
                ' hidden dialog does not add a second handler.
                AddHandler Me.m_DlgSimplePrint.FormClosed, AddressOf OnPrintWindowClosed
            Else
                m_DlgSimplePrint.Show()
                SessionService.Set("ELDATIAView_Main", "ELDATIAView_Print_WindowOpen", 1)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$OpenPrintWindow"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$OpenPrintWindow_TITLE"), ex)
        End Try
    End Sub

    Private Sub OnPrintWindowClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        SessionService.Set("ELDATIAView_Main", "ELDATIAView_Print_WindowOpen", 0)
    End Sub

#End Region

    Private Sub toolRedraw_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolRedraw.ItemClicked
        Try
            If e.ClickedItem.Name = tsbRedraw.Name Then
                If XMLDocument.XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then
                    ' The buffer-image state is set only when a current document with a graph
                    ' document exists, before the viewer refresh and the forced redraw.
                    XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.BufferImageState = CType(3, ISHGDocument.BufferImageStateEnum)
                End If
                DWFViewer.Refresh()
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ForceRedraw()
            End If

        Catch ex As Exception

        End Try
    End Sub

#Region "DisplayScale"
    ''' <summary>
    ''' Wird ausgelöst, wenn im TORTERIOGraphDocument sich die DisplayScale ändert
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnDisplayScaleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' pDropEvent stays True while the text is set in code, so
        ' tscDisplayScale_SelectedIndexChanged ignores this change.
        pDropEvent = True
        Dim dblDisplayScale As Double = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.DisplayScale
        Dim scaleText As String = ""
        Dim prec As Integer = 0
        ' Precision depends on the relative distance to the nearest integer (CInt rounds halves to
        ' even): above 5% gives 1 decimal, above 10% gives 2. For 2.5, CInt gives 2 and
        ' 0.5/2.5=0.2, so the text is "1:2.5"; 500.3 gives 0 decimals, so "1:500".
        Dim diff As Double = System.Math.Abs(CInt(dblDisplayScale) - dblDisplayScale)
        If diff / dblDisplayScale > 0.05 Then
            prec = 1
        End If
        If diff / dblDisplayScale > 0.1 Then
            prec = 2
        End If
        ' A scale of 0 makes the ratio above 0/0, which is NaN, so both tests fail; the text then
        ' becomes "0:0".
        If dblDisplayScale <> 0 Then
            ' Scales above 1 show as "1:n". Anything up to 1 is inverted and shown as "n:1": 0.5
            ' becomes "2:1" and exactly 1 gives "1:1".
            If dblDisplayScale > 1 Then
                scaleText = "1:" & System.Math.Round(dblDisplayScale, prec).ToString
            Else
                scaleText = System.Math.Round(1 / dblDisplayScale, prec).ToString & ":1"
            End If
        Else
            scaleText = "0:0"
        End If
        tscDisplayScale.Text = scaleText
        ' Layer settings are told about every new display scale.
        LayerSettingsManager.DisplayScaleChanged(dblDisplayScale)
        LogHandler.LogDebug(GetType(ViewerDoc), String.Format("DisplayScale: {0}, Diff: {1}, Perc: {2}, ScaleText: {3}", dblDisplayScale, diff, prec, scaleText))
        pDropEvent = False
    End Sub

    ''' <summary>
    ''' ENTER
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tscDisplayScale_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles tscDisplayScale.KeyDown
        ' Enter moves focus off the combo box, which raises LostFocus and so applies the typed
        ' scale.
        If e.KeyCode = Keys.Enter Then
            'Verlässt die Eingabezeile
            Me.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Merkt sich alten Wert
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tscDisplayScale_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscDisplayScale.GotFocus
        ' Tag holds the text from when editing began; LostFocus compares against it.
        tscDisplayScale.Tag = tscDisplayScale.Text
    End Sub
    ''' <summary>
    ''' Neuer Wert durch Textänderung
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tscDisplayScale_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscDisplayScale.LostFocus
        ' The view changes only when the text actually differs from the value saved in Tag. Tag is
        ' cleared afterwards.
        If tscDisplayScale.Tag <> tscDisplayScale.Text Then
            SetDisplayScale()
        End If
        tscDisplayScale.Tag = Nothing
    End Sub
    ''' <summary>
    ''' Nehmen Wert aus Auswahl
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tscDisplayScale_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscDisplayScale.SelectedIndexChanged
        ' A list pick by the user moves focus away, so the LostFocus path applies it; changes made
        ' in code while pDropEvent is set are skipped.
        If pDropEvent = False Then
            If tscDisplayScale.Tag <> tscDisplayScale.Text Then
                Me.Focus()
            End If
        End If
    End Sub

    Private Sub tscDisplayScale_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscDisplayScale.TextChanged
    End Sub

    ''' <summary>
    ''' Verliert die Eingabezeile den Focus
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tscDisplayScale_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tscDisplayScale.MouseLeave
    End Sub

    ''' <summary>
    ''' Lese den Wert aus der Combobox und setze die DisplayScale
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDisplayScale()
        ' Takes the first run of digits, optionally with a colon. "1:500" gives 500/1=500, "500"
        ' gives 500 and "2:1" gives 1/2=0.5, matching the "1:n" and "n:1" forms written by
        ' OnDisplayScaleChanged. A decimal such as "1:2.5" matches only "1:2". Text without digits
        ' is ignored.
        Dim regDisplayScale As New Regex("[0-9]*\:?[0-9]+")
        Dim m As Match = regDisplayScale.Match(tscDisplayScale.Text)
        If m.Success Then
            Dim scale As String = tscDisplayScale.Text.Substring(m.Index, m.Length)
            Dim scaleSfix() As String = scale.Split(":"c)
            If scaleSfix.Length = 1 Then
                SetViewFromDisplayScale(CDbl(scaleSfix(0)))
            Else
                SetViewFromDisplayScale(scaleSfix(1) / scaleSfix(0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Zoomt um die Mitte
    ''' </summary>
    ''' <param name="scale">Zu erreichender Scale</param>
    ''' <remarks></remarks>
    Private Sub SetViewFromDisplayScale(ByVal scale As Double)
        ' Zooms about the centre of the current view: xdisp is new scale over old scale, and each
        ' side moves out by half of (size*xdisp - size). Example: old 100, new 200 and a 40x20
        ' view give xdisp 2, a1I 20, a2I 10, so the view grows to 80x40 around the same centre.
        Dim xdisp As Double
        Dim pisPoint1 As TORTERIOPoint
        Dim pisPoint2 As TORTERIOPoint
        Dim pisView As PlugInLib.ViewEventArgs
        Dim a1I As Double, a2I As Double, a1J As Double, a2J As Double, a3J As Double, a4J As Double
        '--------------------------------------------
        Dim pdblDisplayScale As Double = scale
        Dim pdblOldDisplayScale As Double = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.DisplayScale

        xdisp = pdblDisplayScale / pdblOldDisplayScale
        pisView = New PlugInLib.ViewEventArgs
        pisView.CoordSpace = 1
        Me.GetView(pisView)
        pisPoint1 = New TORTERIOPoint(pisView.Left, pisView.Bottom)
        pisPoint2 = New TORTERIOPoint(pisView.Right, pisView.Top)
        '--------------------------------------
        Dim dx As Double = System.Math.Abs(pisPoint2.X - pisPoint1.X)
        Dim dy As Double = System.Math.Abs(pisPoint2.Y - pisPoint1.Y)
        Dim ratio As Double = dx / dy
        a1I = (dx * xdisp - dx) / 2
        a2I = (dy * xdisp - dy) / 2
        '--------------------------------------
        a1J = pisPoint1.X - a1I
        a2J = pisPoint1.Y - a2I
        a3J = pisPoint2.X + a1I
        a4J = pisPoint2.Y + a2I
        '--------------------------------------
        LogHandler.LogDebug(GetType(ViewerDoc), String.Format("X: {0} {1}  -  {2}{3} --- {4}", a1J, a2J, a3J, a4J, scale))

        Dim textPOint As New TORTERIOPoint(a1J, a2J)
        Dim bottomPOint As New TORTERIOPoint(a3J, a4J)

        '--------------------------------------
        Me.SetView(textPOint.X, textPOint.Y, bottomPOint.X, bottomPOint.Y, 1)
        ' Redraws the graph document for the new view.
        DrawGraphdoc(True, 10)
    End Sub
    ''' <summary>
    ''' Testet die Scaling- und Shiftingfunktionen
    ''' </summary>
    ''' <param name="scale">Zu erreichender Scale</param>
    ''' <remarks></remarks>
    Private Sub SetViewFromDisplayScale_Model(ByVal scale As Double)
        ' Same centred scaling as SetViewFromDisplayScale, but it starts from the graph document's
        ' CAD viewport corners. It rotates the resulting corners by -Rotation about the rotation
        ' null point, turned into CAD coordinates, and sets the view in space 0. Without a window
        ' handle it does nothing.
        Dim xdisp As Double
        Dim a1I As Double, a2I As Double
        If Me.Handle = IntPtr.Zero Then
            Exit Sub
        End If
        '--------------------------------------------
        Dim pdblDisplayScale As Double = scale
        Dim pdblOldDisplayScale As Double = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.DisplayScale

        xdisp = pdblDisplayScale / pdblOldDisplayScale
        Dim textPOint As TORTERIOPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GetViewPortCad()(0)
        Dim bottomPOint As TORTERIOPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GetViewPortCad()(1)

        '--------------------------------------
        Dim RotationAngle As Double = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Rotation
        '---------------------------------------
        Dim pivotPoint As TORTERIOPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPointCAD(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.RotationNullPoint.ToPointF)
        '--------------------------------------
        Dim dx As Double = System.Math.Abs(bottomPOint.X - textPOint.X)
        Dim dy As Double = System.Math.Abs(bottomPOint.Y - textPOint.Y)
        Dim ratio As Double = dx / dy
        a1I = (dx * xdisp - dx) / 2
        a2I = (dy * xdisp - dy) / 2
        '--------------------------------------
        Dim a1 As Double, a2 As Double, a3 As Double, a4 As Double
        a1 = textPOint.X - a1I
        a2 = textPOint.Y - a2I
        a3 = bottomPOint.X + a1I
        a4 = bottomPOint.Y + a2I
        '--------------------------------------
        LogHandler.LogDebug(GetType(ViewerDoc), String.Format("X: {0} {1}  -  {2}{3} --- {4}", a1, a2, a3, a4, scale))
        Dim resPoint1 As New TORTERIOPoint(a1, a2)
        Dim resPoint2 As New TORTERIOPoint(a3, a4)
        ' Rotation is applied only when the document has one; otherwise the corners are used
        ' unrotated.
        If RotationAngle <> 0 Then
            resPoint1 = TORTERIO2DEngine.Math.Math.RotateVector(pivotPoint, resPoint1, -RotationAngle)
            resPoint2 = TORTERIO2DEngine.Math.Math.RotateVector(pivotPoint, resPoint2, -RotationAngle)
        End If

        '--------------------------------------
        Me.SetView(resPoint1.X, resPoint1.Y, resPoint2.X, resPoint2.Y, 0)
        DrawGraphdoc(True, 10)
    End Sub
#End Region

#Region "IFC"

    Private WithEvents pIFC_SelectionTimer As New System.Windows.Forms.Timer

    ''' <summary>
    ''' Initialisiert den Button und die Event, wenn der Viewer in der UI aktiviert wurde.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IFC_ImplementViewerUI()
        ' The WPF-based IFC viewer is hosted in an ElementHost so it can sit in the WinForms split
        ' container: dwfMain in Panel1, the 3D view in Panel2.
        pIFCViewer = New Xbim.Viewer.XbimViewer(True)
        Dim graphicHost As New Integration.ElementHost()
        graphicHost.Child = pIFCViewer
        pIFCViewer.DrawingControl3DInstance.Background = System.Windows.Media.Brushes.White
        pIFCViewer.HideMenu()

        ' The load-complete handler is attached before any model is loaded, so OnIfcLoadCompleted
        ' also sees the first load started at the end of this method.
        AddHandler pIFCViewer.LoadingComplete, AddressOf OnIfcLoadCompleted

        'Initialisiere Viewer
        pViewerSplitContainer = New SplitContainer()

        pViewerSplitContainer.Panel1.Controls.Add(dwfMain)
        pViewerSplitContainer.Panel2.Controls.Add(graphicHost)

        'Viewer platzieren
        dwfMain.Dock = DockStyle.Fill
        graphicHost.Dock = DockStyle.Fill
        toolContainer.ContentPanel.Controls.Add(pViewerSplitContainer)
        pViewerSplitContainer.Dock = DockStyle.Fill

        'Bei Auswahl eines Elements im IFC-Modell
        AddHandler pIFCViewer.SelectedElementChanged, AddressOf IFC_OnSelectedElementChanged

        ' Runs last, after pIFCViewer exists, for the last drawing. Passing True skips creating
        ' the interop and reuses the existing pIfcViewerInterop.
        IFC_OnEndLoadDrawing(pLastDrawing, True)
    End Sub


    ''' <summary>
    ''' Wird für das End des Load Prozesses benötigt. False wenn der Laufende Ladeprozess nicht endgültig durchgelaufen ist (bei 2D-DWG)
    ''' </summary>
    ''' <param name="dwfPath"></param>
    ''' <param name="fromViewerLoaded"></param>
    ''' <remarks></remarks>
    Private Sub IFC_OnEndLoadDrawing(ByVal dwfPath As String, Optional ByVal fromViewerLoaded As Boolean = False)
        ' An empty path does nothing.
        If Not dwfPath = String.Empty Then
            ' Outside viewer setup, each drawing load makes a fresh interop and registers it with
            ' the current graph document, even if the viewer does not exist yet.
            If Not fromViewerLoaded Then
                'Initialisiere Interop für den Ifc - Layer
                pIfcViewerInterop = New IfcViewerInterop(pIFCViewer)
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.IfcViewer = pIfcViewerInterop

            End If

            'Prüfe, ob Viewer bereits implementiert wurde und die Drawing-Datei ist
            If Not pIFCViewer Is Nothing Then

                'Lade das zugehörige Drawing aus dem Projektverzeichnis Gebäude Ebene
                pIfcViewerInterop.IfcViewer = Me.pIFCViewer
                Dim dirName As String = Path.GetDirectoryName(dwfPath)
                ' Looks in BIM\IFC one level above the drawing's folder, with subfolders, and
                ' falls back to the drawing's own folder only. A drawing in Plans\Floor1 is looked
                ' up in Plans\BIM\IFC.
                Dim ifcsubFolder As String = Path.Combine(dirName, "..\BIM\IFC")

                Dim fileNames As New List(Of String)

                If Directory.Exists(ifcsubFolder) Then
                    fileNames.AddRange(Directory.GetFiles(ifcsubFolder, "*.ifc", SearchOption.AllDirectories))
                    fileNames.AddRange(Directory.GetFiles(ifcsubFolder, "*.ifczip", SearchOption.AllDirectories))
                Else
                    fileNames.AddRange(Directory.GetFiles(dirName, "*.ifc", SearchOption.TopDirectoryOnly))
                    fileNames.AddRange(Directory.GetFiles(dirName, "*.ifczip", SearchOption.TopDirectoryOnly))
                End If


                ' Several files are federated and one file is loaded directly. With none, the
                ' current model is closed and the 3D panel collapsed.
                If fileNames.Count > 1 Then
                    pIFCViewer.FederationFromFiles(fileNames.ToArray)
                    pViewerSplitContainer.Panel2Collapsed = False
                ElseIf fileNames.Count = 1 Then
                    Dim ifcPath As String = fileNames(0)
                    pIFCViewer.LoadAnyModel(ifcPath)
                    Dim cpath = pIFCViewer.GetOpenedModelFileName()
                    pViewerSplitContainer.Panel2Collapsed = False
                Else
                    pIFCViewer.CloseCurrentModel()
                    pViewerSplitContainer.Panel2Collapsed = True
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' When the IFC model is loaded, its spatial hierarchy is read and the interop reports the
    ''' model as loaded.
    ''' </summary>
    Private Sub OnIfcLoadCompleted(sender As Object, e As EventArgs)
        ' Builds the spatial hierarchy only when a model is present, then lets the interop report
        ' the loaded model.
        If pIFCViewer.Model IsNot Nothing Then BuildSpatialHierachy(pIFCViewer.Model)
        If pIfcViewerInterop IsNot Nothing Then pIfcViewerInterop.RaiseModelLoadedEvent()
    End Sub

    Private Sub BuildSpatialHierachy(store As IfcStore)
        ' Walks the hierarchy from every IIfcProject in the store, each starting at depth 0.
        Dim projects = store.Model.Instances.OfType(Of IIfcProject)

        For Each project In projects

            EnumSpatialHierachy(project, 0)

        Next
    End Sub


#End Region

End Class
