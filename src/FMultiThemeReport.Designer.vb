<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FMultiThemeReport
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FMultiThemeReport))
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCurrentPlan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSelectFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThemenberichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbSaveSchema = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbLoadSchema = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOnTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHideEmptyColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.panDataViz = New System.Windows.Forms.Panel()
        Me.btnResetView = New System.Windows.Forms.Button()
        Me.btnSaveView = New System.Windows.Forms.Button()
        Me.btnReloadView = New System.Windows.Forms.Button()
        Me.dvReport = New TORTERIO.DataVisualizer()
        Me.cmbTables = New System.Windows.Forms.ComboBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.prgFiles = New System.Windows.Forms.ToolStripProgressBar()
        Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.lblInfo2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.chkShowSelected = New System.Windows.Forms.CheckBox()
        Me.btnLoad = New System.Windows.Forms.Button()
        Me.cmbSchemata = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.mnuMain.SuspendLayout()
        Me.panDataViz.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.ThemenberichtToolStripMenuItem, Me.mnuView, Me.tsmHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1341, 24)
        Me.mnuMain.TabIndex = 9
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCurrentPlan, Me.mnuSelectFiles, Me.ToolStripSeparator1, Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(42, 20)
        Me.mnuFile.Text = "&Plan"
        '
        'mnuCurrentPlan
        '
        Me.mnuCurrentPlan.Checked = True
        Me.mnuCurrentPlan.CheckOnClick = True
        Me.mnuCurrentPlan.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuCurrentPlan.Name = "mnuCurrentPlan"
        Me.mnuCurrentPlan.Size = New System.Drawing.Size(200, 22)
        Me.mnuCurrentPlan.Text = "Aktueller Plan"
        '
        'mnuSelectFiles
        '
        Me.mnuSelectFiles.Name = "mnuSelectFiles"
        Me.mnuSelectFiles.Size = New System.Drawing.Size(200, 22)
        Me.mnuSelectFiles.Text = "Mehrere Pläne wählen..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(197, 6)
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(200, 22)
        Me.mnuClose.Text = "&Schließen"
        '
        'ThemenberichtToolStripMenuItem
        '
        Me.ThemenberichtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveSchema, Me.tsbLoadSchema})
        Me.ThemenberichtToolStripMenuItem.Name = "ThemenberichtToolStripMenuItem"
        Me.ThemenberichtToolStripMenuItem.Size = New System.Drawing.Size(99, 20)
        Me.ThemenberichtToolStripMenuItem.Text = "&Themenbericht"
        '
        'tsbSaveSchema
        '
        Me.tsbSaveSchema.Image = CType(resources.GetObject("tsbSaveSchema.Image"), System.Drawing.Image)
        Me.tsbSaveSchema.Name = "tsbSaveSchema"
        Me.tsbSaveSchema.Size = New System.Drawing.Size(126, 22)
        Me.tsbSaveSchema.Text = "Speichern"
        '
        'tsbLoadSchema
        '
        Me.tsbLoadSchema.Image = CType(resources.GetObject("tsbLoadSchema.Image"), System.Drawing.Image)
        Me.tsbLoadSchema.Name = "tsbLoadSchema"
        Me.tsbLoadSchema.Size = New System.Drawing.Size(126, 22)
        Me.tsbLoadSchema.Text = "Laden"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOnTop, Me.mnuShowSelected, Me.mnuHideEmptyColumns})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(59, 20)
        Me.mnuView.Text = "&Ansicht"
        '
        'mnuOnTop
        '
        Me.mnuOnTop.Checked = True
        Me.mnuOnTop.CheckOnClick = True
        Me.mnuOnTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuOnTop.Name = "mnuOnTop"
        Me.mnuOnTop.Size = New System.Drawing.Size(213, 22)
        Me.mnuOnTop.Text = "Im Vordergrund"
        '
        'mnuShowSelected
        '
        Me.mnuShowSelected.CheckOnClick = True
        Me.mnuShowSelected.Name = "mnuShowSelected"
        Me.mnuShowSelected.Size = New System.Drawing.Size(213, 22)
        Me.mnuShowSelected.Text = "nur Ausgewählte anzeigen"
        '
        'mnuHideEmptyColumns
        '
        Me.mnuHideEmptyColumns.Checked = True
        Me.mnuHideEmptyColumns.CheckOnClick = True
        Me.mnuHideEmptyColumns.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuHideEmptyColumns.Name = "mnuHideEmptyColumns"
        Me.mnuHideEmptyColumns.Size = New System.Drawing.Size(213, 22)
        Me.mnuHideEmptyColumns.Text = "leere Spalten ausblenden"
        '
        'tsmHelp
        '
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.Size = New System.Drawing.Size(44, 20)
        Me.tsmHelp.Text = "Hilfe"
        '
        'panDataViz
        '
        Me.panDataViz.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panDataViz.Controls.Add(Me.btnResetView)
        Me.panDataViz.Controls.Add(Me.btnSaveView)
        Me.panDataViz.Controls.Add(Me.dvReport)
        Me.panDataViz.Location = New System.Drawing.Point(12, 40)
        Me.panDataViz.Name = "panDataViz"
        Me.panDataViz.Size = New System.Drawing.Size(1317, 554)
        Me.panDataViz.TabIndex = 12
        '
        'btnResetView
        '
        Me.btnResetView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnResetView.Image = My.Resources.Resources.Refresh
        Me.btnResetView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnResetView.Location = New System.Drawing.Point(671, 0)
        Me.btnResetView.Name = "btnResetView"
        Me.btnResetView.Size = New System.Drawing.Size(134, 23)
        Me.btnResetView.TabIndex = 1
        Me.btnResetView.Text = "Ansicht Zurücksetzen"
        Me.btnResetView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnResetView.UseVisualStyleBackColor = True
        '
        'btnSaveView
        '
        Me.btnSaveView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSaveView.Image = My.Resources.Resources.icon_save
        Me.btnSaveView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveView.Location = New System.Drawing.Point(811, 0)
        Me.btnSaveView.Name = "btnSaveView"
        Me.btnSaveView.Size = New System.Drawing.Size(128, 23)
        Me.btnSaveView.TabIndex = 0
        Me.btnSaveView.Text = "Ansicht Speichern"
        Me.btnSaveView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSaveView.UseVisualStyleBackColor = True
        '
        'dvReport
        '
        Me.dvReport.DataSource = Nothing
        Me.dvReport.DefaultCategoryName = "Themenfelder"
        Me.dvReport.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dvReport.IsReadOnly = True
        Me.dvReport.Location = New System.Drawing.Point(0, 0)
        Me.dvReport.Name = "dvReport"
        Me.dvReport.NewColumnVisibility = False
        Me.dvReport.ShowEmptyColumns = True
        Me.dvReport.Size = New System.Drawing.Size(1317, 554)
        Me.dvReport.TabIndex = 0
        '
        'cmbTables
        '
        Me.cmbTables.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTables.FormattingEnabled = True
        Me.cmbTables.Location = New System.Drawing.Point(65, 13)
        Me.cmbTables.Name = "cmbTables"
        Me.cmbTables.Size = New System.Drawing.Size(272, 21)
        Me.cmbTables.TabIndex = 13
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.prgFiles, Me.lblStatus, Me.ToolStripStatusLabel1, Me.lblInfo2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 625)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1341, 22)
        Me.StatusStrip1.TabIndex = 14
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'prgFiles
        '
        Me.prgFiles.Name = "prgFiles"
        Me.prgFiles.Size = New System.Drawing.Size(140, 16)
        Me.prgFiles.Visible = False
        '
        'lblStatus
        '
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(37, 17)
        Me.lblStatus.Text = "Fertig"
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(1289, 17)
        Me.ToolStripStatusLabel1.Spring = True
        '
        'lblInfo2
        '
        Me.lblInfo2.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo2.Name = "lblInfo2"
        Me.lblInfo2.Size = New System.Drawing.Size(0, 17)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.chkShowSelected)
        Me.Panel1.Controls.Add(Me.btnLoad)
        Me.Panel1.Controls.Add(Me.cmbSchemata)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.cmbTables)
        Me.Panel1.Controls.Add(Me.panDataViz)
        Me.Panel1.Controls.Add(Me.btnReloadView)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 24)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1341, 601)
        Me.Panel1.TabIndex = 15
        '
        'chkShowSelected
        '
        Me.chkShowSelected.AutoSize = True
        Me.chkShowSelected.Location = New System.Drawing.Point(343, 15)
        Me.chkShowSelected.Name = "chkShowSelected"
        Me.chkShowSelected.Size = New System.Drawing.Size(151, 17)
        Me.chkShowSelected.TabIndex = 17
        Me.chkShowSelected.Text = "nur Ausgewählte anzeigen"
        Me.chkShowSelected.UseVisualStyleBackColor = True
        '
        'btnReloadView
        '
        Me.btnReloadView.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnReloadView.AutoSize = True
        Me.btnReloadView.Location = New System.Drawing.Point(1228, 9)
        Me.btnReloadView.Name = "btnReloadView"
        Me.btnReloadView.Text = "Aktualisieren"
        Me.btnReloadView.TabIndex = 1
        Me.btnReloadView.Image = My.Resources.Resources.Refresh
        Me.btnReloadView.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnReloadView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnReloadView.UseVisualStyleBackColor = True
        Me.btnReloadView.Size = New System.Drawing.Size(100, 23)
        Me.btnReloadView.BringToFront()
        '
        'btnLoad
        '
        Me.btnLoad.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoad.Location = New System.Drawing.Point(1305, 13)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(24, 21)
        Me.btnLoad.TabIndex = 16
        Me.btnLoad.Text = "..."
        Me.btnLoad.UseVisualStyleBackColor = True
        Me.btnLoad.Visible = False
        '
        'cmbSchemata
        '
        Me.cmbSchemata.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSchemata.DisplayMember = "Name"
        Me.cmbSchemata.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSchemata.FormattingEnabled = True
        Me.cmbSchemata.Location = New System.Drawing.Point(1143, 13)
        Me.cmbSchemata.Name = "cmbSchemata"
        Me.cmbSchemata.Size = New System.Drawing.Size(156, 21)
        Me.cmbSchemata.TabIndex = 15
        Me.cmbSchemata.Visible = False
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1091, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(46, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Schema"
        Me.Label2.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(40, 13)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Thema"
        '
        'FMultiThemeReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(1341, 647)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(650, 300)
        Me.Name = "FMultiThemeReport"
        Me.TabText = "Themenbericht"
        Me.Text = "Themenbericht"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.panDataViz.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOnTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuShowSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents panDataViz As System.Windows.Forms.Panel
    Friend WithEvents dvReport As TORTERIO.DataVisualizer
    Friend WithEvents mnuSelectFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmbTables As System.Windows.Forms.ComboBox
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents prgFiles As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents lblInfo2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents mnuCurrentPlan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuHideEmptyColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThemenberichtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbSaveSchema As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbLoadSchema As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents cmbSchemata As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkShowSelected As System.Windows.Forms.CheckBox
    Friend WithEvents btnResetView As System.Windows.Forms.Button
    Friend WithEvents btnSaveView As System.Windows.Forms.Button
    Friend WithEvents btnReloadView As System.Windows.Forms.Button
End Class
