' Handles the viewer's selection context menu and its draw and modify toolbars.
' ShowSelectionContextMenu groups the selected objects by the theme of their attached graph node
' and by layer, and shows a menu with one submenu per grouping. Clicking a submenu entry runs
' OnSelectionRectangleContextMenuClicked, which narrows the current selection to that group inside
' a select transaction, using the selection mode stored in the menu's Tag. The two toolbar
' handlers share pLastCmdButtonClicked so that only one command button stays checked, pass the
' chosen command to the current document's graph, and then give focus back to dwfMain.
#Region "Imports"

Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.SelectionModeEnum
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.PlugInLib
Imports TORTERIO.Secure
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase
Imports Newtonsoft.Json

#End Region

Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Properties"

#End Region

#Region "private Functions"

    Private Sub ShowSelectionContextMenu(ByVal gDoc As ISHGDocument, ByVal x As Integer, ByVal y As Integer, ByVal mode As ISHGDocument.SelectionModeEnum)

        ' DirectCast throws InvalidCastException if any selected object is not an ISHGBase. The
        ' query is lazy, so each later Count runs it again.
        Dim gbase As IEnumerable(Of ISHGBase) = gDoc.SelectedObjects.Cast(Of Object).Select(Function(base) DirectCast(base, ISHGBase))
        ' Only objects with AttachedObjects set are grouped here, and those must be
        ' TORTERIOGraphNode or the cast throws. For example, two objects themed "Roads" and one
        ' themed "Water" give two groups, sorted as Roads (2) and Water (1).
        Dim selectionThemes = gbase.Where(Function(base) Not base.AttachedObjects Is Nothing).GroupBy(Function(base) DirectCast(base.AttachedObjects, TORTERIOGraphNode).ThemeStr, Function(ThemeStr, d) New With {.ThemeStr = ThemeStr, .Group = d}).Select(Function(d) New With {Key .Group = d.Group, Key .ThemeStr = d.ThemeStr}).OrderBy(Function(d) d.ThemeStr)

        ' Every selected object has a layer name, so a non-empty selection always yields at least
        ' one layer group and the menu is then shown.
        Dim selectionLayers = gbase.GroupBy(Function(base) base.LayerName, Function(LayerName, d) New With {.LayerName = LayerName, .Group = d}).Select(Function(d) New With {Key .Group = d.Group, Key .LayerName = d.LayerName}).OrderBy(Function(d) d.LayerName)

        If gDoc.SelectedObjects.Count > 0 Then
            If selectionThemes.Count > 0 OrElse selectionLayers.Count > 0 Then

                Dim cms As New ContextMenuStrip
                ' This top-level entry has no Tag and is given no click handler in this method.
                cms.Items.Add("Alle wählen")
                If selectionThemes.Count > 0 Or selectionLayers.Count > 0 Then cms.Items.Add(New ToolStripSeparator)

                If selectionThemes.Count > 0 Then
                    Dim themesEntry As ToolStripMenuItem = cms.Items.Add("Nach Thema")
                    ' The handler is attached to the submenu, so it receives clicks on the theme
                    ' entries only.
                    AddHandler themesEntry.DropDownItemClicked, AddressOf OnSelectionRectangleContextMenuClicked
                    For Each se In selectionThemes
                        Dim item = themesEntry.DropDownItems.Add(se.ThemeStr & " (" & se.Group.Count & ")")
                        ' The item's Name keeps the raw theme for the later comparison, because
                        ' its Text also carries the count.
                        item.Name = se.ThemeStr
                        item.Tag = "THEME"
                    Next se
                End If

                If selectionLayers.Count > 0 Then
                    Dim themesEntry As ToolStripMenuItem = cms.Items.Add("Nach Ebene")
                    AddHandler themesEntry.DropDownItemClicked, AddressOf OnSelectionRectangleContextMenuClicked
                    For Each se In selectionLayers
                        Dim item = themesEntry.DropDownItems.Add(se.LayerName & " (" & se.Group.Count & ")")
                        item.Name = se.LayerName
                        item.Tag = "LAYER"
                    Next se
                End If

                ' The click handler reads this mode back through ClickedItem.OwnerItem.Owner.Tag.
                cms.Tag = mode
                ' Dispose is queued with BeginInvoke so the menu is not disposed inside its own
                ' Closed event.
                AddHandler cms.Closed, Sub(s, ev) Me.BeginInvoke(New MethodInvoker(AddressOf cms.Dispose))
                cms.Show(dwfMain, x, y)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Keeps only the selected objects that belong to the clicked layer or theme and deselects the
    ''' rest.
    ''' </summary>
    Private Sub OnSelectionRectangleContextMenuClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs)
        ' Items without a Tag are ignored.
        If Not e.ClickedItem.Tag Is Nothing Then
            ' The mode is swapped only for the duration of the transaction and is restored at the
            ' end.
            Dim oldMode = XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode
            XMLDoc.CurrentXMLDoc.GraphDoc.BeginSelectTransaction()
            XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = e.ClickedItem.OwnerItem.Owner.Tag
            ' Deselection waits until after the loop so that SelectedObjects is not changed while
            ' it is being enumerated.
            Dim toDeselect As New List(Of ISHGBase)
            If e.ClickedItem.Tag = "LAYER" Then
                'deselect all objects that are not on the selected layer
                For Each obj As ISHGBase In XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects
                    If obj.LayerName <> e.ClickedItem.Name Then
                        toDeselect.Add(obj)
                    End If
                Next obj
            ElseIf e.ClickedItem.Tag = "THEME" Then
                For Each obj As ISHGBase In XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects
                    ' Objects without an attached node, or with a different theme, are deselected.
                    If Not obj.AttachedObjects Is Nothing AndAlso DirectCast(obj.AttachedObjects, TORTERIOGraphNode).ThemeStr = e.ClickedItem.Name Then

                    Else
                        toDeselect.Add(obj)
                    End If
                Next obj
            End If
            For Each tb In toDeselect
                tb.DeselectMe()
            Next tb
            XMLDoc.CurrentXMLDoc.GraphDoc.EndSelectTransaction()
            XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = oldMode
        End If
    End Sub

    ''' <summary>
    ''' Dispatches draw commands; DirectCast throws if the clicked item is not a ToolStripButton.
    ''' </summary>
    Private Sub toolDraw_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolDraw.ItemClicked
        ' Unchecks the previously clicked command so that only one stays checked.
        If Not pLastCmdButtonClicked Is Nothing Then
            pLastCmdButtonClicked.Checked = False
        End If
        pLastCmdButtonClicked = e.ClickedItem
        Me.UnCheckCommands(e.ClickedItem)
        ' An unchecked button starts its command; a checked one aborts the command that is
        ' running.
        If DirectCast(e.ClickedItem, ToolStripButton).Checked = False Then
            Select Case e.ClickedItem.Name
                Case tsbDrawSymbol.Name
                    Try
                        ' The %APPPATH% placeholder matches however it is cased, doubled backslashes
                        ' are collapsed and backslashes become the platform's separator. For
                        ' example, "%AppPath%\\sym.png" becomes AppDataPath & "\sym.png".
                        Dim img As Image = Image.FromFile(Strings.Replace(My.Settings.us_StdSymbol, "%APPPATH%", PlugInLib.PlugInManager.AppDataPath, Compare:=CompareMethod.Text).Replace("\\", "\").Replace("\"c, IO.Path.DirectorySeparatorChar))
                        XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Symbol, img)
                    Catch ex As Exception
                        LogHandler.ShowError(GetType(ViewerDoc), TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$toolDraw_ItemClicked"), TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$toolDraw_ItemClicked_TITLE"), ex)
                    End Try
                Case tsbDrawPoly.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.PolyLine)
                Case tsbDrawArea.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Area)
                Case tsbDrawAreaFilled.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.FilledArea)
                Case tsbDrawText.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Text)
                Case tsbDrawCircle.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Circle)
                Case tsbDrawCircleFilled.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.FilledCircle)
                ' These three cases issue the same commands as the modify toolbar.
                Case tsbDeleteGItem.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Delete)
                Case tsbCopyGItem.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Copy)
                Case tsbMoveGItem.Name
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Move)
            End Select
        Else
            XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Abort)
        End If
        ' Gives focus back to the drawing control so it receives input for the started command.
        dwfMain.Focus()
    End Sub

    ''' <summary>
    ''' Dispatches modify commands; unlike the draw toolbar, the button state is not checked and no
    ''' Abort is sent.
    ''' </summary>
    Private Sub toolModify_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles toolModify.ItemClicked
        If Not pLastCmdButtonClicked Is Nothing Then
            pLastCmdButtonClicked.Checked = False
        End If
        pLastCmdButtonClicked = e.ClickedItem
        Me.UnCheckCommands(e.ClickedItem)
        Select Case e.ClickedItem.Name
            Case tsbDeleteGItem.Name
                ' Holding Shift runs a cleanup pass instead of starting an interactive delete.
                If My.Computer.Keyboard.ShiftKeyDown Then
                    Dim toDeleteList As New List(Of ISHGBase)
                    For Each b As ISHGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                        If TypeOf b Is ISHGPolyLine Then
                            Dim polyline = DirectCast(b, ISHGPolyLine)
                            ' A polyline with zero area and zero perimeter is degenerate and is
                            ' removed.
                            If polyline.Area = 0 AndAlso polyline.Perimeter = 0 Then
                                toDeleteList.Add(b)
                            End If
                        ElseIf TypeOf b Is ISHGText AndAlso b.Name.Contains("_Pnt") Then
                            ' The owner name is cut at the first "_Pnt". For example, "Line7_Pnt3"
                            ' gives "Line7", and the text is removed if GraphObjects has no key
                            ' "Line7".
                            Dim nameWithoutIndex As String = b.Name.Substring(0, b.Name.IndexOf("_Pnt"))
                            If Not XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.ContainsKey(nameWithoutIndex) Then
                                toDeleteList.Add(b)
                            End If
                        End If
                    Next b
                    ' Removal happens after the loop so that GraphObjects is not changed during
                    ' enumeration. A polyline removed in this pass still counted as present above,
                    ' so its labels stay until the next run.
                    For Each b As ISHGBase In toDeleteList
                        XMLDoc.CurrentXMLDoc.GraphDoc.RemoveGraphObject(b)
                    Next b
                Else
                    XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Delete)
                End If
            Case tsbCopyGItem.Name
                XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Copy)
            Case tsbMoveGItem.Name
                XMLDoc.CurrentXMLDoc.GraphDoc.ExcecuteCmd(ISHGDocument.DrawCommands.Move)
        End Select
        ' Returns focus to the drawing control after the command is issued.
        dwfMain.Focus()
    End Sub

#End Region

End Class
