' The ViewerDoc class drives the embedded drawing viewer dwfMain from its toolbars and keeps the
' chosen view mode in step with a shared session value. It also renders the current view, alone or
' with the graph document's overlay elements, into a bitmap, an in-memory metafile or an EMF file.
' Toolbar clicks send a command to the viewer or the graph document and publish the mode.
' OnSessionValueChanged replays modes published by other senders by clicking the matching button.
' View changes go through a queue: SetView only enqueues a request, SetViewInternal applies one
' request per call, and GetView reports the current view in a requested coordinate space.
Imports log4net
Imports System.Windows.Forms
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Drawing
Imports System.Windows.Threading
Imports TORTERIO.TORTERIODocuments
Imports TORTERIO.LayerObjects
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.Win32
Imports TORTERIO.TORTERIO2DEngine.Documents
Imports TORTERIO.TORTERIOOpenDWG
Imports EPlotViewer
Imports ECompositeViewer
Imports TORTERIO.XMLStructure
Imports TORTERIO.Monitoring
Imports TORTERIO.PlugInLib
Imports TORTERIO.PlugInLib.Infrastructure
Imports TORTERIO.Settings
Imports TORTERIO.TORTERIOGeometrics
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class ViewerDoc
    Inherits DockContent

#Region "Variables and Propertie"

#End Region

