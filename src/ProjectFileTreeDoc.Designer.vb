<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectFileTreeDoc
  Inherits WeifenLuo.WinFormsUI.Docking.DockContent

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProjectFileTreeDoc))
    Me.panExplorerTree = New System.Windows.Forms.Panel()
    Me.trvDirTree = New TORTERIO.AsyncTreeView()
    Me.imgDocuments = New System.Windows.Forms.ImageList(Me.components)
    Me.lblFileFilter = New System.Windows.Forms.Label()
    Me.lblFileInfoFilter = New System.Windows.Forms.Label()
    Me.txtFileTreeFilter = New System.Windows.Forms.TextBox()
    Me.txtFileTreeFilterFileInfo = New System.Windows.Forms.TextBox()
    Me.cmdRefreshFileTree = New System.Windows.Forms.Button()
    Me.cmnuFileTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.mnuOpenExplorer = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuFileLoadInternal = New System.Windows.Forms.ToolStripMenuItem()
    Me.mnuFileLoadExternal = New System.Windows.Forms.ToolStripMenuItem()
    Me.splFileTree = New System.Windows.Forms.SplitContainer()
    Me.cmdOK = New System.Windows.Forms.Button()
    Me.cmdCancel = New System.Windows.Forms.Button()
    Me.panExplorerTree.SuspendLayout()
    Me.cmnuFileTree.SuspendLayout()
    Me.splFileTree.Panel1.SuspendLayout()
    Me.splFileTree.Panel2.SuspendLayout()
    Me.splFileTree.SuspendLayout()
    Me.SuspendLayout()
    '
    'panExplorerTree
    '
    Me.panExplorerTree.Controls.Add(Me.trvDirTree)
    Me.panExplorerTree.Controls.Add(Me.lblFileFilter)
    Me.panExplorerTree.Controls.Add(Me.lblFileInfoFilter)
    Me.panExplorerTree.Controls.Add(Me.txtFileTreeFilter)
    Me.panExplorerTree.Controls.Add(Me.txtFileTreeFilterFileInfo)
    Me.panExplorerTree.Controls.Add(Me.cmdRefreshFileTree)
    Me.panExplorerTree.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panExplorerTree.Location = New System.Drawing.Point(0, 0)
    Me.panExplorerTree.Name = "panExplorerTree"
    Me.panExplorerTree.Size = New System.Drawing.Size(292, 528)
    Me.panExplorerTree.TabIndex = 18
    '
    'trvDirTree
    '
    Me.trvDirTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.trvDirTree.BaseDir = ""
    Me.trvDirTree.FileFilter = ""
    Me.trvDirTree.FileInfoFilter = ""
    Me.trvDirTree.FilesExclude = ""
    Me.trvDirTree.FilesInclude = "*"
    Me.trvDirTree.HideSelection = False
    Me.trvDirTree.ImageKey = "DirClosed"
    Me.trvDirTree.ImageList = Me.imgDocuments
    Me.trvDirTree.Location = New System.Drawing.Point(5, 77)
    Me.trvDirTree.Name = "trvDirTree"
    Me.trvDirTree.SelectedImageIndex = 0
    Me.trvDirTree.Size = New System.Drawing.Size(282, 448)
    Me.trvDirTree.TabIndex = 3
    '
    'imgDocuments
    '
    Me.imgDocuments.ImageStream = CType(resources.GetObject("imgDocuments.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imgDocuments.TransparentColor = System.Drawing.Color.Transparent
    Me.imgDocuments.Images.SetKeyName(0, "pdf")
    Me.imgDocuments.Images.SetKeyName(1, "xls")
    Me.imgDocuments.Images.SetKeyName(2, "bmp")
    Me.imgDocuments.Images.SetKeyName(3, "doc")
    Me.imgDocuments.Images.SetKeyName(4, "mdb")
    Me.imgDocuments.Images.SetKeyName(5, "jpg")
    Me.imgDocuments.Images.SetKeyName(6, "dwf")
    Me.imgDocuments.Images.SetKeyName(7, "dwg")
    Me.imgDocuments.Images.SetKeyName(8, "default")
    Me.imgDocuments.Images.SetKeyName(9, "txt")
    Me.imgDocuments.Images.SetKeyName(10, "log")
    Me.imgDocuments.Images.SetKeyName(11, "rtf")
    Me.imgDocuments.Images.SetKeyName(12, "xlsx")
    Me.imgDocuments.Images.SetKeyName(13, "zip")
    Me.imgDocuments.Images.SetKeyName(14, "DirOpen")
    Me.imgDocuments.Images.SetKeyName(15, "DirClosed")
    '
    'lblFileFilter
    '
    Me.lblFileFilter.Location = New System.Drawing.Point(3, 3)
    Me.lblFileFilter.Margin = New System.Windows.Forms.Padding(3)
    Me.lblFileFilter.Name = "lblFileFilter"
    Me.lblFileFilter.Size = New System.Drawing.Size(62, 20)
    Me.lblFileFilter.TabIndex = 8
    Me.lblFileFilter.Text = "Dateiname"
    Me.lblFileFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblFileInfoFilter
    '
    Me.lblFileInfoFilter.Location = New System.Drawing.Point(3, 29)
    Me.lblFileInfoFilter.Name = "lblFileInfoFilter"
    Me.lblFileInfoFilter.Size = New System.Drawing.Size(62, 20)
    Me.lblFileInfoFilter.TabIndex = 10
    Me.lblFileInfoFilter.Text = "Datei Info"
    Me.lblFileInfoFilter.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtFileTreeFilter
    '
    Me.txtFileTreeFilter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtFileTreeFilter.Location = New System.Drawing.Point(71, 3)
    Me.txtFileTreeFilter.Name = "txtFileTreeFilter"
    Me.txtFileTreeFilter.Size = New System.Drawing.Size(213, 20)
    Me.txtFileTreeFilter.TabIndex = 0
    Me.txtFileTreeFilter.Text = "*"
    '
    'txtFileTreeFilterFileInfo
    '
    Me.txtFileTreeFilterFileInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.txtFileTreeFilterFileInfo.Location = New System.Drawing.Point(71, 29)
    Me.txtFileTreeFilterFileInfo.Name = "txtFileTreeFilterFileInfo"
    Me.txtFileTreeFilterFileInfo.Size = New System.Drawing.Size(213, 20)
    Me.txtFileTreeFilterFileInfo.TabIndex = 1
    Me.txtFileTreeFilterFileInfo.Text = "*"
    '
    'cmdRefreshFileTree
    '
    Me.cmdRefreshFileTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdRefreshFileTree.Location = New System.Drawing.Point(6, 52)
    Me.cmdRefreshFileTree.Name = "cmdRefreshFileTree"
    Me.cmdRefreshFileTree.Size = New System.Drawing.Size(278, 19)
    Me.cmdRefreshFileTree.TabIndex = 2
    Me.cmdRefreshFileTree.Text = "Aktualisieren"
    Me.cmdRefreshFileTree.UseVisualStyleBackColor = True
    '
    'cmnuFileTree
    '
    Me.cmnuFileTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenExplorer, Me.mnuFileLoadInternal, Me.mnuFileLoadExternal})
    Me.cmnuFileTree.Name = "cmnuDocumentList"
    Me.cmnuFileTree.Size = New System.Drawing.Size(237, 70)
    '
    'mnuOpenExplorer
    '
    Me.mnuOpenExplorer.Name = "mnuOpenExplorer"
    Me.mnuOpenExplorer.Size = New System.Drawing.Size(236, 22)
    Me.mnuOpenExplorer.Text = "Ordner im Explorer öffnen"
    '
    'mnuFileLoadInternal
    '
    Me.mnuFileLoadInternal.Name = "mnuFileLoadInternal"
    Me.mnuFileLoadInternal.Size = New System.Drawing.Size(236, 22)
    Me.mnuFileLoadInternal.Text = "Datei laden"
    '
    'mnuFileLoadExternal
    '
    Me.mnuFileLoadExternal.Name = "mnuFileLoadExternal"
    Me.mnuFileLoadExternal.Size = New System.Drawing.Size(236, 22)
    Me.mnuFileLoadExternal.Text = "Datei in externem Viewer laden"
    '
    'splFileTree
    '
    Me.splFileTree.Dock = System.Windows.Forms.DockStyle.Fill
    Me.splFileTree.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
    Me.splFileTree.Location = New System.Drawing.Point(0, 0)
    Me.splFileTree.Name = "splFileTree"
    Me.splFileTree.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'splFileTree.Panel1
    '
    Me.splFileTree.Panel1.Controls.Add(Me.panExplorerTree)
    '
    'splFileTree.Panel2
    '
    Me.splFileTree.Panel2.Controls.Add(Me.cmdOK)
    Me.splFileTree.Panel2.Controls.Add(Me.cmdCancel)
    Me.splFileTree.Size = New System.Drawing.Size(292, 573)
    Me.splFileTree.SplitterDistance = 528
    Me.splFileTree.TabIndex = 19
    '
    'cmdOK
    '
    Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdOK.Location = New System.Drawing.Point(124, 8)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(75, 23)
    Me.cmdOK.TabIndex = 1
    Me.cmdOK.Text = "OK"
    Me.cmdOK.UseVisualStyleBackColor = True
    '
    'cmdCancel
    '
    Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.cmdCancel.Location = New System.Drawing.Point(205, 8)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
    Me.cmdCancel.TabIndex = 0
    Me.cmdCancel.Text = "Abbrechen"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'ProjectFileTreeDoc
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
    Me.ClientSize = New System.Drawing.Size(292, 573)
    Me.Controls.Add(Me.splFileTree)
    Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "ProjectFileTreeDoc"
    Me.TabText = "Explorer"
    Me.Text = "Explorer"
    Me.ToolTipText = "Explorer"
    Me.panExplorerTree.ResumeLayout(False)
    Me.panExplorerTree.PerformLayout()
    Me.cmnuFileTree.ResumeLayout(False)
    Me.splFileTree.Panel1.ResumeLayout(False)
    Me.splFileTree.Panel2.ResumeLayout(False)
    Me.splFileTree.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents panExplorerTree As System.Windows.Forms.Panel
  Friend WithEvents trvDirTree As AsyncTreeView
  Friend WithEvents lblFileFilter As System.Windows.Forms.Label
  Friend WithEvents lblFileInfoFilter As System.Windows.Forms.Label
  Friend WithEvents txtFileTreeFilter As System.Windows.Forms.TextBox
  Friend WithEvents txtFileTreeFilterFileInfo As System.Windows.Forms.TextBox
  Friend WithEvents cmdRefreshFileTree As System.Windows.Forms.Button
  Friend WithEvents cmnuFileTree As System.Windows.Forms.ContextMenuStrip
  Friend WithEvents mnuOpenExplorer As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuFileLoadInternal As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents mnuFileLoadExternal As System.Windows.Forms.ToolStripMenuItem
  Friend WithEvents imgDocuments As System.Windows.Forms.ImageList
  Friend WithEvents splFileTree As System.Windows.Forms.SplitContainer
  Friend WithEvents cmdOK As System.Windows.Forms.Button
  Friend WithEvents cmdCancel As System.Windows.Forms.Button

End Class
