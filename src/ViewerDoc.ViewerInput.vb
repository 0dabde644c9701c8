' Handles input from the embedded viewer control (mouse, keyboard, double-click, item loading) and
' events raised by the current graph document (redraw, tooltip, selection change, command end),
' routing both to XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc. Viewer coordinates are mapped into
' the document's frame before hit tests and mouse moves whenever a rotation or clip rectangle
' applies. The handlers share form state: pDropEvent and pItemLoading gate mouse moves, pKeyDown
' blocks repeated key-down handling until the next key-up, pLastMousePoint places tooltips, and
' toolTipDWF.Tag tells the next mouse move whether to hide the tooltip. Middle-button down/up and
' key down/up are paired and must both arrive for the flags to reset.
Imports TORTERIO.XMLStructure
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIO2DEngine.Math.Math

Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent


#Region "Handles Viewer Events"

    '*************************************
    ' Ereignisbehandlungen REDLINEVIEW
    '*************************************

    Private Sub dwfMain_OnRButtonDown(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnRButtonDownEvent) Handles dwfMain.OnRButtonDown

        ' Marked handled before any check, so the viewer's own right-click handling is suppressed
        ' even when there is no graph document and the method exits at once.
        e.pHandled.state = True
        If XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc Is Nothing Then Exit Sub

        'VORSICHT 
        'wenn RotatedDrawing=TRUE dann muss hier die Koordinate zurück gerechnet werden
        Dim dwfClickPoint As New PointF(e.nX, e.nY)

        ' Click rotation is undone only when the document has a clip rectangle with exactly two
        ' non-null corners; otherwise the raw viewer point is used for the hit test.
        Dim ClipRect1() As TORTERIOPoint = Nothing
        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
            ClipRect1 = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect
        End If
        If Not ClipRect1 Is Nothing AndAlso ClipRect1.Length = 2 AndAlso Not ClipRect1(0) Is Nothing AndAlso Not ClipRect1(1) Is Nothing Then

            ' Fresh corner points are built from the document's corners, so the center calculation
            ' below works on its own instances.
            Dim ClipRect(1) As TORTERIOPoint

            ClipRect(0) = New TORTERIOPoint(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(0).X, XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(0).Y)
            ClipRect(1) = New TORTERIOPoint(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(1).X, XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ClipRect(1).Y)

            Dim ClipRectCenter As New TORTERIO.TORTERIOGeometrics.TORTERIOPoint
            ' Midpoint of the two corners, e.g. corners (0,100) and (200,0) give X = 0 + 200/2 =
            ' 100 and Y = 0 + (100-0)/2 = 50.
            ClipRectCenter.X = ClipRect(0).X + (ClipRect(1).X - ClipRect(0).X) / 2
            ClipRectCenter.Y = ClipRect(1).Y + (ClipRect(0).Y - ClipRect(1).Y) / 2
            Dim ClipRectCenterT As TORTERIO.TORTERIOGeometrics.TORTERIOPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPointCAD(ClipRectCenter)


            ' The click is moved into CAD space, rotated about the transformed clip center by the
            ' negative document rotation, then transformed back, so the hit test sees the point
            ' where it lies in the unrotated drawing.
            Dim PointCadT As TORTERIO.TORTERIOGeometrics.TORTERIOPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPointCAD(New PointF(e.nX, e.nY))

            Dim RotationAngle As Double = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Rotation
            Dim PointAngle As Double = AngleFromXAxis(ClipRectCenterT, PointCadT)
            Dim RotatedPoint As TORTERIO.TORTERIOGeometrics.TORTERIOPoint = RotateVector(ClipRectCenterT, PointCadT, -RotationAngle)
            dwfClickPoint = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPoint(RotatedPoint)

        End If

        ' Hit-tests the document at the corrected point; a Nothing result ends the handler with
        ' the event still marked handled.
        Dim GElements As ArrayList = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GetGraphElementsByPoint(dwfClickPoint, Me.dwfMain.CreateGraphics, False, False, True, -1)
        ' Entries are keyed by layer draw order, and only the first hit per draw order is kept.
        ' Values enumerate in ascending key order, so the loop below opens the menu for the hit
        ' with the lowest draw order that has a data node, and then exits.
        Dim NodesByZOrder As New SortedDictionary(Of Integer, TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase)
        If GElements Is Nothing Then Exit Sub
        For Each ge As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In GElements
            ' Hits with no layer or on a frozen layer are skipped before the selectable check.
            If ge.Layer Is Nothing Then Continue For
            If ge.Layer.Frozen Then Continue For
            If ge.Layer.SelectAble Then
                If Not NodesByZOrder.ContainsKey(ge.Layer.DrawOrder) Then
                    NodesByZOrder.Add(ge.Layer.DrawOrder, ge)
                End If
            End If
        Next

        If NodesByZOrder.Count > 0 Then
            'hat das grafische Objekt eine verlinkte XMlNode?

            For Each e1 As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In NodesByZOrder.Values
                ' Only hits carrying an attached graph node can open a menu; hits without one are
                ' passed over in draw order.
                Dim g1 As TORTERIOGraphNode = e1.AttachedObjects
                If g1 Is Nothing Then Continue For
                ' The back-reference lets the context menu reach the graphic element that was
                ' clicked.
                g1.GElement = e1
                ' The menu is placed at the raw viewer coordinates, not the rotation-corrected
                ' point, because it belongs at the cursor position on screen.
                BuildNodeContextMenu(g1, New Point(e.nX, e.nY))
                e.pHandled.state = True
                Exit Sub
            Next

        Else
            ' With no selectable hit, the click goes back to the viewer; if hits existed but none
            ' had a node, the flag set at entry stays True.
            e.pHandled.state = False
        End If

    End Sub

    Private Sub dwfMain_OnRButtonUp(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnRButtonUpEvent) Handles dwfMain.OnRButtonUp

        ' Right-button release is consumed so the viewer does not act on the second half of a
        ' click whose press this form handles.
        e.pHandled.state = True

    End Sub

    Private Sub dwfMain_OnMouseMove(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnMouseMoveEvent) Handles dwfMain.OnMouseMove

        ' Static keeps the last position across calls, so repeated move events at the same pixel
        ' are ignored.
        Static pLastLocation As Point = New Point
        ' Moves are dropped while a middle-button drag is under way and an item is being loaded.
        If pDropEvent AndAlso pItemLoading Then Exit Sub
        If pLastLocation.X = e.nX AndAlso pLastLocation.Y = e.nY Then Exit Sub
        pLastLocation = New Point(e.nX, e.nY)

        If XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then Exit Sub
        If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then Exit Sub

        Dim CurrentDoc As TORTERIO2DEngine.TORTERIODocuments.ISHGDocument = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc
        Dim MousePoint As PointF
        Dim button As Windows.Forms.MouseButtons
        Dim args As MouseEventArgs
        MousePoint = New PointF(e.nX, e.nY)
        button = e.nButtons
        Dim ElementFound As Boolean
        ' With a rotated document the cursor is mapped into rotated CAD space and back to view
        ' coordinates before it is passed to the document's hover logic.
        If CurrentDoc.Rotation <> 0.0 Then
            Dim pTrans As TORTERIOPoint = CurrentDoc.TransformPointCAD_WithRotation(MousePoint)
            MousePoint = CurrentDoc.TransformPoint(pTrans)
        End If
        args = New MouseEventArgs(MouseButtons.None, 0, MousePoint.X, MousePoint.Y, 0)
        ElementFound = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.MouseMove(MousePoint, args, Me.dwfMain.CreateGraphics)
        ' Stores the raw viewer position; ToolTipRequested places the tooltip relative to it.
        pLastMousePoint = New Point(e.nX, e.nY)

        ' A tag other than "SHOWN" (for example the RTF text stored when a tooltip is shown) makes
        ' the next real move hide the tooltip and clear the tag; "SHOWN" is changed to "x" so the
        ' move after that hides it.
        If Not toolTipDWF.Tag Is Nothing Then
            If toolTipDWF.Tag = "SHOWN" Then
                toolTipDWF.Tag = "x"
            Else
                toolTipDWF.Hide(dwfMain)
                toolTipDWF.Tag = Nothing
            End If
        End If


        ' The inner check excludes button value 16, so a redraw happens only through the second
        ' branch: an active command with non-empty active text and a command object, while that
        ' button is not held.
        If (pDropEvent = False AndAlso e.nButtons = 16) OrElse _
        (CurrentDoc.CMDActive AndAlso CurrentDoc.ActiveText <> String.Empty AndAlso Not CurrentDoc.CMDActiveObject Is Nothing) Then

            'urspruengliches Verhalten

            If e.nButtons <> 16 Then

                DrawGraphdoc(True, 10)

            End If

        End If
    End Sub

    Private Sub dwfMain_OnMButtonDown(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnMButtonDownEvent) Handles dwfMain.OnMButtonDown

        ' Set on middle-button down and cleared on release; together with pItemLoading it
        ' suppresses mouse-move processing.
        pDropEvent = True

    End Sub

    Private Sub dwfMain_OnMButtonUp(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnMButtonUpEvent) Handles dwfMain.OnMButtonUp

        pDropEvent = False
        ' Refresh after the middle-button action so the viewer repaints once it ends.
        Me.dwfMain.Refresh()

    End Sub

    Private Sub dwfMain_OnKeyDown(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnKeyDownEvent) Handles dwfMain.OnKeyDown

        Dim CurrentDoc As TORTERIO2DEngine.TORTERIODocuments.ISHGDocument = XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc
        ' pKeyDown is set at the end of this handler and cleared only in OnKeyUp, so auto-repeated
        ' key-downs are ignored until the key is released.
        If pKeyDown Then Exit Sub
        Select Case e.wChar
            Case 27 'ESC
                If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                    If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDActive Then
                        ' ESC cancels a running command; with no command active it clears the
                        ' selection instead.
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIODocuments.ISHGDocument.DrawCommands.Abort)
                    Else
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.DeselectObjects()
                    End If
                End If

            Case 32  'Leertaste
                ' Space first queues an ESC keystroke, then commits the active command or, when
                ' none is active, repeats the last command with its last arguments.
                Windows.Forms.SendKeys.Send("{ESC}")
                If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                    If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDActive Then
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIODocuments.ISHGDocument.DrawCommands.Commit)
                    ElseIf XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDLast <> String.Empty Then
                        'Last command again
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDLast, XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDLastArgs)
                        ' Re-checks the toolbar button of the repeated command so the UI shows it
                        ' as active again.
                        If Not pLastCmdButtonClicked Is Nothing Then pLastCmdButtonClicked.Checked = True
                    End If
                End If

            Case 68 ' D 
                Select Case True
                    Case CurrentDoc IsNot Nothing AndAlso CurrentDoc.CMDActive AndAlso CurrentDoc.CMDLast = TORTERIODocuments.ISHGDocument.DrawCommands.GripPointMove
                        ' The grip point is read before Abort so that the Rotate command receives
                        ' the grip that was being moved.
                        Dim gp As ISHGGripPoint = CurrentDoc.SelectedGripPoint
                        CurrentDoc.ExcecuteCmd(TORTERIODocuments.ISHGDocument.DrawCommands.Abort)
                        CurrentDoc.ExcecuteCmd(TORTERIODocuments.ISHGDocument.DrawCommands.Rotate, gp)

                End Select

            Case 46 ' Entf 
                If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                    If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDActive Then
                        ' An active command is aborted before deleting, so Delete and Commit run
                        ' as a command of their own on the current selection.
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIODocuments.ISHGDocument.DrawCommands.Abort)
                    End If
                    If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects Is Nothing AndAlso _
                    XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 Then

                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIODocuments.ISHGDocument.DrawCommands.Delete)
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(TORTERIODocuments.ISHGDocument.DrawCommands.Commit)
                    End If
                End If

            Case 16  'SHIFT
                ' Shift held puts the form into deselect mode until OnKeyUp clears it.
                pDeselectMode = True

            Case 17  'STRG
                If Not XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc Is Nothing Then

                    ' Ctrl flips SelectionMode between 0 and 1, and OnKeyUp flips it again, so the
                    ' other mode is in effect only while Ctrl is held (0 becomes 1 on press and 0
                    ' on release).
                    If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = 0 Then
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = 1
                    Else
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = 0
                    End If
                End If

        End Select

        Try
            ' Key code 66 toggles the log list; when it becomes visible the viewer is shrunk by
            ' the list height so both fit. Exceptions from the resize are swallowed.
            If e.wChar = 66 Then
                lstViewLog.Visible = Not lstViewLog.Visible
                If lstViewLog.Visible = True Then
                    dwfMain.Height = Me.Height - lstViewLog.Height
                End If

            End If
        Catch ex As Exception

        End Try


        pKeyDown = True

    End Sub

    Private Sub dwfMain_OnKeyUp(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnKeyUpEvent) Handles dwfMain.OnKeyUp

        pKeyDown = False

        Select Case e.wChar

            Case 16  'SHIFT
                pDeselectMode = False

            Case 17  'STRG
                If Not XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc Is Nothing Then

                    ' Mirror of the Ctrl toggle in OnKeyDown; any SelectionMode other than 0 is
                    ' set to 0 on press and then to 1 on release.
                    If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = 0 Then
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = 1
                    Else
                        XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = 0
                    End If
                End If

        End Select

    End Sub

    Private Sub dwfMain_OnLButtonDblClick(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnLButtonDblClickEvent) Handles dwfMain.OnLButtonDblClick

        If XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc Is Nothing Then Exit Sub
        With XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc

            'Graphnode transformieren wegen Rotation
            Dim tPoint As TORTERIOPoint = New TORTERIOPoint(e.nX, e.nY)
            If .Rotation <> 0.0 Then
                Dim p6 As TORTERIOPoint = .TransformPointCAD_WithRotation(tPoint)
                tPoint = TORTERIOPoint.FromPointF(.TransformPoint(p6))
            End If

            ' Collects every text object in the document's object collection; the query does not
            ' filter by the clicked point.
            Dim SingleText As IEnumerable(Of ISHGBase) = From elem As ISHGBase In .GraphObjects _
                        Where TypeOf elem Is ISHGText

            If SingleText IsNot Nothing AndAlso SingleText.Count > 0 Then

                ' Edits only the first text object in enumeration order; a read-only one ends the
                ' handler with no prompt.
                Dim GText As ISHGText = SingleText.ElementAtOrDefault(0)
                If GText.IsReadonly Then Exit Sub  'Nicht frei ausblenden weil nicht editierbar
                Dim SetText As String = InputBox("Text:", "Text", GText.Text)
                ' An empty answer (including a cancelled InputBox, which returns an empty string)
                ' shows a localized message and leaves the text unchanged.
                If SetText = String.Empty Then
                    MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$dwfMain_OnLButtonDblClick", New String() {}), MsgBoxStyle.Information)
                    Exit Sub
                End If
                GText.Text = SetText
            End If

        End With

    End Sub

