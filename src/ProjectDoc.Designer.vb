<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProjectDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProjectDoc))
        Me.splProject = New System.Windows.Forms.SplitContainer()
        Me.lblTrvProj = New System.Windows.Forms.Label()
        Me.trvProjects = New TORTERIO.TORTERIO_TreeView()
        Me.cmnuProjectTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuNewProjectGroup = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNewProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeleteProject = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveProjects = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsAnalyse = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblPrgProj = New System.Windows.Forms.Label()
        Me.prgProject = New TORTERIO.TORTERIO_PropertyGrid()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmbProjGroups = New System.Windows.Forms.ComboBox()
        Me.cmbProjects = New System.Windows.Forms.ComboBox()
        Me.lblProjGroup = New System.Windows.Forms.Label()
        Me.lblProject = New System.Windows.Forms.Label()
        Me.mnuCopy = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.splProject, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splProject.Panel1.SuspendLayout()
        Me.splProject.Panel2.SuspendLayout()
        Me.splProject.SuspendLayout()
        Me.cmnuProjectTree.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'splProject
        '
        Me.splProject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.splProject.Location = New System.Drawing.Point(0, 95)
        Me.splProject.Name = "splProject"
        Me.splProject.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splProject.Panel1
        '
        Me.splProject.Panel1.Controls.Add(Me.lblTrvProj)
        Me.splProject.Panel1.Controls.Add(Me.trvProjects)
        '
        'splProject.Panel2
        '
        Me.splProject.Panel2.Controls.Add(Me.lblPrgProj)
        Me.splProject.Panel2.Controls.Add(Me.prgProject)
        Me.splProject.Size = New System.Drawing.Size(258, 423)
        Me.splProject.SplitterDistance = 210
        Me.splProject.TabIndex = 4
        Me.splProject.Text = "SplitContainer1"
        '
        'lblTrvProj
        '
        Me.lblTrvProj.AutoSize = True
        Me.lblTrvProj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTrvProj.Location = New System.Drawing.Point(3, 5)
        Me.lblTrvProj.Name = "lblTrvProj"
        Me.lblTrvProj.Size = New System.Drawing.Size(173, 13)
        Me.lblTrvProj.TabIndex = 3
        Me.lblTrvProj.Text = "Projekte und Projektgruppen:"
        '
        'trvProjects
        '
        Me.trvProjects.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.trvProjects.CheckBoxes = True
        Me.trvProjects.ContextMenuStrip = Me.cmnuProjectTree
        Me.trvProjects.FullRowSelect = True
        Me.trvProjects.HideSelection = False
        Me.trvProjects.Indent = 15
        Me.trvProjects.Location = New System.Drawing.Point(0, 22)
        Me.trvProjects.Name = "trvProjects"
        Me.trvProjects.Size = New System.Drawing.Size(256, 187)
        Me.trvProjects.Sorted = True
        Me.trvProjects.TabIndex = 2
        '
        'cmnuProjectTree
        '
        Me.cmnuProjectTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewProjectGroup, Me.mnuNewProject, Me.mnuDeleteProject, Me.mnuSaveProjects, Me.mnuCopy, Me.mnuReload, Me.cmsAnalyse})
        Me.cmnuProjectTree.Name = "cmnuProjectTree"
        Me.cmnuProjectTree.Size = New System.Drawing.Size(190, 180)
        '
        'mnuNewProjectGroup
        '
        Me.mnuNewProjectGroup.Name = "mnuNewProjectGroup"
        Me.mnuNewProjectGroup.Size = New System.Drawing.Size(189, 22)
        Me.mnuNewProjectGroup.Text = "Neue Projektgruppe..."
        '
        'mnuNewProject
        '
        Me.mnuNewProject.Name = "mnuNewProject"
        Me.mnuNewProject.Size = New System.Drawing.Size(189, 22)
        Me.mnuNewProject.Text = "Neues Projekt..."
        '
        'mnuDeleteProject
        '
        Me.mnuDeleteProject.Image = CType(resources.GetObject("mnuDeleteProject.Image"), System.Drawing.Image)
        Me.mnuDeleteProject.Name = "mnuDeleteProject"
        Me.mnuDeleteProject.Size = New System.Drawing.Size(189, 22)
        Me.mnuDeleteProject.Text = "Löschen"
        '
        'mnuSaveProjects
        '
        Me.mnuSaveProjects.Image = CType(resources.GetObject("mnuSaveProjects.Image"), System.Drawing.Image)
        Me.mnuSaveProjects.Name = "mnuSaveProjects"
        Me.mnuSaveProjects.Size = New System.Drawing.Size(189, 22)
        Me.mnuSaveProjects.Text = "Speichern..."
        '
        'mnuReload
        '
        Me.mnuReload.Name = "mnuReload"
        Me.mnuReload.Size = New System.Drawing.Size(189, 22)
        Me.mnuReload.Text = "Neu Laden"
        '
        'cmsAnalyse
        '
        Me.cmsAnalyse.Name = "cmsAnalyse"
        Me.cmsAnalyse.Size = New System.Drawing.Size(189, 22)
        Me.cmsAnalyse.Text = "Analyse starten"
        '
        'lblPrgProj
        '
        Me.lblPrgProj.AutoSize = True
        Me.lblPrgProj.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrgProj.Location = New System.Drawing.Point(3, 5)
        Me.lblPrgProj.Name = "lblPrgProj"
        Me.lblPrgProj.Size = New System.Drawing.Size(131, 13)
        Me.lblPrgProj.TabIndex = 4
        Me.lblPrgProj.Text = "Projekteigenschaften:"
        '
        'prgProject
        '
        Me.prgProject.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.prgProject.HelpVisible = False
        Me.prgProject.Location = New System.Drawing.Point(0, 22)
        Me.prgProject.Name = "prgProject"
        Me.prgProject.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.prgProject.Size = New System.Drawing.Size(258, 186)
        Me.prgProject.TabIndex = 0
        Me.prgProject.ToolbarVisible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmbProjGroups)
        Me.Panel1.Controls.Add(Me.cmbProjects)
        Me.Panel1.Controls.Add(Me.lblProjGroup)
        Me.Panel1.Controls.Add(Me.lblProject)
        Me.Panel1.Location = New System.Drawing.Point(0, 3)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(258, 86)
        Me.Panel1.TabIndex = 5
        '
        'cmbProjGroups
        '
        Me.cmbProjGroups.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbProjGroups.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProjGroups.FormattingEnabled = True
        Me.cmbProjGroups.Location = New System.Drawing.Point(4, 19)
        Me.cmbProjGroups.Name = "cmbProjGroups"
        Me.cmbProjGroups.Size = New System.Drawing.Size(251, 21)
        Me.cmbProjGroups.TabIndex = 6
        '
        'cmbProjects
        '
        Me.cmbProjects.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbProjects.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbProjects.FormattingEnabled = True
        Me.cmbProjects.Location = New System.Drawing.Point(3, 59)
        Me.cmbProjects.Name = "cmbProjects"
        Me.cmbProjects.Size = New System.Drawing.Size(252, 21)
        Me.cmbProjects.TabIndex = 5
        '
        'lblProjGroup
        '
        Me.lblProjGroup.AutoSize = True
        Me.lblProjGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjGroup.Location = New System.Drawing.Point(3, 3)
        Me.lblProjGroup.Margin = New System.Windows.Forms.Padding(3)
        Me.lblProjGroup.Name = "lblProjGroup"
        Me.lblProjGroup.Size = New System.Drawing.Size(90, 13)
        Me.lblProjGroup.TabIndex = 7
        Me.lblProjGroup.Text = "Projektgruppe:"
        '
        'lblProject
        '
        Me.lblProject.AutoSize = True
        Me.lblProject.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProject.Location = New System.Drawing.Point(3, 43)
        Me.lblProject.Name = "lblProject"
        Me.lblProject.Size = New System.Drawing.Size(51, 13)
        Me.lblProject.TabIndex = 8
        Me.lblProject.Text = "Projekt:"
        '
        'mnuCopy
        '
        Me.mnuCopy.Image = My.Resources.Resources.icon_Documents
        Me.mnuCopy.Name = "mnuCopy"
        Me.mnuCopy.Size = New System.Drawing.Size(189, 22)
        Me.mnuCopy.Text = "Kopieren"
        '
        'ProjectDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(257, 517)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.splProject)
        Me.DockAreas = CType(((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProjectDoc"
        Me.TabText = "Projekte"
        Me.Text = "Projekte"
        Me.ToolTipText = "Projekte"
        Me.splProject.Panel1.ResumeLayout(False)
        Me.splProject.Panel1.PerformLayout()
        Me.splProject.Panel2.ResumeLayout(False)
        Me.splProject.Panel2.PerformLayout()
        CType(Me.splProject, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splProject.ResumeLayout(False)
        Me.cmnuProjectTree.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splProject As System.Windows.Forms.SplitContainer
    Friend WithEvents lblTrvProj As System.Windows.Forms.Label
    Friend WithEvents trvProjects As TORTERIO.TORTERIO_TreeView
    Friend WithEvents lblPrgProj As System.Windows.Forms.Label
    Friend WithEvents prgProject As System.Windows.Forms.PropertyGrid
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbProjGroups As System.Windows.Forms.ComboBox
    Friend WithEvents cmbProjects As System.Windows.Forms.ComboBox
    Friend WithEvents lblProjGroup As System.Windows.Forms.Label
    Friend WithEvents lblProject As System.Windows.Forms.Label
    Friend WithEvents cmnuProjectTree As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuNewProjectGroup As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeleteProject As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSaveProjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsAnalyse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCopy As System.Windows.Forms.ToolStripMenuItem
End Class
