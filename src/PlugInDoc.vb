' Hosts the plugin manager in a dockable panel that lists plugins in a folder tree, shows details
' for the selected one, and opens plugins on request. InitializePlugIns must run first: it creates
' the manager, builds the tree, opens the plugins saved in the startup setting, and subscribes to
' the manager's events. Those events are re-raised as this document's own events, so the host only
' listens here. Drawing and selection changes go the other way, from the host into the manager.
' The pDropEvent flag stops the startup checkbox from writing the setting while the code itself
' sets the checkbox.
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure.XMLDocument
Imports WeifenLuo.WinFormsUI.Docking

Public Class PlugInDoc
    Inherits DockContent

    ''' <summary>
    ''' Raised by ReqOpenDrawing with the file name as the file system spells it, only for files
    ''' that exist.
    ''' </summary>
    Public Event RequestOpenDrawing As RequestOpenDrawingEventHandler

    Public Event RefreshViewEvent As EventHandler
    Public Event ReloadDrawingEvent As EventHandler
    Public Event SetViewEvent(sender As Object, e As TORTERIO.PlugInLib.ViewEventArgs)
    ''' <summary>
    ''' ByRef here and in GetView lets a handler assign a new ViewEventArgs that travels back to the
    ''' plugin that asked for the view.
    ''' </summary>
    Public Event GetViewEvent(sender As Object, ByRef e As TORTERIO.PlugInLib.ViewEventArgs)
    Public Event ZoomOnElementEvent(sender As Object, e As TORTERIO.PlugInLib.ZoomEventArgs)
    Public Event ZoomExtendsEvent As EventHandler
    Public Event GetBitmapEvent(sender As Object, e As TORTERIO.PlugInLib.ImageEventArgs)
    Public Event UpdateViewEvent(sender As Object)
    Public Event OpenThemeReportEvent As EventHandler(Of TORTERIO.PlugInLib.OpenThemeReportEventArgs)

    ''' <summary>
    ''' Nothing until InitializePlugIns runs; every public method except the constructor
    ''' dereferences it.
    ''' </summary>
    Private pPlugInManager As TORTERIO.PlugInLib.PlugInManager

    ''' <summary>
    ''' While True, chkLoadPlugIn_CheckedChanged exits at once. This lets code set the checkbox to
    ''' show the stored state without appending to or removing from the startup setting.
    ''' </summary>
    Private pDropEvent As Boolean
    ''' <summary>
    ''' Covers only the XMLDocChanged call in DrawingChanged, not the GraphDocChanged call after it.
    ''' </summary>
    Private pLastDrawingChangedDuration As TimeSpan

    ''' <summary>
    ''' Snapshot of the root nodes taken at the end of InitializePlugIns. FilterTreeView always
    ''' rebuilds the visible tree from these clones, not from the nodes currently shown.
    ''' </summary>
    Private m_OriginalNodes As New List(Of TreeNode)

    Public ReadOnly Property PManager As PlugInManager
        Get
            Return pPlugInManager
        End Get
    End Property

    Public ReadOnly Property LastDrawingChangedDuration As TimeSpan
        Get
            Return pLastDrawingChangedDuration
        End Get
    End Property

    Public Sub New()

        ' Dieser Aufruf ist erforderlich für den Designer
        InitializeComponent()

        ' Fügen Sie alle Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        trvPlugIns.TreeViewNodeSorter = New PlugInSorter
        ' The form uses the theme's dark colour and the description box the light one, so the
        ' description stands out from the panel.
        Me.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        txtPlugInDesc.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorLight
        ' With AutoSize off, the search box keeps the height set in the designer instead of the
        ' font-derived height.
        tbSearch.AutoSize = False
        Icon = Win32.Win32API.IconFromBitmap(Global.TORTERIO.My.Resources.Resources.Erweiterung_32)
    End Sub

    ''' <summary>
    ''' The order matters. The tree is filled before startup plugins open, and the manager's events
    ''' are subscribed only after that. Events a plugin raises while it is opened at startup are
    ''' therefore not relayed to the host.
    ''' </summary>
    Public Sub InitializePlugIns(ByVal MainDockPanel As WeifenLuo.WinFormsUI.Docking.DockPanel, ByVal InfoPanel As TORTERIO.PlugInLib.IInfoPanel, ByVal propertyGrid As IPropertyGrid, ByVal CommandLineArgs As Dictionary(Of String, String))
        Dim PlugInCont As PlugInContainer

        ' The plugin folder is the "plugins" subfolder of the executable's directory.
        ' AddPlugIn2Tree strips this prefix from assembly locations to get the folder structure.
        pPlugInManager = New TORTERIO.PlugInLib.PlugInManager(Application.StartupPath & "\plugins\",
                                                         Me,
                                                         MainDockPanel,
                                                         CommandLineArgs)

        pPlugInManager.InfoPanel = InfoPanel
        pPlugInManager.PropertyGrid = propertyGrid

        ' With the flag set, LoadPlugIns is skipped, and the tree and startup loop work only with
        ' what PlugIns already holds.
        If Not PropertyService.Get(Of Boolean)("ELDATIAView.Core.DisablePlugins", False) Then
            pPlugInManager.LoadPlugIns()
        End If

        ' Guards the checkbox in case adding nodes selects one and fires AfterSelect while the
        ' tree is built.
        pDropEvent = True
        For Each PlugInCont In pPlugInManager.PlugIns.Values
            ' Service plugins are kept out of the tree, so the user cannot open or pick them as
            ' startup plugins.
            If PlugInCont.ServicePlugIn = False Then
                AddPlugIn2Tree(PlugInCont)
            End If
        Next
        pDropEvent = False

        Dim Plugins As String() = My.Settings.ss_PlugInStartUp.Split(";")

        'die Plugins öffnen, welche als Start geladen, resp. geöffnet werden
        For Each PlugIn As String In Plugins
            PlugInCont = pPlugInManager.PlugIn(PlugIn)
            If PlugInCont IsNot Nothing Then
                OpenPlugIn(PlugInCont)
            End If
        Next

        AddHandler pPlugInManager.OpenDWF, AddressOf ReqOpenDrawing
        AddHandler pPlugInManager.RefreshView, AddressOf Me.RefreshView
        AddHandler pPlugInManager.ReloadDrawingEvent, AddressOf Me.ReloadDrawing
        AddHandler pPlugInManager.SetViewEvent, AddressOf Me.SetView
        AddHandler pPlugInManager.GetViewEvent, AddressOf Me.GetView
        AddHandler pPlugInManager.ZoomOnElementEvent, AddressOf Me.ZoomOnElement
        AddHandler pPlugInManager.ZoomExtendsEvent, AddressOf Me.ZoomExtends
        AddHandler pPlugInManager.GetBitmapEvent, AddressOf Me.GetBitmap
        AddHandler pPlugInManager.UpdateViewEvent, AddressOf Me.UpdateView
        AddHandler pPlugInManager.OpenThemeReportEvent, AddressOf Me.OnOpenThemeReport
        AddHandler pPlugInManager.RequestApplicationExitEvent, AddressOf OnRequestApplicationExit
        AddHandler pPlugInManager.ForceApplicationExitEvent, AddressOf OnForceApplicationExit
        AddHandler pPlugInManager.SelectDrawingFilesEvent, AddressOf OnSelectDrawingFiles

        ' The snapshot is taken after all nodes exist, so a later filter starts from the complete
        ' tree.
        For Each aNode As TreeNode In trvPlugIns.Nodes
            m_OriginalNodes.Add(aNode.Clone)
        Next
    End Sub

    ''' <summary>
    ''' Expects a current XML document. The manager is told about the XML document first and then
    ''' about its graph document.
    ''' </summary>
    Public Sub DrawingChanged()
        Dim StartTime = Date.Now

        pPlugInManager.XMLDocChanged(XMLDoc.CurrentXMLDoc)

        pLastDrawingChangedDuration = Date.Now - StartTime

        pPlugInManager.GraphDocChanged(XMLDoc.CurrentXMLDoc.GraphDoc)
    End Sub

    ''' <summary>
    ''' Passes the host's selection to the manager, which distributes it to the plugins.
    ''' </summary>
    Public Sub SelectionChanged(Elements As TORTERIOCollections.TORTERIOHashArrayList)
        pPlugInManager.SelectedGraphElementsChanged(Elements)
    End Sub

    Private Sub cmdOpenPlugIn_Click(sender As Object, e As EventArgs)
        If trvPlugIns.SelectedNode Is Nothing Then
            MsgBox("Bitte zuerst ein PlugIn wählen!", MsgBoxStyle.Critical, "Fehler...")
        Else
            OpenPlugIn(CType(trvPlugIns.SelectedNode.Tag, PlugInContainer))
        End If
    End Sub

    ''' <summary>
    ''' Keeps the startup setting in step with the checkbox. Checking appends "FullName;" and
    ''' unchecking removes every occurrence of it. Nothing is saved here;
    ''' cmdResetPlugInSettings_Click is the only place that calls Save.
    ''' </summary>
    Private Sub chkLoadPlugIn_CheckedChanged(sender As Object, e As EventArgs) Handles chkLoadPlugIn.CheckedChanged
        Dim PlugInCont As PlugInContainer

        If pDropEvent Then Exit Sub

        ' The null-conditional handles the case where no node is selected. Folder nodes have no
        ' Tag and also end here as Nothing.
        PlugInCont = CType(trvPlugIns.SelectedNode?.Tag, PlugInContainer)

        If PlugInCont Is Nothing Then Exit Sub

        If chkLoadPlugIn.Checked Then
            My.Settings.ss_PlugInStartUp &= PlugInCont.PlugInAssembly.FullName & ";"
        Else
            My.Settings.ss_PlugInStartUp = My.Settings.ss_PlugInStartUp.Replace(PlugInCont.PlugInAssembly.FullName & ";", "")
        End If
    End Sub


    ''' <summary>
    ''' Folder nodes (no Tag) disable the detail controls. Plugin nodes fill in the description,
    ''' startup state, version and file data. pDropEvent wraps both branches so that setting Checked
    ''' does not rewrite the setting.
    ''' </summary>
    Private Sub trvPlugIns_NodeMouseClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trvPlugIns.NodeMouseClick
        If e.Node.Tag Is Nothing Then
            pDropEvent = True
            txtPlugInDesc.Enabled = False
            chkLoadPlugIn.Enabled = False
            lblPlugVersion.Text = "kein PlugIn gewählt!"
            pDropEvent = False
        Else
            pDropEvent = True
            txtPlugInDesc.Enabled = True
            chkLoadPlugIn.Enabled = True
            txtPlugInDesc.Text = CType(e.Node.Tag, PlugInContainer).PlugInDescription
            ' Shows the checkbox as ticked when the assembly's full name followed by ";" appears
            ' in the startup setting. This is the same token that chkLoadPlugIn_CheckedChanged
            ' adds and removes.
            chkLoadPlugIn.Checked = CBool(IIf(My.Settings.ss_PlugInStartUp.Contains(CType(e.Node.Tag, PlugInContainer).PlugInAssembly.FullName & ";"), True, False))

            lblPlugVersion.Text = CType(e.Node.Tag, PlugInContainer).PlugInAssembly.GetName.Version.ToString(3)

            Dim fl As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(CType(e.Node.Tag, PlugInContainer).AssemblyFile)
            Me.lbErstellungsdatum.Text = fl.CreationTime
            Me.lbAenderungsdatum.Text = fl.LastWriteTime
            Me.lbPfad.Text = fl.FullName

            pDropEvent = False
        End If
    End Sub
    ''' <summary>
    ''' Folder nodes do nothing on double-click; plugin nodes open through OpenPlugIn.
    ''' </summary>
    Private Sub trvPlugIns_NodeMouseDoubleClick(sender As Object, e As TreeNodeMouseClickEventArgs) Handles trvPlugIns.NodeMouseDoubleClick
        If e.Node.Tag Is Nothing Then
        Else
            OpenPlugIn(CType(e.Node.Tag, PlugInContainer))
        End If
    End Sub
    ''' <summary>
    ''' Does the same work as the mouse-click handler, so selecting with the keyboard also refreshes
    ''' the detail panel.
    ''' </summary>
    Private Sub trvPlugIns_AfterSelect(sender As Object, e As TreeViewEventArgs) Handles trvPlugIns.AfterSelect
        If e.Node.Tag Is Nothing Then
            pDropEvent = True
            txtPlugInDesc.Enabled = False
            chkLoadPlugIn.Enabled = False
            lblPlugVersion.Text = "kein PlugIn gewählt!"
            pDropEvent = False
        Else
            pDropEvent = True
            txtPlugInDesc.Enabled = True
            chkLoadPlugIn.Enabled = True
            txtPlugInDesc.Text = CType(e.Node.Tag, PlugInContainer).PlugInDescription
            chkLoadPlugIn.Checked = CBool(IIf(My.Settings.ss_PlugInStartUp.Contains(CType(e.Node.Tag, PlugInContainer).PlugInAssembly.FullName & ";"), True, False))

            lblPlugVersion.Text = CType(e.Node.Tag, PlugInContainer).PlugInAssembly.GetName.Version.ToString(3)

            Dim fl As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(CType(e.Node.Tag, PlugInContainer).AssemblyFile)
            Me.lbErstellungsdatum.Text = fl.CreationTime
            Me.lbAenderungsdatum.Text = fl.LastWriteTime
            Me.lbPfad.Text = fl.FullName

            pDropEvent = False
        End If
    End Sub

    ''' <summary>
    ''' If the plugin is already loaded and IgnoreAlreadyOpened is False, the method only records
    ''' its name in the session under the foreground key and returns Nothing. Callers therefore get
    ''' Nothing both for an already open plugin and when nothing could be loaded.
    ''' </summary>
    Public Function OpenPlugIn(ByVal PlugInCont As PlugInContainer, Optional ByVal IgnoreAlreadyOpened As Boolean = False) As [Object]

        If pPlugInManager.LoadedPlugIns.ContainsKey(PlugInCont.PlugInName) AndAlso IgnoreAlreadyOpened = False Then
            SessionService.Set("ELDATIAView_Plugin_Foreground", PlugInCont.PlugInName)
            Return Nothing
        End If

        Dim plugin As Object = Nothing
        ' Loading runs inside a performance log section. The section label has "[Lazy]" appended
        ' for lazily loaded plugins, so the two cases can be told apart in the log.
        LogHandler.LogPerfInfoSection(Sub()
                                          plugin = pPlugInManager.LoadInDockContent(PlugInCont, True, False)
                                      End Sub, GetType(TORTERIO.PlugInDoc), PlugInCont.PlugInName, "LoadInDockContent " & If(PlugInCont.LazyLoad, "[Lazy]", ""), True)

        ' A lazily loaded plugin is returned without InitializePlugIn. Otherwise the plugin is
        ' initialized with the current document when one is open, and skipped when none is.
        If PlugInCont.LazyLoad AndAlso plugin IsNot Nothing Then
            Return plugin
        ElseIf PlugInCont.PlugIn IsNot Nothing Then
            If XMLDoc.CurrentXMLDoc IsNot Nothing Then
                LogHandler.LogPerfInfoSection(Sub() PlugInCont.PlugIn.InitializePlugIn(XMLDoc.CurrentXMLDoc.GraphDoc, XMLDoc.CurrentXMLDoc), GetType(TORTERIO.PlugInDoc), PlugInCont.PlugInName, "InitializePlugIn", True)
            End If
            Return plugin
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Clears the startup list and saves it at once. The next start then opens no plugins
    ''' automatically.
    ''' </summary>
    Private Sub cmdResetPlugInSettings_Click(sender As Object, e As EventArgs) Handles cmdResetPlugInSettings.Click
        My.Settings.ss_PlugInStartUp = ""
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Builds folder nodes from the assembly's path relative to the plugin folder. For example,
    ''' with plugin folder "C:\App\plugins\" and location "C:\App\plugins\Tools\Export\X.dll", the
    ''' path parts are Tools, Export and X.dll. "Tools" becomes a root folder node, "Export" becomes
    ''' its child, and the plugin leaf goes under "Export". The file-name part itself never becomes
    ''' a node.
    ''' </summary>
    Private Sub AddPlugIn2Tree(ByVal PlugIn As PlugInContainer)
        Dim Path = PlugIn.PlugInAssembly.Location.Replace(pPlugInManager.PlugInPath, "")
        ' Images are keyed by plugin name and added only once. Plugins without an icon reuse the
        ' image stored under "plugin".
        If Not imgFileTree.Images.ContainsKey(PlugIn.PlugInName) Then
            If PlugIn.Icon Is Nothing Then
                imgFileTree.Images.Add(PlugIn.PlugInName, imgFileTree.Images.Item("plugin"))
            Else
                imgFileTree.Images.Add(PlugIn.PlugInName, PlugIn.Icon)
            End If
        End If

        Dim paths = Path.Split("\")
        If paths.Length = 1 Then
            ' The key combines the assembly full name with the type name, so several plugin types
            ' from one assembly get separate nodes. A one-part path means the assembly lies
            ' directly in the plugin folder, so its node goes at the root.
            Dim tag = trvPlugIns.Nodes.Add(PlugIn.PlugInAssembly.FullName & PlugIn.FullTypeName, PlugIn.PlugInName)
            tag.Tag = PlugIn
            tag.ImageKey = PlugIn.PlugInName
            tag.SelectedImageKey = PlugIn.PlugInName
        ElseIf paths.Length > 1 Then
            Dim tmpPlugInTreeNode As TreeNode
            ' Folder nodes are keyed by folder name. Plugins in the same folder therefore share
            ' one node instead of creating duplicates.
            If trvPlugIns.Nodes.ContainsKey(paths(0)) Then
                tmpPlugInTreeNode = trvPlugIns.Nodes(paths(0))
            Else
                tmpPlugInTreeNode = trvPlugIns.Nodes.Add(paths(0), paths(0))
                tmpPlugInTreeNode.ImageKey = "DirClosed"
                tmpPlugInTreeNode.SelectedImageKey = "DirClosed"
            End If

            For idx As Int32 = 1 To paths.Length - 1
                If idx = paths.Length - 1 Then
                    tmpPlugInTreeNode = tmpPlugInTreeNode.Nodes.Add(PlugIn.PlugInAssembly.FullName & PlugIn.FullTypeName, PlugIn.PlugInName)
                    tmpPlugInTreeNode.Tag = PlugIn
                    tmpPlugInTreeNode.ImageKey = PlugIn.PlugInName
                    tmpPlugInTreeNode.SelectedImageKey = PlugIn.PlugInName
                ElseIf tmpPlugInTreeNode.Nodes.ContainsKey(paths(idx)) Then
                    tmpPlugInTreeNode = tmpPlugInTreeNode.Nodes.Item(paths(idx))
                Else
                    tmpPlugInTreeNode = tmpPlugInTreeNode.Nodes.Add(paths(idx), paths(idx))
                    tmpPlugInTreeNode.ImageKey = "DirClosed"
                    tmpPlugInTreeNode.SelectedImageKey = "DirClosed"
                End If
            Next
        End If

        ' Re-sorts with the PlugInSorter set in the constructor after each insertion.
        trvPlugIns.Sort()
    End Sub

#Region "Events von der Kernapplikation"

    ''' <summary>
    ''' The manager passes the file name as the sender. GetFiles with the bare name returns the
    ''' entry as the file system spells it, e.g. "plan.dwf" may become "Plan.DWF". Any exception is
    ''' swallowed, so a bad name raises nothing.
    ''' </summary>
    Private Sub ReqOpenDrawing(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim FileName As String = CStr(sender)
            If System.IO.File.Exists(FileName) Then
                Dim FileInfo As New System.IO.FileInfo(FileName)
                FileName = FileInfo.Directory.GetFiles(FileInfo.Name)(0).FullName
                RaiseEvent RequestOpenDrawing(Me, New OpenDrawingEventArgs(FileName))
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Exceptions from the host's handlers are caught here, so they never reach the plugin that
    ''' requested the refresh.
    ''' </summary>
    Private Sub RefreshView(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RaiseEvent RefreshViewEvent(sender, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ReloadDrawing(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            RaiseEvent ReloadDrawingEvent(sender, Nothing)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub GetView(ByVal sender As Object, ByRef e As TORTERIO.PlugInLib.ViewEventArgs)
        Try
            RaiseEvent GetViewEvent(sender, e)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SetView(ByVal sender As Object, ByVal e As TORTERIO.PlugInLib.ViewEventArgs)
        Try
            RaiseEvent SetViewEvent(sender, e)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the forwarders above, the zoom, bitmap and update forwarders have no Try, so a
    ''' handler's exception reaches the plugin.
    ''' </summary>
    Private Sub ZoomOnElement(ByVal sender As Object, ByVal e As TORTERIO.PlugInLib.ZoomEventArgs)
        RaiseEvent ZoomOnElementEvent(sender, e)
    End Sub

    Private Sub ZoomExtends(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent ZoomExtendsEvent(sender, e)
    End Sub

    Private Sub GetBitmap(ByVal sender As Object, ByVal e As TORTERIO.PlugInLib.ImageEventArgs)
        RaiseEvent GetBitmapEvent(sender, e)
    End Sub

    Private Sub UpdateView(sender As Object)
        RaiseEvent UpdateViewEvent(sender)
    End Sub
    ''' <summary>
    ''' Antwort der Oberfläche auf das Event OpenThemeReportEvent
    ''' Reicht das Event von den Plugins an die Startup durch.
    ''' </summary>
    ''' <param name="sender">PlugIn Handler im Sender.</param>
    ''' <param name="e">Eventargs welche die Parameter für den Report beinhalten.</param>
    ''' <remarks></remarks>
    Private Sub OnOpenThemeReport(ByVal sender As Object, ByVal e As TORTERIO.PlugInLib.OpenThemeReportEventArgs)
        RaiseEvent OpenThemeReportEvent(sender, e)
    End Sub
    ''' <summary>
    ''' Wird beim reagieren auf das SelectDrawingFilesEvent aufgerufen.
    ''' Öffnet das Dialogfenster zur Auswahl der Zeichnungsdateien.
    ''' </summary>
    ''' <param name="selectedFiles"></param>
    ''' <param name="useFmsTree"></param>
    ''' <param name="callbackNodesSelected"></param>
    Private Sub OnSelectDrawingFiles(selectedFiles As List(Of String), useFmsTree As Boolean?, callbackNodesSelected As EventHandler(Of TreeViewEventArgs))
        ' selectedFiles is both input and output. It seeds the new-style dialog, and afterwards it
        ' holds the confirmed selection or is empty after a cancel.
        Dim form As Windows.Forms.Form

        Dim useFmsTreeSetting = PropertyService.Get(Of Boolean)("ELDATIAView.Themereport.UseFMSTree", True) ' "True": Neuer Baum mit der Suchfunktion

        ' The setting defaults to True. The new-style dialog receives the callback directly, while
        ' the project tree dialog needs it hooked to its check event.
        If useFmsTreeSetting Then
            form = New FThemeReportFiles(pPlugInManager, callbackNodesSelected)
            DirectCast(form, FThemeReportFiles).Files.AddRange(selectedFiles)
        Else
            form = New ProjectFileTreeDoc
            DirectCast(form, ProjectFileTreeDoc).ShowAsDialog = True

            ' The project tree uses the saved positive and negative filters and shows checkboxes,
            ' so files are picked by checking them.
            DirectCast(form, ProjectFileTreeDoc).InitProjectFileTree(My.Settings.us_TreeFilter_Pos, My.Settings.us_TreeFilter_Neg)
            DirectCast(form, ProjectFileTreeDoc).TreeCheckBoxes = True

            ' The callback is optional; with no callback, checking a node raises nothing.
            AddHandler DirectCast(form, ProjectFileTreeDoc).TreeNodeAfterCheck, Sub(sender As Object, eventargs As TreeViewEventArgs) callbackNodesSelected?.Invoke(sender, eventargs)
        End If

        If form.ShowDialog = DialogResult.OK Then
            selectedFiles.Clear()

            If useFmsTreeSetting Then
                For Each file In DirectCast(form, FThemeReportFiles).Files
                    selectedFiles.Add(file)
                Next
            Else
                ' Only checked nodes whose Tag is a NodeInfo count. Folder and other nodes are
                ' ignored, so only their file names end up in the list.
                For Each node In DirectCast(form, ProjectFileTreeDoc).CheckedNodes
                    If TypeOf node.Tag Is AsyncTreeView.NodeInfo Then
                        selectedFiles.Add(DirectCast(node.Tag, AsyncTreeView.NodeInfo).FileName)
                    End If
                Next
            End If
        Else
            selectedFiles.Clear()
        End If
        ' The dialog is disposed on both paths, after its results have been read.
        form.Dispose()
    End Sub

    ''' <summary>
    ''' Closes the main form for any reason other than the user closing it; for a user close this
    ''' handler does nothing.
    ''' </summary>
    Private Sub OnRequestApplicationExit(sender As Object, ByRef e As FormClosingEventArgs)
        If (e.CloseReason <> CloseReason.UserClosing) Then
            ParentForm.Close()
        End If
    End Sub
    ''' <summary>
    ''' Closes the main form unconditionally, without checking a close reason.
    ''' </summary>
    Private Sub OnForceApplicationExit(sender As Object, e As EventArgs)
        ParentForm.Close()
    End Sub


#End Region

    ''' <summary>
    ''' Floating or document-docked panels split side by side (vertical), while panels docked at an
    ''' edge stack their halves (horizontal).
    ''' </summary>
    Private Sub PlugInDoc_DockStateChanged(sender As Object, e As EventArgs) Handles Me.DockStateChanged
        Try
            If Me.DockState = DockState.Document Or Me.DockState = DockState.Float Then
                splPlugIns.Orientation = Orientation.Vertical
            Else
                splPlugIns.Orientation = Orientation.Horizontal
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A user close only hides the panel. The manager, the open plugins and the tree then survive,
    ''' and the panel can be shown again. Other close reasons let the form close.
    ''' </summary>
    Private Sub PlugInDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        If (e.CloseReason = CloseReason.UserClosing) Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Enter opens the selected plugin like a double-click; folder nodes have no Tag and are
    ''' skipped.
    ''' </summary>
    Private Sub trvPlugIns_KeyDown(sender As Object, e As KeyEventArgs) Handles trvPlugIns.KeyDown
        If e.KeyData = Keys.Enter Then
            If (trvPlugIns.SelectedNode?.Tag IsNot Nothing) Then
                OpenPlugIn(DirectCast(trvPlugIns.SelectedNode.Tag, PlugInContainer))
            End If
        End If
    End Sub

    Private Sub tbSearch_TextChanged(sender As Object, e As EventArgs) Handles tbSearch.TextChanged
        FilterTreeView(trvPlugIns, tbSearch.Text)
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the m_OriginalNodes snapshot each time, so removing characters brings
    ''' nodes back. An empty filter matches every node, because IndexOf returns 0 for an empty
    ''' string. This is how bClearFilter restores the full tree.
    ''' </summary>
    Private Sub FilterTreeView(treeView As TreeView, filter As String)
        treeView.BeginUpdate()
        treeView.Nodes.Clear()

        For Each rootNode As TreeNode In m_OriginalNodes
            Dim filteredNode As TreeNode = FilterNode(rootNode, filter)
            If filteredNode IsNot Nothing Then
                treeView.Nodes.Add(filteredNode)
            End If
        Next

        treeView.EndUpdate()
    End Sub

    ''' <summary>
    ''' A node whose text contains the filter (ignoring case) is returned as a full clone with all
    ''' its children. Otherwise only children with a match are kept. For example, with filter "exp",
    ''' a folder "Tools" that holds "Export" and "Import" comes back as a "Tools" clone containing
    ''' only "Export". A node with no match anywhere returns Nothing.
    ''' </summary>
    Private Function FilterNode(node As TreeNode, filter As String) As TreeNode
        Dim filteredNode As TreeNode = Nothing
        If node.Text.IndexOf(filter, StringComparison.OrdinalIgnoreCase) >= 0 Then
            ' Clone copies the whole subtree along with each node's Tag. Filtered plugin nodes
            ' therefore still open their plugin and show their details.
            Return CType(node.Clone(), TreeNode)
        End If

        For Each childNode As TreeNode In node.Nodes
            Dim filteredChildNode As TreeNode = FilterNode(childNode, filter)
            If filteredChildNode IsNot Nothing Then
                If filteredNode Is Nothing Then
                    ' The parent is cloned only once a matching child is found. Its copied
                    ' children are cleared, so only the filtered ones get added.
                    filteredNode = CType(node.Clone(), TreeNode)
                    filteredNode.Nodes.Clear()
                End If
                filteredNode.Nodes.Add(filteredChildNode)
            End If
        Next

        Return filteredNode
    End Function

    ''' <summary>
    ''' Clearing the text fires TextChanged, which runs the empty filter and restores the full tree.
    ''' </summary>
    Private Sub bClearFilter_Click(sender As Object, e As EventArgs) Handles bClearFilter.Click
        tbSearch.Clear()
    End Sub
End Class