#End Region

#Region "Handles Viewer Events INTRAPLOT"

    Private Sub RedrawRequest(ByVal sender As Object, ByVal e As TORTERIO2DEngine.TORTERIODocuments.RequestRedrawEventArgs)

        ' The document asks for a repaint, and the form redraws through its internal draw routine.
        InternalDrawGraphDoc(False)

    End Sub

    Private Sub ToolTipRequested(ByVal Sender As Object, ByVal e As System.EventArgs)

        Try
            ' Quick-info can be switched off through a property, which defaults to True.
            If PropertyService.Get(Of Boolean)("ELDATIAView.Quickinfo.Show", True) = False Then Exit Sub

            ' The sender must be a graph object with an attached graph node that has a theme;
            ' otherwise no tooltip is shown.
            Dim GObj As ISHGBase = TryCast(Sender, ISHGBase)
            If GObj Is Nothing Then Exit Sub

            Dim GNode As TORTERIOGraphNode = TryCast(GObj.AttachedObjects, TORTERIOGraphNode)
            If GNode Is Nothing Then Exit Sub
            If GNode.Theme Is Nothing Then Exit Sub

            Dim tooltippar As New List(Of String)
            Dim Theme As XMLStructure.TORTERIOTheme = GNode.Theme
            Dim ThemeFieldValues As XMLStructure.TORTERIOTypeDescriptor = GNode.ThemeFieldValues

            If Not XMLDocument.XMLDoc.MainXMLDoc Is Nothing Then
                ' A theme of the same name in the main document replaces the node's own theme, so
                ' its field table decides which fields appear.
                If XMLDocument.XMLDoc.MainXMLDoc.Themes.ContainsKey(GNode.ThemeStr) Then Theme = DirectCast(XMLDocument.XMLDoc.MainXMLDoc.Themes(GNode.ThemeStr), XMLStructure.TORTERIOTheme)
            End If

            For Each ThemeRow As DataRow In Theme.FieldTable.Rows
                ' Only rows whose ToolTip column is non-null and True are shown; the label falls
                ' back to the field name when the description is empty.
                If Not ThemeRow(TORTERIOTheme.ThemeFieldCols.ToolTip).GetType Is GetType(DBNull) AndAlso ThemeRow(TORTERIOTheme.ThemeFieldCols.ToolTip) = True Then
                    Dim ttName As String = ThemeRow(TORTERIOTheme.ThemeFieldCols.Description).ToString
                    Dim ttField As String = ThemeRow(TORTERIOTheme.ThemeFieldCols.Name).ToString
                    ' Appending "" turns a missing field value into an empty string, and fields
                    ' with empty values are skipped.
                    Dim ttValue As String = Trim(ThemeFieldValues(ttField) & "")
                    Dim ttRTF As String = String.Empty
                    ttName = CStr(IIf(ttName <> String.Empty, ttName, ttField))
                    If ttValue <> String.Empty Then
                        ' A bold header with the theme name and a blank line are added only before
                        ' the first shown field, so no header appears when no field has a value.
                        If tooltippar.Count = 0 Then
                            tooltippar.Add(" {\" & "b\" & "fs22 " & Theme.ThemeName & "}")
                            tooltippar.Add("")
                        End If
                        If ttValue.Contains(vbCrLf) Then

                            ' Line breaks become RTF paragraph breaks with spaces indenting
                            ' continuation lines under the value, e.g. a 10-character label gives
                            ' CInt(23.1) = 23 spaces.
                            ttValue = Trim(ttValue.Replace(vbCrLf, " \par " & vbCrLf & Space(CInt(ttName.Length * 2.31))))
                        End If
                        ttRTF = ttName & " - {\b " & ttValue & "}"
                        tooltippar.Add(ttRTF)
                    End If
                End If
            Next

            If tooltippar.Count > 0 Then
                ' Entries are joined with RTF paragraph breaks and wrapped in an RTF group, then
                ' shown 8 pixels right and below the last mouse point for 6000 ms.
                Dim RTFText = Join(tooltippar.ToArray(), "\par" & vbCrLf)
                RTFText = "{\rtf " & RTFText & "}"
                toolTipDWF.ToolTipTitle = GNode.Theme.ThemeName
                Me.toolTipDWF.Show(RTFText, dwfMain, pLastMousePoint.X + 8, pLastMousePoint.Y + 8, 6000)
                ' A tag other than "SHOWN" causes the next mouse move to hide this tooltip.
                toolTipDWF.Tag = RTFText 'Save RTF DATA
            End If

        Catch ex As Exception
            LogHandler.LogError(GetType(ViewerDoc), "Error in request Tooltip.", ex)
            Exit Sub
        End Try

    End Sub

    Private Sub SelectionChanged(ByVal sender As Object, ByVal e As Windows.Forms.UICuesEventArgs)

        ' Each selected object gets a graph node if it has none, and its back-reference is set, so
        ' later code can go from the node to its graphic element.
        For Each NewGraph As ISHGBase In XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects
            If NewGraph.AttachedObjects Is Nothing Then
                NewGraph.AttachedObjects = New TORTERIOGraphNode
            End If
            CType(NewGraph.AttachedObjects, TORTERIOGraphNode).GElement = NewGraph
        Next

        ' Redraws only when the event reports a change.
        If e.Changed <> Windows.Forms.UICues.None Then
            DrawGraphdoc(True, 10)
        End If

        Try

            If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count = 1 Then

                Dim gobj As ISHGBase = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0)
                If gobj.AttachedObjects Is Nothing Then
                    gobj.AttachedObjects = New TORTERIOGraphNode
                    Dim GNode As TORTERIOGraphNode = TryCast(gobj.AttachedObjects, TORTERIOGraphNode)
                End If

            ElseIf XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 1 Then

                Dim NewStack() As Object = New Object((XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count - 1)) {}

                For i As Integer = 0 To XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count - 1
                    NewStack(i) = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(i)
                Next

            End If

        Catch ex As Exception

        End Try

    End Sub

    Private Sub CommandCommitAbort(ByVal sender As Object, ByVal e As TORTERIO2DEngine.TORTERIODocuments.CommandCommitAbortEventArgs)

        ' The two conditions together let the inner block run only when no command is active: with
        ' an active command, the outer test needs Aborted False and the inner one needs it True.
        If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDActive = False OrElse e.Aborted = False Then
            If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.CMDActive = False OrElse e.Aborted = True Then

                UnCheckCommands(Nothing)

                'Wenn Command beendet wurde
                If e.Aborted = False AndAlso e.CommandText = ISHGDocument.DrawCommands.Text Then
                    Dim NewText As String = InputBox("Bitte Text eingeben:", "Text...")
                    If NewText <> String.Empty Then
                        CType(e.CommandObj, ISHGText).Text = NewText
                    Else
                        CType(e.CommandObj, ISHGText).Text = "(kein Text)"
                    End If
                    ' Height is scaled to drawing units, e.g. a height of 2.5 with a factor of
                    ' 1000 becomes 2500.
                    CType(e.CommandObj, ISHGText).CadHeight *= XMLDocument.XMLDoc.CurrentXMLDoc.DrawingUnitsFactor
                End If

                If Not pLastCmdButtonClicked Is Nothing Then pLastCmdButtonClicked.Checked = False

            End If
        End If
        ' Every commit or abort event ends in a redraw, whether or not the block above ran.
        DrawGraphdoc(True, 10)

    End Sub

#End Region

#Region "EPlotLib Events"

    Private Sub dwfMain_OnBeginLoadItem(ByVal sender As System.Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnBeginLoadItemEvent) Handles dwfMain.OnBeginLoadItem

        ' Marks an item load in progress; OnMouseMove checks this flag together with pDropEvent.
        pItemLoading = True
        Dim strItemType As String = DirectCast(e.bstrItemType, String)
        ' Log entries are inserted at the top, so the newest appears first.
        lstViewLog.Items.Insert(0, "BeginLoadItem Type: " & strItemType)
        If Not e.vData Is Nothing Then
            Dim vData As Object = e.vData
            lstViewLog.Items.Insert(0, "BeginLoadItem Data: " & vData.ToString)
        End If
        ' Clip rectangle and rotation are cleared for the item that is about to load.
        ViewPClipRect = Nothing
        ViewPRotation = 0

    End Sub

#End Region

End Class
