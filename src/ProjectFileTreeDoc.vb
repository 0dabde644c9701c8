' Shows the active project's folder as a filterable, checkable file tree inside a dockable window.
' Opening `.dwf` drawings is passed to the host through `RequestOpenDrawing`, and other files are
' opened in an external program. The include and exclude filters handed to `InitProjectFileTree`
' are remembered, so refresh and Enter in either filter box can reapply them together with the
' current filter text. Set `ShowAsDialog` before the form loads, because `Load` reads it once to
' decide whether the second split panel is shown. `CheckedNodes` and `TreeNodeAfterCheck` let the
' caller collect or follow checked entries.
Imports System.IO
Imports WeifenLuo.WinFormsUI.Docking
Imports System.ComponentModel

Public Class ProjectFileTreeDoc : Inherits DockContent

#Region " Windows Form Designer generated code "

  Public Sub New()

    ' Dieser Aufruf ist für den Richtlinien Windows-Formular-Designer erforderlich.
    InitializeComponent()

    ' Dokumentationsbereich lokalisieren
    Me.ApplyLocalization()

    ' The window icon is built at run time from the bitmap resource rather than set in the
    ' designer.
    Me.Icon = Win32.Win32API.IconFromBitmap(Global.TORTERIO.My.Resources.Resources.Explorer_32)

  End Sub

#End Region

#Region "Form Localization"
  ''' <summary>
  ''' Apply translations to texts is Form controllers
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub ApplyLocalization()
    ' Each control text is looked up by a key made of the form's full name, the control type and
    ' the control name, after a `$`.
    Dim resman = TORTERIO.Localization.ResourceManager.Instance

    Me.TabText = resman.GetResource("TORTERIO.ProjectFileTreeDoc.DockContent$TabText")
    Me.ToolTipText = resman.GetResource("TORTERIO.ProjectFileTreeDoc.DockContent$ToolTipText")
    Me.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.Forms$Text")
    cmdCancel.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.Button$cmdCancel")
    cmdOK.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.Button$cmdOK")
    cmdRefreshFileTree.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.Button$cmdRefreshFileTree")
    lblFileFilter.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.Label$lblFileFilter")
    lblFileInfoFilter.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.Label$lblFileInfoFilter")
    mnuFileLoadExternal.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.ToolStripMenuItem$mnuFileLoadExternal")
    mnuFileLoadInternal.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.ToolStripMenuItem$mnuFileLoadInternal")
    mnuOpenExplorer.Text = resman.GetResource("TORTERIO.ProjectFileTreeDoc.ToolStripMenuItem$mnuOpenExplorer")
  End Sub

