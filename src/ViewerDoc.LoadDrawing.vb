' Loads DWF drawings into the embedded viewer control dwfMain, finishes each load once the viewer
' reports it, and builds the node context menu. OpenDrawing suspends the 2D engine, optionally
' points the viewer at a shadow copy, and turns on the wait cursor. The load then finishes
' asynchronously: NewEndLoadItem sees the SHEET item and posts EndLoadDrawingHanlder, which sets
' captions, raises OnEndLoadDrawing and restarts the 2D engine. pSourcePath, pLastDrawing and
' pItemLoading are shared across these steps, and the end handler is only posted while
' pLastDrawing differs from pSourcePath. BuildNodeContextMenu creates a fresh menu on each request
' and forwards clicks through ViewerContextMenuClicked.
Imports System.IO
Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Global members"
#End Region

#Region "Controls"
#End Region

#Region "Public Events"

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Lade ein DWF
    ''' </summary>
    ''' <param name="Path"></param>
    ''' <remarks></remarks>
    Public Sub OpenDrawing(ByVal Path As String, Optional ByVal Add2BackNav As Boolean = True)
        Try
            ' The start time is kept so EndLoadDrawingHanlder can compute pLastDwfLoadLoadDuration
            ' and the traced load time.
            pDrawingOpenTime = DateTime.Now
            ' The previous drawing goes to the front of the back list only when one was open and
            ' it is a different file, so reopening the same path adds no duplicate entry.
            If Add2BackNav AndAlso Not String.IsNullOrEmpty(pSourcePath) AndAlso pSourcePath <> Path Then
                pBackLinks.Insert(0, pSourcePath)
                tsbNavBack.Enabled = True
            End If
            ' The graph document is suspended while the viewer swaps files and is resumed either
            ' by EndLoadDrawingHanlder or by the failure branch below.
            ShutDown2DEngine()
            ' Clearing pLastDrawing makes the SHEET check in NewEndLoadItem see a change, so the
            ' end handler gets posted even when the same path is opened again.
            pLastDrawing = ""
            Me.dwfMain.SourcePath = ""
            If (Not XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing) Then
                XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.Compress = My.Settings.us_CompressXML
            End If
            Dim tempPath As String = String.Empty
            If pShadowCopy = True Then
                ' ShadowCopyFile returns Nothing on any failure, and VB string comparison treats
                ' Nothing as equal to String.Empty, so the test below catches a failed copy.
                tempPath = ShadowCopyFile(Path)
            End If
            ' The viewer loads either the copy or the original, but pSourcePath and pFile2Load
            ' always keep the original path, so captions, back navigation and reload refer to the
            ' real file.
            If pShadowCopy = False OrElse tempPath <> String.Empty Then
                If pShadowCopy = True Then
                    pFile2Load = Path
                    Me.dwfMain.SourcePath = tempPath
                    pSourcePath = Path
                Else
                    pFile2Load = Path
                    Me.dwfMain.SourcePath = Path
                    pSourcePath = Path
                End If
            Else
                ' If the shadow copy failed, nothing is loaded; the engine is resumed here because
                ' no end-of-load event will arrive to do it.
                StartUp2DEngine()
                Exit Sub
            End If
            ' --------------------------------------------------------------------------------------
            ' Viewer STATUS
            ' --------------------------------------------------------------------------------------

            Application.UseWaitCursor = True
            ' The wait cursors stay on until EndLoadDrawingHanlder turns them off.
            Me.dwfMain.UseWaitCursor = True
        Catch ex As Exception
            ' Errors are only logged, so the engine may remain suspended if the failure happened
            ' after ShutDown2DEngine.
            LogHandler.LogError(GetType(ViewerDoc), "Fehler beim laden der DWF." & vbNewLine & "DWF: " & Path & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Warten bis die Plot-Seite geladen ist
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub WaitForPageLoaded()
        Dim i As Integer = 0
        Dim pWaitTimeOut As Integer = 90 'Seconds

        Dim pSleepTime As Integer = 200
        ' With 90 seconds and 200 ms steps this gives 90 * 1000 / 200 = 450 polling rounds at
        ' most.
        Dim pMaxCounter As Double = pWaitTimeOut * 1000 / pSleepTime
        While pItemLoading AndAlso i < pMaxCounter
            Threading.Thread.Sleep(pSleepTime)
            ' DoEvents pumps the message queue between sleeps so the viewer events and the posted
            ' EndLoadDrawingHanlder can run on this thread while it waits.
            Application.DoEvents()
            i += 1
        End While
        ' After a timeout pItemLoading is still True and the end handler is not called here.
        If pItemLoading = False Then
            EndLoadDrawingHanlder()
        End If
    End Sub
    ''' <summary>
    ''' Zeichnet das Viewer-Steuerelement neu
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub RefreshDwfMain()
        Me.dwfMain.Refresh()
    End Sub
    ''' <summary>
    ''' Zeichnung neu laden
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ReloadDrawing()

        Try
            ' An empty pSourcePath means nothing has been opened yet, so there is nothing to
            ' reload.
            If pSourcePath <> String.Empty Then
                Dim fileString As String = pSourcePath
                If System.IO.File.Exists(fileString) Then
                    ' All three values are cleared so OpenDrawing treats the file as new; with
                    ' pSourcePath empty and Add2BackNav False, no back-navigation entry is added.
                    Me.dwfMain.SourcePath = ""
                    pSourcePath = ""
                    pLastDrawing = ""
                    OpenDrawing(fileString, False)
                Else
                    ' A file that has disappeared since it was opened is reported to the user
                    ' instead of being reopened.
                    LogHandler.ShowError(GetType(ViewerDoc), Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$ReloadDrawing"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ReloadDrawing_TITLE"))
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Liefert einen Pfad zu einer Kopie der angegebenen Datei.
    ''' </summary>
    ''' <param name="path"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Function ShadowCopyFile(ByVal path As String) As String

        Try
            ' Copies are placed in a ShadowCopy folder under the plug-in temp path, and the folder
            ' is created on first use.
            Dim tempPath As String = System.IO.Path.Combine(PlugInLib.PlugInManager.AppTempPath, "ShadowCopy")
            If System.IO.Directory.Exists(tempPath) = False Then
                System.IO.Directory.CreateDirectory(tempPath)
            End If
            Dim fileName As String
            Dim filePath As String
            ' Clean first
            For Each itmDWF As String In System.IO.Directory.GetFiles(tempPath, "*.dwf")
                Try
                    ' Files that cannot be deleted, for example because a viewer still holds them,
                    ' are skipped silently so cleanup never stops the copy.
                    System.IO.File.Delete(itmDWF)
                Catch ex As Exception

                End Try
            Next

            ' Random.Next excludes its upper bound, so the name is a number from 5000 to 89999,
            ' for example 12345.dwf.
            fileName = CStr(New Random().Next(5000, 90000))
            filePath = System.IO.Path.Combine(tempPath, fileName & ".dwf")

            ' If cleanup left a file with the same random name, that file is removed first,
            ' because File.Copy without overwrite throws when the target exists.
            If System.IO.File.Exists(filePath) = True Then
                System.IO.File.Delete(filePath)
            End If
            System.IO.File.Copy(path, filePath)
            Return filePath
        Catch ex As Exception
            ' Any failure yields Nothing, which OpenDrawing treats as a failed copy.
            Return Nothing
        End Try
    End Function

#End Region

#Region "EndLoadDrawing"
    Private Sub EndLoadDrawingHanlder()
        ' The caption uses the original path, not the shadow copy; for C:\Plans\EG.dwf it becomes
        ' "Grafik  -  EG".
        Me.Text = "Grafik  -  " & Path.GetFileNameWithoutExtension(pSourcePath)
        Me.TabText = Me.Text
        Me.ToolTipText = Me.Text

        ' In a floating window the caption is cleared, the message queue is pumped once, and then
        ' the caption is set again, so the floating frame picks up the new text.
        If Me.DockState = WeifenLuo.WinFormsUI.Docking.DockState.Float Then
            ' Workarround with TreeNodeName
            Me.Text = ""
            Me.TabText = ""
            Me.ToolTipText = ""
            System.Windows.Forms.Application.DoEvents()
            Me.Text = "Grafik  -  " & Path.GetFileNameWithoutExtension(pSourcePath)
            Me.TabText = Me.Text
            Me.ToolTipText = Me.Text
        End If

        ' The current plan path is stored in the session under this class's type name so other
        ' components can read it.
        Call SessionService.Set(GetType(ViewerDoc).ToString(), "ELDATIAView_ViewerDoc_CurrentPlan", pSourcePath)
        pLastDwfLoadLoadDuration = (DateTime.Now - pDrawingOpenTime)
        Try
            ' A failure in the IFC pane is logged and does not stop the rest of the end-of-load
            ' sequence.
            Call IFC_OnEndLoadDrawing(pSourcePath, False)
        Catch ex As Exception
            ' The IFC pane needs WPF, which not every runtime can load; the 2D plan still opens.
            LogHandler.LogError(GetType(ViewerDoc), "IFC-Ansicht nicht verfügbar.", ex)
        End Try
        ' Subscribers are notified before the 2D engine is resumed and before pItemLoading is
        ' cleared.
        RaiseEvent OnEndLoadDrawing(Me, New EventArgs)
        StartUp2DEngine()
        ' Clearing pItemLoading releases any WaitForPageLoaded loop.
        pItemLoading = False
        Application.UseWaitCursor = False
        Me.dwfMain.UseWaitCursor = False
        Try
            ' The trace records the load time in seconds and pFile2Load; trace errors are ignored
            ' so they cannot affect the viewer.
            TORTERIO.PlugInLib.PlugInManager.Instance.DBTrace.WriteLog(XMLStructure.XMLProject.ActiveProject.DefaultDataSource, SessionService.Get("UID", 0), "ELDATIA-View", String.Empty, "OpenDrawing", "", "LoadTime: " & (DateTime.Now - pDrawingOpenTime).TotalSeconds.ToString & vbNewLine & pFile2Load, False)
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "Startup 2DEngine"
    Private Sub ShutDown2DEngine()
        If Not TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
            If Not TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                ' Suspending only happens when both the current XML document and its graph
                ' document exist; otherwise the call does nothing.
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Suspended = True
            End If
        End If
    End Sub
    Private Sub StartUp2DEngine()
        If Not TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
            If Not TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                ' The graph buffer is refreshed before the handlers are attached and the control
                ' is bound.
                UpdateBufGfx()
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.AddRequestRedrawHandler(AddressOf RedrawRequest)
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SetToolTipRequestEventHandler(AddressOf ToolTipRequested)
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SetCommandCommitAbortEventHandler(AddressOf CommandCommitAbort)
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SetBoundControl(Me.dwfMain)
                ' Suspended is cleared only after the bound control and handlers are set, so the
                ' engine resumes against the new viewer state.
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Suspended = False
                ' DisableCorrection comes from the property service and defaults to True when the
                ' property is not set.
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.DisableCorrection = PropertyService.Get(Of Boolean)("ELDATIAView.Drawing.DisableCorrection", True)

                ' Each registration is keyed by a newly generated GUID string.
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.AddEventHandler(System.Guid.NewGuid.ToString, New TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.DisplayScaleChanged(AddressOf OnDisplayScaleChanged))

                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.AddEventHandler(System.Guid.NewGuid.ToString, New TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.SelectionChanged(AddressOf IFC_OnXmlDocSelectedElementChanged))
                ' Selection changes go to both the IFC handler and the local SelectionChanged
                ' handler.
                TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.AddEventHandler(System.Guid.NewGuid.ToString, New TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.SelectionChanged(AddressOf SelectionChanged))
                ' The viewer coordinates are read at the end, once the engine is active again.
                ReadViewerCoords()
            End If
        End If
    End Sub
#End Region
#Region "Context Menu"
    Private Sub BuildNodeContextMenu(Node As XMLStructure.TORTERIOGraphNode, Location As Point)
        ' The Static menu lives across calls, but each call disposes the previous instance and
        ' builds a new one, so handlers added below never pile up on the same strip.
        Static ViewerContextMenu As New System.Windows.Forms.ContextMenuStrip
        Dim pItem As ToolStripItem

        Dim pLinkExist As Boolean
        Dim pLink As XMLStructure.TORTERIOFileLink

        ' Commands
        Dim pText As String
        ViewerContextMenu.Dispose()
        ViewerContextMenu = New System.Windows.Forms.ContextMenuStrip
        ' ---------------------------------------------------------------------------------------------------
        ' 1 - Links
        ' ---------------------------------------------------------------------------------------------------
        If Not Node.FileLinks Is Nothing AndAlso Node.FileLinks.Count > 0 Then
            For Each pLink In Node.FileLinks
                ' Only forward links are listed; other links fall into the empty branch and are
                ' skipped.
                If Not pLink.IsForwardLink Then
                Else
                    ' The first forward link adds a "Verknüpfungen" header item tagged with that
                    ' link, followed by a separator.
                    If pLinkExist = False Then
                        pLinkExist = True
                        Dim pMenu As New System.Windows.Forms.ToolStripMenuItem("Verknüpfungen")
                        pMenu.Font = Me.lblContextFont.Font
                        ViewerContextMenu.Items.Add(pMenu)
                        pMenu.Tag = pLink
                        ViewerContextMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
                    End If
                    If Not pLink.Name Is Nothing AndAlso pLink.Name.Length > 0 Then
                        ' The display text is the link name or, if there is none, the file name
                        ' without extension, plus any comment; for example a link with no name,
                        ' file Plan1 and comment EG shows "Plan1 (EG)".
                        pText = pLink.Name
                    Else
                        pText = pLink.FileNameExtLess
                    End If
                    If (Not pLink.Comment Is Nothing AndAlso pLink.Comment.Length > 0) Then
                        pText += " (" & pLink.Comment & ")"
                    End If
                    Dim pItemLink As ToolStripItem = ViewerContextMenu.Items.Add(pText)
                    pItemLink.Tag = pLink
                End If


            Next
        End If
        ' A separator after the links is added only when link items exist.
        If ViewerContextMenu.Items.Count > 0 Then
            Dim pSeperator As System.Windows.Forms.ToolStripSeparator = New System.Windows.Forms.ToolStripSeparator
            ViewerContextMenu.Items.Add(pSeperator)
        End If

        ' Each selection entry carries a DWFMenuItem value in its Tag, which subscribers of
        ' ViewerContextMenuClicked can read from the clicked item.
        Dim pMainMenu As System.Windows.Forms.ToolStripMenuItem = ViewerContextMenu.Items.Add("Auswählen...")
        pMainMenu.DropDownItems.Add("Element wählen").Tag = DWFMenuItem.SelectNode
        pMainMenu.DropDownItems.Add("Grafisches Element wählen").Tag = DWFMenuItem.SelectGBase

        If Not Node.Theme Is Nothing Then
            pMainMenu.DropDownItems.Add("Elemente mit gleichem Thema (" & Node.Theme.ThemeName & ")").Tag = DWFMenuItem.SelectAllElementsByTheme
        End If
        If Not Node.GElement Is Nothing Then
            pMainMenu.DropDownItems.Add("Elementer gleicher Ebene (" & Node.GElement.Layer.Name & ")").Tag = DWFMenuItem.SelectAllElementsByLayer
        End If
        pMainMenu.DropDownItems.Add("Gleiche Elemente").Tag = DWFMenuItem.SelectAllSameGElements

        ' The null-conditional chain yields Nothing if any part is missing, so isSingleSelected is
        ' True only when exactly one object is selected.
        Dim isSingleSelected As Boolean? = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc?.SelectedObjects?.Count = 1

        If isSingleSelected.HasValue AndAlso isSingleSelected.Value = True Then
            ' Selecting neighbours is offered only for a single selected polyline.
            If TypeOf XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0) Is TORTERIO2DEngine.TORTERIOGraphObjects.ISHGPolyLine AndAlso isSingleSelected.HasValue Then
                pMainMenu.DropDownItems.Add("Benachbarte Elemente wählen").Tag = DWFMenuItem.SelectAllNeighbors
            End If

        End If

        ' Subscribers can add their own items here, before the closing separator and the cancel
        ' item.
        RaiseEvent ViewerContextMenuCreated(ViewerContextMenu, Nothing)
        ViewerContextMenu.Items.Add(New System.Windows.Forms.ToolStripSeparator)
        pItem = ViewerContextMenu.Items.Add("Abbrechen")
        ' The cancel item has no Tag, so handlers can tell it apart from real commands.
        pItem.Tag = Nothing
        AddHandler ViewerContextMenu.ItemClicked, AddressOf NodeContextMenuClicked
        ' Top-level clicks and clicks in the selection submenu both go to the same handler.
        AddHandler pMainMenu.DropDownItemClicked, AddressOf NodeContextMenuClicked

        AddHandler ViewerContextMenu.Closed, AddressOf NodeContextMenuHide
        ViewerContextMenu.Show(Me.dwfMain, Location)
    End Sub
    Private Sub NodeContextMenuClicked(sender As Object, e As ToolStripItemClickedEventArgs)
        ' For submenu clicks the sender is the menu item, so its owning strip is hidden
        ' explicitly; a top-level click comes from the ContextMenuStrip itself.
        If Not TypeOf sender Is ContextMenuStrip AndAlso TypeOf sender Is ToolStripItem Then
            CType(sender, ToolStripItem).Owner.Hide()
        End If
        ' The event receives the original sender and arguments, including the clicked item and its
        ' Tag.
        RaiseEvent ViewerContextMenuClicked(sender, e)
    End Sub
    Private Sub NodeContextMenuHide(ByVal sender As Object, ByVal e As ToolStripDropDownClosedEventArgs)


    End Sub
#End Region


    Private Sub dwfMain_OnEndLoadItem(ByVal sender As Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnEndLoadItemEvent)
        Static pLastLoadedSourcePath As String = ""
        ' This counter makes the block below run only on every second event, alternating between 0
        ' and 1.
        Static pEndLoadCounter As Integer = 0
        pInFunctionEndLoadItem = True

        Dim pItemName As String = e.bstrItemName
        Me.lstViewLog.Items.Insert(0, "OnEndLoadItem Name: " & pItemName)
        If Not e.vData Is Nothing Then
            Dim pData As Object = e.vData
            Dim pResult As String
            If pItemName = "DOCUMENT" Then
                pResult = "DWF file path is " & pData.ToString
            ElseIf pItemName = "SECTION" Then
                pResult = "Section descriptor is " & pData.ToString
            ElseIf pItemName = "VIEWER" Then
                pResult = "The viewer is loaded, Viewer API's such as SourcePath and all option settings are available"
            End If
            Me.lstViewLog.Items.Insert(0, "OnEndLoadItem Result: " & pResult)

        End If
        ' -----------------------------------------------------------------------------------------------------
        ' Bearbeiten:(TORTERIO_NET_Bereich)
        ' -----------------------------------------------------------------------------------------------------


        ' 2 x WARTEN
        If pEndLoadCounter > 0 Then
            pEndLoadCounter = 0
            ' The end handler is posted only once per source path, because the last path is kept
            ' in a Static variable.
            If pLastLoadedSourcePath <> Me.pSourcePath Then
                pLastLoadedSourcePath = pSourcePath
                ' ------------------------------------------------------------------------------------------------
                ' Caution: Asynchronous call which can have some unwanted sideeffect
                ' ------------------------------------------------------------------------------------------------
                Dim d As New FormCrossThreadDelegate(AddressOf Me.EndLoadDrawingHanlder)
                ' BeginInvoke queues the handler on the UI thread to run after this event handler
                ' returns.
                Me.BeginInvoke(d)
            End If
        Else
            pEndLoadCounter += 1
        End If

        ' -----------------------------------------------------------------------------------------------------
        ' Ende
        ' -----------------------------------------------------------------------------------------------------

        Try
            ' Each command runs in its own Try so that a failure of the first does not stop the
            ' second.
            dwfMain.ExecuteCommand("SELECTORTOOL")
        Catch ex As Exception

        End Try
        Try
            dwfMain.ExecuteCommand("SELECT")
        Catch ex As Exception

        End Try

        pInFunctionEndLoadItem = False

    End Sub

    Private Sub NewEndLoadItem(ByVal sender As Object, ByVal e As AxExpressViewerDll.IAdViewerEvents_OnEndLoadItemEvent) Handles dwfMain.OnEndLoadItem
        Dim pData As Object = e.vData
        Dim pItemName As String = e.bstrItemName

        If Not pData Is Nothing Then
            Dim pResult As String
            If pItemName = "DOCUMENT" Then
                pResult = "DWF file path is " & pData.ToString
            ElseIf pItemName = "SECTION" Then
                pResult = "Section descriptor is " & pData.ToString
            ElseIf pItemName = "VIEWER" Then
                pResult = "The viewer is loaded, Viewer API's such as SourcePath and all option settings are available"
            End If
            Me.lstViewLog.Items.Insert(0, "OnEndLoadItem Result: " & pResult)


            ' Only the SHEET item drives the end of loading; a VIEWER item has no effect here.
            If pItemName = "VIEWER" Then
                If Me.dwfMain.InvokeRequired Then


                Else

                End If
            ElseIf pItemName = "SHEET" Then
                ' Comparing with pLastDrawing makes the end handler run once per opened path even
                ' if several SHEET items arrive.
                If pLastDrawing <> Me.pSourcePath Then
                    pLastDrawing = pSourcePath
                    ' Posting the handler keeps the caption, event and engine restart out of the
                    ' viewer's event callback.
                    Me.BeginInvoke(New FormCrossThreadDelegate(AddressOf Me.EndLoadDrawingHanlder))
                    If Me.dwfMain.InvokeRequired Then

                    Else
                        ' On the UI thread the loading flag is cleared at once;
                        ' EndLoadDrawingHanlder clears it again when it runs.
                        pItemLoading = False
                    End If
                End If
            End If

        End If

        Try
            ' The timer is enabled after every load item, and errors while enabling it are
            ' ignored.
            timViewerSelectorSetDelay.Enabled = True
        Catch ex As Exception

        End Try

    End Sub
    Private Sub PaperVisibleSet(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Toggle Visible
        If CType(Me.dwfMain.DocumentHandler, EPlotViewer.IAdPageViewer2).PaperVisible Then
            CType(Me.dwfMain.DocumentHandler, EPlotViewer.IAdPageViewer2).PaperVisible = False
        Else
            CType(Me.dwfMain.DocumentHandler, EPlotViewer.IAdPageViewer2).PaperVisible = True
        End If
    End Sub
End Class