#Region "Functions"

    ''' <summary>
    ''' Runs only when a document is loaded, meaning SourcePath is non-empty. Every button except
    ''' zoom-fit first clears all five checks and then checks itself, so zoom-fit acts as a one-shot
    ''' action that leaves the current mode's check in place. The mode is stored under sender
    ''' "ELDATIAView_Main", which OnSessionValueChanged skips for view modes, so a published value
    ''' does not echo back into another click.
    ''' </summary>
    Private Sub toolViewer_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolViewer.ItemClicked
        If Not IsNothing(dwfMain.SourcePath) AndAlso dwfMain.SourcePath.Length > 0 Then
            If Not tsbZoomFit.Name = e.ClickedItem.Name Then
                tsbSelect.Checked = False
                tsbPan.Checked = False
                tsbZoom.Checked = False
                tsbZoomWnd.Checked = False
                tsbZoomFit.Checked = False

                ' Only ToolStripButton items carry a checked state; other item kinds on the strip
                ' are left untouched.
                If TypeOf e.ClickedItem Is ToolStripButton Then
                    DirectCast(e.ClickedItem, ToolStripButton).Checked = True
                End If
            End If

            ' Any exception from the viewer command or the session store is discarded, and the
            ' check states set above stay as they are.
            Try
                Select Case e.ClickedItem.Name
                    Case tsbSelect.Name
                        dwfMain.ExecuteCommand("SELECT")
                        SessionService.Set("ELDATIAView_Main", "ELDATIAView_ViewerDoc_ViewMode", TORTERIO.PlugInLib.Infrastructure.ViewModes.Select)
                    Case tsbPan.Name
                        dwfMain.ExecuteCommand("PAN")
                        SessionService.Set("ELDATIAView_Main", "ELDATIAView_ViewerDoc_ViewMode", TORTERIO.PlugInLib.Infrastructure.ViewModes.PAN)
                    Case tsbZoom.Name
                        dwfMain.ExecuteCommand("ZOOM")
                        SessionService.Set("ELDATIAView_Main", "ELDATIAView_ViewerDoc_ViewMode", TORTERIO.PlugInLib.Infrastructure.ViewModes.ZOOM)
                    Case tsbZoomWnd.Name
                        dwfMain.ExecuteCommand("ZOOMRECT")
                        SessionService.Set("ELDATIAView_Main", "ELDATIAView_ViewerDoc_ViewMode", TORTERIO.PlugInLib.Infrastructure.ViewModes.ZoomRect)
                    Case tsbZoomFit.Name
                        dwfMain.ExecuteCommand("HOMEVIEW")
                        SessionService.Set("ELDATIAView_Main", "ELDATIAView_ViewerDoc_ViewMode", TORTERIO.PlugInLib.Infrastructure.ViewModes.ZoomFit)
                End Select
            Catch ex As Exception
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Unchecks the button remembered in pLastCmdButtonClicked and remembers the new one. It then
    ''' clears every draw, modify and measure button except the clicked one, so only one command
    ''' looks active. Next it starts the matching measure command on the current graph document.
    ''' Focus goes back to the viewer so the following mouse input reaches it.
    ''' </summary>
    Private Sub toolMeasure_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolMeasure.ItemClicked
        If Not pLastCmdButtonClicked Is Nothing Then pLastCmdButtonClicked.Checked = False
        pLastCmdButtonClicked = e.ClickedItem
        UnCheckCommands(e.ClickedItem)

        Select Case e.ClickedItem.Name
            Case tsbMeaPoly.Name
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.DrawCommands.Mea_PolyLine)
            Case tsbMeaArea.Name
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.DrawCommands.Mea_Area)
            Case tsbMeaAreaFilled.Name
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.DrawCommands.Mea_AreaFilled)
            Case tsbMeaAngle.Name
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.DrawCommands.Mea_Angle)
        End Select

        dwfMain.Focus()
    End Sub

    ''' <summary>
    ''' Finishes the graph document's running draw command; any error is ignored.
    ''' </summary>
    Private Sub tsbDrawCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDrawCommit.Click
        Try
            XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.DrawCommands.Commit)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Cancels the graph document's running draw command; any error is ignored.
    ''' </summary>
    Private Sub tsbDrawAbort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDrawAbort.Click
        Try
            XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.DrawCommands.Abort)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Passing Nothing clears every button on the three command strips; passing an item keeps that
    ''' item checked.
    ''' </summary>
    Private Sub UnCheckCommands(Optional ByVal ClickedItem As ToolStripItem = Nothing)
        UnCheckToolStrip(Me.toolDraw, ClickedItem)
        UnCheckToolStrip(Me.toolModify, ClickedItem)
        UnCheckToolStrip(Me.toolMeasure, ClickedItem)
    End Sub

    Private Sub UnCheckToolStrip(ByVal strip As ToolStrip, Optional ByVal ClickedItem As ToolStripItem = Nothing)
        For Each item As ToolStripItem In strip.Items
            If TypeOf item Is ToolStripButton Then
                Dim btn As ToolStripButton = item
                If ClickedItem Is Nothing Then
                    btn.Checked = False
                Else
                    ' The match is by Name, not by reference, so a button on another strip with
                    ' the same Name as ClickedItem also stays checked.
                    If Not btn.Name = ClickedItem.Name Then
                        btn.Checked = False
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A view-mode value from any sender other than the main view clicks the matching button, which
    ''' runs toolViewer_ItemClicked as if the user had clicked it. The graph-edit-mode key is
    ''' accepted from every sender and written to the settings. A view-mode value outside the five
    ''' cases does nothing.
    ''' </summary>
    Private Sub OnSessionValueChanged(sender As Object, e As SessionValueChangedEventArgs)
        If e.Sender <> "ELDATIAView_Main" AndAlso e.Key = "ELDATIAView_ViewerDoc_ViewMode" Then
            ' NewValue must convert to ViewModes, and this cast is not guarded.
            Select Case CType(e.NewValue, TORTERIO.PlugInLib.Infrastructure.ViewModes)
                Case ViewModes.Select : tsbSelect.PerformClick()
                Case ViewModes.PAN : tsbPan.PerformClick()
                Case ViewModes.ZOOM : tsbZoom.PerformClick()
                Case ViewModes.ZoomRect : tsbZoomWnd.PerformClick()
                Case ViewModes.ZoomFit : tsbZoomFit.PerformClick()
            End Select
        ElseIf e.Key = "ELDATIAView_ViewerDoc_GraphEditMode" Then
            My.Settings.as_GraphEditMode = CType(e.NewValue, Boolean)
        End If
    End Sub

#End Region

#Region "Public Functions"

    ''' <summary>
    ''' Vector requests are handed to GetVectorImage. Otherwise the viewer paints into the HDC of a
    ''' bitmap sized like the dwfMain control. When DrawEngineElements is set, the graph document
    ''' then draws its overlay over the same bitmap. On any exception Image is set to Nothing.
    ''' </summary>
    Public Sub GetBitmap(ByVal args As ImageEventArgs)
        If args.IsVector Then
            GetVectorImage(args)
            Return
        End If

        Dim tmp As New System.Drawing.Bitmap(Me.dwfMain.Width, Me.dwfMain.Height)
        Dim gr As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(tmp)
        Dim dc As IntPtr
        Dim origGraph As Graphics
        Dim origBuffer As Boolean
        Try
            Dim cmp As ECompositeViewer.IAdECompositeViewer = dwfMain.ECompositeViewer
            dc = gr.GetHdc()

            Dim vea As New ViewEventArgs() With {.CoordSpace = args.CoordSpace}
            GetView(vea)

            Dim p As New POINT
            Dim Translated As Boolean = False
            ' An empty SrcRect is filled with the view extent in args.CoordSpace. For example,
            ' Left 10, Right 110, Bottom 20 and Top 80 give (0, 0, 100, 60). This value is only
            ' reported back; drawing is not offset.
            If args.SrcRect = RectangleF.Empty Then
                args.SrcRect = New System.Drawing.RectangleF(0, 0, vea.Right - vea.Left, vea.Top - vea.Bottom)
            Else
                ' Moves the window origin to SrcRect's top-left, so content at that logical point
                ' lands at the bitmap's corner. The previous origin is saved in p and restored
                ' after drawing.
                GDI.SetWindowOrgEx(dc, CInt(args.SrcRect.Left), CInt(args.SrcRect.Top), p)
                Translated = True
            End If

            cmp.DrawToDC(dc.ToInt32, 0, 0, Me.dwfMain.Width, Me.dwfMain.Height)
            If Translated Then GDI.SetWindowOrgEx(dc, p.x, p.y, New POINT())
            ' The HDC must be released before gr is used for GDI+ drawing below. Setting dc to
            ' zero keeps Finally from releasing it a second time.
            gr.ReleaseHdc(dc)
            dc = IntPtr.Zero

            ' Borrows the graph document's Graphics and turns buffering off so Draw paints
            ' straight into the bitmap. The original values are restored afterwards, but an
            ' exception inside Draw skips that restore.
            If args.DrawEngineElements Then
                origGraph = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph = gr
                origBuffer = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.UseBuffer
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.UseBuffer = False
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Draw(True, True)
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.UseBuffer = origBuffer
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph = origGraph
            End If

            ' The caller receives tmp and becomes responsible for it.
            args.Image = tmp

        Catch ex As Exception
            args.Image = Nothing
        Finally
            If dc <> IntPtr.Zero Then gr.ReleaseHdc(dc)
            gr.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' The view is read in space 1 and returned in ViewInfo. The output size is UpScale times the
    ''' view extent; for example, UpScale 2 with a 50 by 30 view gives 100 by 60. The viewer's
    ''' drawing is recorded into an in-memory EMF, using a 1x1 bitmap's HDC as the reference device.
    ''' EMFHelper then strips the white background and redraws the result into a fresh metafile.
    ''' That metafile is returned both as bytes in MemoryStream and as Image.
    ''' </summary>
    Public Sub GetVectorImage(ByVal args As ImageEventArgs)
        Try
            Dim edc As EPlotViewer.IAdPageViewer2 = Me.dwfMain.DocumentHandler

            Dim vwargs As New ViewEventArgs()
            vwargs.CoordSpace = 1
            GetView(vwargs)
            args.ViewInfo = vwargs

            Dim width As Integer = CInt(args.UpScale * (vwargs.Right - vwargs.Left))
            Dim height As Integer = CInt(args.UpScale * (vwargs.Top - vwargs.Bottom))

            Dim mScrBit As IntPtr
            Using bmp As New Bitmap(1, 1)
                Using gr As Graphics = Graphics.FromImage(bmp)
                    mScrBit = gr.GetHdc()

                    Using mStream As New MemoryStream()
                        Using il As Metafile = New Metafile(mStream, mScrBit)
                            Using graph = Graphics.FromImage(il)
                                Dim dc As IntPtr = graph.GetHdc

                                edc.DrawToDC(dc.ToInt32, 0, 0, width, height)
                                ' Closing the recording metafile at the end of these Using blocks
                                ' completes the EMF data in mStream before it is read back.
                                graph.ReleaseHdc(dc)

                            End Using
                        End Using

                        ' Rewinds the stream so the recorded EMF is read from its start.
                        mStream.Position = 0
                        Using metaF As New Metafile(mStream)
                            Dim cleaned As Byte() = EMFHelper.ClearWhiteBackgroundFromMetaImage(mStream.GetBuffer, New RectangleF(0, 0, width, height), mScrBit)
                            Using mcStrteam As New MemoryStream(cleaned)
                                Using mcMetaF As New Metafile(mcStrteam)
                                    Dim mback As Byte() = EMFHelper.DrawToNewMetaimage(mcMetaF, New Rectangle(0, 0, width, height), New Point(0, 0))
                                    ' MemoryStream is handed to the caller with Image and has to
                                    ' stay open, because an image loaded from a stream keeps
                                    ' reading from it.
                                    args.MemoryStream = New MemoryStream
                                    args.MemoryStream.Write(mback, 0, mback.Length)
                                    args.MemoryStream.Position = 0

                                    args.Image = New Metafile(args.MemoryStream)
                                End Using
                            End Using
                            ' The reference HDC from the 1x1 bitmap is held until here, since the
                            ' cleaning step above receives it as a parameter.
                            gr.ReleaseHdc(mScrBit)
                        End Using

                    End Using
                End Using
            End Using

        Catch ex As Exception
            ' On failure both outputs are cleared, so callers must check for Nothing.
            args.MemoryStream = Nothing
            args.Image = Nothing
        End Try

    End Sub

    ''' <summary>
    ''' Replaces File with an EMF recorded against the viewer window's screen DC. The file holds the
    ''' viewer's drawing plus the graph overlay, drawn the same way as in GetBitmap. Returns True on
    ''' success and False on any exception, including a failed delete of the existing file.
    ''' </summary>
    Public Function SaveVector(ByVal File As String) As Boolean
        Dim tmpFile As String = File
        Dim mFile As Metafile = Nothing
        Dim dc As IntPtr
        Try
            If System.IO.File.Exists(tmpFile) Then System.IO.File.Delete(tmpFile)
            Dim cmp As ECompositeViewer.IAdECompositeViewer = dwfMain.ECompositeViewer

            Dim g3 As Graphics = dwfMain.CreateGraphics
            dc = g3.GetHdc()
            ' The reference HDC is only needed while the metafile is constructed. g3 is disposed
            ' here only if construction failed; otherwise the Using below disposes it.
            Try
                mFile = New Metafile(tmpFile, dc, EmfType.EmfOnly)
            Finally
                g3.ReleaseHdc(dc)
                If mFile Is Nothing Then g3.Dispose()
            End Try
            Using g3
                ' Disposing the metafile at the end of this block completes the EMF file on disk.
                Using mFile
                    Using gr As Graphics = Graphics.FromImage(mFile)
                        Dim mScrBit As IntPtr = gr.GetHdc()
                        cmp.DrawToDC(mScrBit.ToInt32, 0, 0, Me.dwfMain.Width, Me.dwfMain.Height)
                        gr.ReleaseHdc(mScrBit)

                        Dim origGraph As Graphics = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph = gr
                        Dim origBuffer As Boolean = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.UseBuffer
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.UseBuffer = False
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Draw(True, True)
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.UseBuffer = origBuffer
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Graph = origGraph
                    End Using
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