#End Region

  Public Event RequestOpenDrawing As RequestOpenDrawingEventHandler
  Public Event TreeNodeAfterCheck(sender As Object, e As TreeViewEventArgs)
  Private m_ShowAsDialog As Boolean
  Public Property ShowAsDialog As Boolean
    Get
      Return m_ShowAsDialog
    End Get
    Set(value As Boolean)
      m_ShowAsDialog = value
    End Set
  End Property
  Public Property TreeCheckBoxes As Boolean
    Get
      Return trvDirTree.CheckBoxes
    End Get
    Set(value As Boolean)
      trvDirTree.CheckBoxes = value
    End Set
  End Property
  Private Sub ProjectFileTreeDoc_Load(sender As Object, e As System.EventArgs) Handles Me.Load
    ' The second split panel is visible only when `ShowAsDialog` is True; changing the property
    ' after load has no effect on it.
    splFileTree.Panel2Collapsed = Not ShowAsDialog
    ReLoadTree()
  End Sub
  ''' <summary>
  ''' Stores the fixed include/exclude filters for later refreshes and re-reads both filter text
  ''' boxes on every call, so typed filters take effect only when this runs.
  ''' </summary>
  Public Sub InitProjectFileTree(TreeFilter_Pos As String, TreeFilter_Neg As String)
    pTreeFilter_Pos = TreeFilter_Pos
    pTreeFilter_Neg = TreeFilter_Neg
    trvDirTree.FilesInclude = TreeFilter_Pos
    trvDirTree.FilesExclude = TreeFilter_Neg
    trvDirTree.FileFilter = txtFileTreeFilter.Text
    trvDirTree.FileInfoFilter = txtFileTreeFilterFileInfo.Text
  End Sub
  ''' <summary>
  ''' These stay Nothing until `InitProjectFileTree` is called, and refresh/Enter then pass Nothing
  ''' to the tree.
  ''' </summary>
  Private pTreeFilter_Pos As String
  Private pTreeFilter_Neg As String
  ''' <summary>
  ''' Only assigns the tree's base folder from the active project; with no active project the tree
  ''' is left as it is and a warning is shown.
  ''' </summary>
  Public Sub ReLoadTree()
    If XMLStructure.XMLProject.ActiveProject IsNot Nothing Then
      trvDirTree.BaseDir = XMLStructure.XMLProject.ActiveProject.StartFolder
    Else
      MsgBox("Achtung, es ist kein Projekt als aktuell gesetzt!", MsgBoxStyle.Exclamation, "Projekte...")
    End If
  End Sub
  Private Sub cmdRefreshFileTree_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefreshFileTree.Click
    InitProjectFileTree(pTreeFilter_Pos, pTreeFilter_Neg)
    ReLoadTree()
  End Sub


  ''' <summary>
  ''' Enter reapplies the filters and reloads; other keys do nothing here.
  ''' </summary>
  Private Sub txtFileTreeFilter_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFileTreeFilter.KeyDown
    If e.KeyCode = Keys.Enter Then
      InitProjectFileTree(pTreeFilter_Pos, pTreeFilter_Neg)
      ReLoadTree()
    End If
  End Sub

  Private Sub txtFileTreeFilterFileInfo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtFileTreeFilterFileInfo.KeyDown
    If e.KeyCode = Keys.Enter Then
      InitProjectFileTree(pTreeFilter_Pos, pTreeFilter_Neg)
      ReLoadTree()
    End If
  End Sub

  ''' <summary>
  ''' Drags the node's full path as a plain string; nodes without a Tag cannot be dragged.
  ''' </summary>
  Private Sub trvDirTree_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles trvDirTree.ItemDrag
    If (e.Item IsNot Nothing) AndAlso (e.Item.Tag IsNot Nothing) Then
      Dim FileName As String = CType(e.Item.Tag, AsyncTreeView.NodeInfo).FileName
      trvDirTree.DoDragDrop(FileName, DragDropEffects.Move)
    End If
  End Sub

  Private Sub trvDirTree_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvDirTree.KeyDown
    ' F5 reapplies the filters but, unlike the refresh button, does not call `ReLoadTree`.
    If e.KeyCode = Keys.F5 Then
      InitProjectFileTree(pTreeFilter_Pos, pTreeFilter_Neg)
    End If
  End Sub

  ''' <summary>
  ''' A right click stores the node's path in the Tags of the menu items before the context menu
  ''' opens, and `cmnuFileTree_ItemClicked` reads the path back from the clicked item's Tag.
  ''' </summary>
  Private Sub trvDirTree_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvDirTree.NodeMouseClick
    If e.Button = MouseButtons.Right Then
      Dim FileName As String = CType(e.Node.Tag, AsyncTreeView.NodeInfo).FileName
      mnuOpenExplorer.Tag = FileName
      If File.Exists(FileName) Then
        ' The extension comparison is case-sensitive, so `plan.DWF` shows only the external-load
        ' item, while the double-click handler lowercases the extension first.
        If Path.GetExtension(FileName) = ".dwf" Then
          mnuFileLoadInternal.Visible = True
          mnuFileLoadExternal.Visible = True
          mnuFileLoadInternal.Tag = FileName
          mnuFileLoadExternal.Tag = FileName
        Else
          mnuFileLoadInternal.Visible = False
          mnuFileLoadExternal.Visible = True
          mnuFileLoadExternal.Tag = FileName
        End If
      Else
        ' A path that is not an existing file, such as a folder, leaves only the explorer item
        ' visible.
        mnuFileLoadExternal.Visible = False
        mnuFileLoadInternal.Visible = False
      End If
      cmnuFileTree.Show(trvDirTree, New Drawing.Point(e.X, e.Y))
    End If

  End Sub

  Private Sub trvDirTree_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvDirTree.NodeMouseDoubleClick
    Dim FileName As String = CType(e.Node.Tag, AsyncTreeView.NodeInfo).FileName
    If FileName <> String.Empty Then
      ' An existing `.dwf` file goes to the host to open; any other existing file goes to
      ' `OpenExternalFile`; paths that are not existing files, like folders, are ignored.
      If (Path.GetExtension(FileName).ToLower = ".dwf") AndAlso (File.Exists(FileName)) Then
        RaiseEvent RequestOpenDrawing(Me, New OpenDrawingEventArgs(FileName))
      Else
        If File.Exists(FileName) Then
          OpenExternalFile(FileName)
        End If
      End If
    End If
  End Sub

  Private Sub cmnuFileTree_ItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuFileTree.ItemClicked
    ' The menu is closed before any action, so a message box from `OpenExternalFile` does not
    ' appear behind the open menu.
    CType(sender, ToolStripDropDown).Close()
    Dim FileName As String = e.ClickedItem.Tag
    ' Runs for an existing file or an existing directory; an empty or stale path does nothing.
    If (FileName <> String.Empty AndAlso File.Exists(FileName)) OrElse (Directory.Exists(FileName)) Then
      Select Case e.ClickedItem.Name
        Case mnuOpenExplorer.Name
          ' For a file, explorer opens its folder: `C:\p\a.txt` gives `explorer "C:\p\"`; for a
          ' directory, the directory itself is opened.
          If Not Directory.Exists(FileName) Then
            Shell("explorer """ & Path.GetDirectoryName(FileName) & Path.DirectorySeparatorChar & """", AppWinStyle.NormalFocus)
          Else
            Shell("explorer """ & FileName & Path.DirectorySeparatorChar & """", AppWinStyle.NormalFocus)
          End If
        Case mnuFileLoadInternal.Name
          RaiseEvent RequestOpenDrawing(Me, New OpenDrawingEventArgs(FileName))
        Case mnuFileLoadExternal.Name
          OpenExternalFile(FileName)
      End Select
    End If
    sender.hide()
  End Sub


  ''' <summary>
  ''' Any failure while starting the process is caught and reported with one general message box; no
  ''' exception reaches the caller.
  ''' </summary>
  Private Sub OpenExternalFile(Filename As String)
    Try
      Dim FS As New Process
      FS.StartInfo = New ProcessStartInfo(Filename)
      FS.Start()
    Catch ex As Exception
      MsgBox("Es ist ein Fehler beim laden der Datei aufgetreten!", MsgBoxStyle.Critical, "Datei konnte nicht geladen werden")
    End Try
  End Sub

  Private Sub ProjectFileTreeDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
    ' Other close reasons, and a window that is not in a dock panel, close as normal.
    If e.CloseReason = CloseReason.UserClosing Then
      'dont close a file browser , as long as it is also a dockable tool window
      If Me.DockPanel IsNot Nothing Then
        'now only hide it
        e.Cancel = True
        Me.Hide()
      End If
    End If
  End Sub

  ''' <summary>
  ''' A new list is built on every read, so changes to it do not affect the tree.
  ''' </summary>
  Public ReadOnly Property CheckedNodes As List(Of TreeNode)
    Get
      Dim FoundCheckedNodes As New List(Of TreeNode)
      FindCheckedTreeNodes(trvDirTree.Nodes, FoundCheckedNodes)
      Return FoundCheckedNodes
    End Get
  End Property

  ''' <summary>
  ''' Depth-first with children added before their parent: a checked folder `P` with a checked child
  ''' `C` yields `[C, P]`.
  ''' </summary>
  Private Sub FindCheckedTreeNodes(Nodes As TreeNodeCollection, FoundNodes As List(Of TreeNode))
    For Each node As TreeNode In Nodes
      If node.Nodes.Count > 0 Then
        FindCheckedTreeNodes(node.Nodes, FoundNodes)
      End If
      If node.Checked = True Then
        FoundNodes.Add(node)
      End If
    Next
  End Sub

  Private Sub cmdOK_Click(sender As Object, e As System.EventArgs) Handles cmdOK.Click
    ' `DialogResult` is set before `Close` so that `ShowDialog` returns it.
    DialogResult = Windows.Forms.DialogResult.OK
    Close()
  End Sub

  Private Sub cmdCancel_Click(sender As Object, e As System.EventArgs) Handles cmdCancel.Click
    DialogResult = Windows.Forms.DialogResult.Cancel
    Close()
  End Sub

  Private Sub trvDirTree_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles trvDirTree.AfterCheck
    ' Forwards the tree control as the sender, not this form.
    RaiseEvent TreeNodeAfterCheck(sender, e)
  End Sub

End Class