#End Region
    ''' <summary>
    ''' One queued view request: two rectangle corners and the coordinate space number that
    ''' SetViewInternal switches on.
    ''' </summary>
    Structure SetViewInfo
        Dim inLeft As Double
        Dim inTop As Double
        Dim inRight As Double
        Dim inBottom As Double
        Dim inCoorSpace As Integer
    End Structure

    ''' <summary>
    ''' Note the argument order: left, bottom, right, top. The request is only queued here and takes
    ''' effect when SetViewInternal runs.
    ''' </summary>
    Sub SetView(ByVal inLeft As Double, ByVal inBottom As Double, ByVal inRight As Double, ByVal inTop As Double, ByVal CoordSpace As Integer)

        Dim tm As New SetViewInfo
        tm.inLeft = inLeft
        tm.inBottom = inBottom
        tm.inRight = inRight
        tm.inTop = inTop
        tm.inCoorSpace = CoordSpace
        pSetViewStack.Enqueue(tm)
    End Sub
    ''' <summary>
    ''' Redraws the graph document, then processes pending window messages so the redraw can show
    ''' before returning.
    ''' </summary>
    Sub UpdateView()

        InternalDrawGraphDoc(True)
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Takes the oldest queued request, if there is one, and applies it to the viewer. Space 1 goes
    ''' to SetView unchanged. Spaces 2 and 3 are first converted into space 1. Space 0 consists of
    ''' graph-document coordinates, which are rotated, mapped by the graph document and then
    ''' converted like space 2. Any other space number, or any exception, drops the request.
    ''' </summary>
    Private Sub SetViewInternal()
        Try
            If pSetViewStack.Count > 0 Then

                Dim tm As SetViewInfo = pSetViewStack.Dequeue()

                Dim edc As EPlotViewer.IAdEPlotViewer2 = Me.dwfMain.DocumentHandler

                Dim x1 As Double, y1 As Double, z1 As Double
                Dim viewLeft As Double, viewBottom As Double, viewRight As Double, viewTop As Double
                Select Case tm.inCoorSpace
                    Case 0
                        Dim p1 As New TORTERIOPoint(tm.inLeft, tm.inBottom)
                        Dim p2 As New TORTERIOPoint(tm.inRight, tm.inTop)
                        Dim tp1 As PointF
                        Dim tp2 As PointF
                        With XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc
                            ' With a rotation set, both corners are turned about the rotation null
                            ' point, mapped into CAD coordinates, before being transformed. This
                            ' is the inverse of the negative rotation that GetView applies.
                            If .Rotation <> 0 Then
                                Dim cr As TORTERIOPoint = .TransformPointCAD(CType(.RotationNullPoint.ToPointF, PointF))

                                Dim rp1 As TORTERIOPoint = .RotatePoint(cr, p1, .Rotation)
                                Dim rp2 As TORTERIOPoint = .RotatePoint(cr, p2, .Rotation)

                                tp1 = .TransformPoint(rp1)
                                tp2 = .TransformPoint(rp2)
                                ' After rotation the corners may have swapped sides, so they are
                                ' reordered: tp1 gets the smaller X and the larger Y. For example,
                                ' tp1 (80,10) and tp2 (20,70) become (20,70) and (80,10).
                                If tp1.X > tp2.X Then
                                    x1 = tp1.X
                                    tp1.X = tp2.X
                                    tp2.X = x1
                                End If

                                If tp1.Y < tp2.Y Then
                                    y1 = tp1.Y
                                    tp1.Y = tp2.Y
                                    tp2.Y = y1
                                End If
                            Else
                                tp1 = .TransformPoint(p1)
                                tp2 = .TransformPoint(p2)
                            End If
                        End With
                        ' Converts from space 2 into space 1, the space SetView takes as case 1
                        ' shows. The results come back through x1, y1 and z1.
                        edc.TransformPoint2(2, tp1.X, tp1.Y, 0, 1, x1, y1, z1)
                        viewLeft = x1
                        viewBottom = y1
                        edc.TransformPoint2(2, tp2.X, tp2.Y, 0, 1, x1, y1, z1)
                        viewRight = x1
                        viewTop = y1
                        edc.SetView(viewLeft, viewBottom, viewRight, viewTop)
                    Case 1
                        edc.SetView(tm.inLeft, tm.inBottom, tm.inRight, tm.inTop)
                    Case 2
                        edc.TransformPoint2(2, tm.inLeft, tm.inBottom, 0, 1, x1, y1, z1)
                        viewLeft = x1
                        viewBottom = y1
                        edc.TransformPoint2(2, tm.inRight, tm.inTop, 0, 1, x1, y1, z1)
                        viewRight = x1
                        viewTop = y1
                        edc.SetView(viewLeft, viewBottom, viewRight, viewTop)
                    Case 3
                        edc.TransformPoint2(0, tm.inLeft, tm.inBottom, 0, 1, x1, y1, z1)
                        viewLeft = x1
                        viewBottom = y1
                        edc.TransformPoint2(0, tm.inRight, tm.inTop, 0, 1, x1, y1, z1)
                        viewRight = x1
                        viewTop = y1
                        edc.SetView(viewLeft, viewBottom, viewRight, viewTop)
                End Select
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Reads the viewer's current page view, which is in space 1, and fills e with it in the
    ''' requested CoordSpace. Both corners are converted into space 2 first because cases 0 and 2
    ''' build on them. Case 0 maps them into graph-document coordinates and undoes the rotation. The
    ''' raw page view, its name and the paper size are always copied too. An exception leaves e only
    ''' partly filled.
    ''' </summary>
    Sub GetView(ByRef e As ViewEventArgs)
        Try

            Dim myx1 As Double, myy1 As Double
            Dim myx2 As Double, myy2 As Double

            With CType(Me.dwfMain.DocumentHandler, EPlotViewer.IAdEPlotViewer2)

                Dim x1 As Double, y1 As Double, z1 As Double
                Dim x2 As Double, y2 As Double
                ' Despite its name, height holds the page's Paper object, whose Width and Height
                ' are read late-bound at the end.
                Dim height As Object = CType(Me.dwfMain.DocumentHandler, EPlotViewer.IAdPageViewer2).Page.Paper
                Dim view As EPlotRenderer.IAdPageView = CType(.View, EPlotRenderer.IAdPageView)
                .TransformPoint2(1, view.Left, view.Bottom, 0, 2, x1, y1, z1)

                myx1 = x1
                myy1 = y1

                .TransformPoint2(1, view.Right, view.Top, 0, 2, x2, y2, z1)
                myx2 = x2
                myy2 = y2

                Dim ishdoc As TORTERIO2DEngine.TORTERIODocuments.ISHGDocument = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc
                Select Case e.CoordSpace
                    Case 0
                        Dim p1 As TORTERIOPoint = ishdoc.TransformPointCAD(New PointF(CSng(myx1), CSng(myy1)))
                        Dim p2 As TORTERIOPoint = ishdoc.TransformPointCAD(New PointF(CSng(myx2), CSng(myy2)))
                        ' Rotating by the negative angle reverses the rotation that
                        ' SetViewInternal applies for space 0, so a rectangle read here can be
                        ' passed back to SetView with space 0.
                        If ishdoc.Rotation <> 0 Then
                            Dim cr As TORTERIOPoint = ishdoc.TransformPointCAD(CType(ishdoc.RotationNullPoint.ToPointF, PointF))

                            Dim rp1 As TORTERIOPoint = ishdoc.RotatePoint(cr, p1, -ishdoc.Rotation)
                            Dim rp2 As TORTERIOPoint = ishdoc.RotatePoint(cr, p2, -ishdoc.Rotation)
                            p1 = rp1
                            p2 = rp2
                        End If

                        e.Left = p1.X
                        e.Bottom = p1.Y
                        e.Right = p2.X
                        e.Top = p2.Y
                    Case 1
                        e.Left = view.Left
                        e.Bottom = view.Bottom
                        e.Right = view.Right
                        e.Top = view.Top
                    Case 2
                        e.Left = myx1
                        e.Bottom = myy1
                        e.Right = myx2
                        e.Top = myy2
                    Case 3

                        ' Case 3 converts the raw view corners straight from space 1 into space 0,
                        ' the space that SetViewInternal case 3 converts back from.
                        .TransformPoint2(1, view.Left, view.Bottom, 0, 0, x1, y1, z1)

                        e.Left = x1
                        e.Bottom = y1
                        .TransformPoint2(1, view.Right, view.Top, 0, 0, x1, y1, z1)
                        e.Right = x1
                        e.Top = y1
                End Select

                ' These page-view and paper fields are filled for every CoordSpace, including
                ' values that match no case above.
                e.PageViewLeft = view.Left
                e.PageViewTop = view.Top
                e.PageViewRight = view.Right
                e.PageViewBottom = view.Bottom
                e.PageViewName = view.Name
                e.PageViewPaperWidth = height.Width
                e.PageViewPaperHeight = height.Height
            End With

        Catch ex As Exception

        End Try
    End Sub

End Class
