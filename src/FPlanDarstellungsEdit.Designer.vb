<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPlanDarstellungsEdit
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPlanDarstellungsEdit))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpLayerSettings = New System.Windows.Forms.TabPage()
        Me.lstLayerSettings = New TORTERIO_ListView()
        Me.tpAnnotate = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.lbAnnotate = New System.Windows.Forms.ListBox()
        Me.chkAnnotate = New System.Windows.Forms.CheckBox()
        Me.tpColor = New System.Windows.Forms.TabPage()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.lvColorSumProp = New TORTERIO_ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.lvColorProp = New TORTERIO_ListView()
        Me.colColorCat = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colColorProp = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.chkStandardSum = New System.Windows.Forms.CheckBox()
        Me.chkCurrCat = New System.Windows.Forms.CheckBox()
        Me.chkCurrProp = New System.Windows.Forms.CheckBox()
        Me.chkShowEmpties = New System.Windows.Forms.CheckBox()
        Me.chkUsedColor = New System.Windows.Forms.CheckBox()
        Me.chkShowCount = New System.Windows.Forms.CheckBox()
        Me.chkLegend = New System.Windows.Forms.CheckBox()
        Me.chkRemFields = New System.Windows.Forms.CheckBox()
        Me.chkPrintFull = New System.Windows.Forms.CheckBox()
        Me.chkColor = New System.Windows.Forms.CheckBox()
        Me.tpDataHighlight = New System.Windows.Forms.TabPage()
        Me.lstDataHighlight = New TORTERIO_ListView()
        Me.cmnuDLayerAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDLNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDLEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDLDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRLayerAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRLNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRLEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRLDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtGroup = New System.Windows.Forms.TextBox()
        Me.bGroups = New System.Windows.Forms.Button()
        Me.txtSort = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.txtKurztext = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdInsertCurrent = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.txtDummy = New System.Windows.Forms.TextBox()
        Me.bSave = New System.Windows.Forms.Button()
        Me.ttGroupInfo = New System.Windows.Forms.ToolTip(Me.components)
        Me.tpSymbRep = New System.Windows.Forms.TabPage()
        Me.dgvSymbRep = New TORTERIO_DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAppspace = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSymbRep = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabMain.SuspendLayout()
        Me.tpLayerSettings.SuspendLayout()
        Me.tpAnnotate.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.tpColor.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tpDataHighlight.SuspendLayout()
        Me.cmnuDLayerAdd.SuspendLayout()
        Me.cmnuRLayerAdd.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tpSymbRep.SuspendLayout()
        CType(Me.dgvSymbRep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tpLayerSettings)
        Me.tabMain.Controls.Add(Me.tpAnnotate)
        Me.tabMain.Controls.Add(Me.tpColor)
        Me.tabMain.Controls.Add(Me.tpDataHighlight)
        Me.tabMain.Controls.Add(Me.tpSymbRep)
        Me.tabMain.Location = New System.Drawing.Point(6, 30)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(693, 276)
        Me.tabMain.TabIndex = 0
        '
        'tpLayerSettings
        '
        Me.tpLayerSettings.Controls.Add(Me.lstLayerSettings)
        Me.tpLayerSettings.Location = New System.Drawing.Point(4, 22)
        Me.tpLayerSettings.Name = "tpLayerSettings"
        Me.tpLayerSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tpLayerSettings.Size = New System.Drawing.Size(685, 250)
        Me.tpLayerSettings.TabIndex = 0
        Me.tpLayerSettings.Text = "Layerschaltung"
        Me.tpLayerSettings.UseVisualStyleBackColor = True
        '
        'lstLayerSettings
        '
        Me.lstLayerSettings.CheckBoxes = True
        Me.lstLayerSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstLayerSettings.HideSelection = False
        Me.lstLayerSettings.Location = New System.Drawing.Point(3, 3)
        Me.lstLayerSettings.Name = "lstLayerSettings"
        Me.lstLayerSettings.Size = New System.Drawing.Size(679, 244)
        Me.lstLayerSettings.TabIndex = 5
        Me.lstLayerSettings.UseCompatibleStateImageBehavior = False
        Me.lstLayerSettings.View = System.Windows.Forms.View.List
        '
        'tpAnnotate
        '
        Me.tpAnnotate.Controls.Add(Me.GroupBox3)
        Me.tpAnnotate.Controls.Add(Me.chkAnnotate)
        Me.tpAnnotate.Location = New System.Drawing.Point(4, 22)
        Me.tpAnnotate.Name = "tpAnnotate"
        Me.tpAnnotate.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAnnotate.Size = New System.Drawing.Size(685, 250)
        Me.tpAnnotate.TabIndex = 1
        Me.tpAnnotate.Text = "Beschriften"
        Me.tpAnnotate.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lbAnnotate)
        Me.GroupBox3.Location = New System.Drawing.Point(3, 29)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(676, 223)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Aktive Beschriftungen"
        '
        'lbAnnotate
        '
        Me.lbAnnotate.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lbAnnotate.FormattingEnabled = True
        Me.lbAnnotate.Location = New System.Drawing.Point(3, 16)
        Me.lbAnnotate.Name = "lbAnnotate"
        Me.lbAnnotate.Size = New System.Drawing.Size(670, 204)
        Me.lbAnnotate.Sorted = True
        Me.lbAnnotate.TabIndex = 2
        '
        'chkAnnotate
        '
        Me.chkAnnotate.AutoSize = True
        Me.chkAnnotate.Enabled = False
        Me.chkAnnotate.Location = New System.Drawing.Point(6, 6)
        Me.chkAnnotate.Name = "chkAnnotate"
        Me.chkAnnotate.Size = New System.Drawing.Size(105, 17)
        Me.chkAnnotate.TabIndex = 0
        Me.chkAnnotate.Text = "Beschriften aktiv"
        Me.chkAnnotate.UseVisualStyleBackColor = True
        '
        'tpColor
        '
        Me.tpColor.Controls.Add(Me.GroupBox6)
        Me.tpColor.Controls.Add(Me.GroupBox5)
        Me.tpColor.Controls.Add(Me.GroupBox4)
        Me.tpColor.Controls.Add(Me.chkColor)
        Me.tpColor.Location = New System.Drawing.Point(4, 22)
        Me.tpColor.Name = "tpColor"
        Me.tpColor.Padding = New System.Windows.Forms.Padding(3)
        Me.tpColor.Size = New System.Drawing.Size(685, 250)
        Me.tpColor.TabIndex = 2
        Me.tpColor.Text = "Färben"
        Me.tpColor.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lvColorSumProp)
        Me.GroupBox6.Location = New System.Drawing.Point(345, 94)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(337, 161)
        Me.GroupBox6.TabIndex = 32
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Summiert nach"
        '
        'lvColorSumProp
        '
        Me.lvColorSumProp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.lvColorSumProp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvColorSumProp.HideSelection = False
        Me.lvColorSumProp.Location = New System.Drawing.Point(3, 16)
        Me.lvColorSumProp.Name = "lvColorSumProp"
        Me.lvColorSumProp.Size = New System.Drawing.Size(331, 142)
        Me.lvColorSumProp.TabIndex = 30
        Me.lvColorSumProp.UseCompatibleStateImageBehavior = False
        Me.lvColorSumProp.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Kategorie"
        Me.ColumnHeader1.Width = 160
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Eigenschaft"
        Me.ColumnHeader2.Width = 160
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lvColorProp)
        Me.GroupBox5.Location = New System.Drawing.Point(3, 94)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(336, 164)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Eingefärbt nach"
        '
        'lvColorProp
        '
        Me.lvColorProp.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colColorCat, Me.colColorProp})
        Me.lvColorProp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvColorProp.HideSelection = False
        Me.lvColorProp.Location = New System.Drawing.Point(3, 16)
        Me.lvColorProp.Name = "lvColorProp"
        Me.lvColorProp.Size = New System.Drawing.Size(330, 145)
        Me.lvColorProp.TabIndex = 30
        Me.lvColorProp.UseCompatibleStateImageBehavior = False
        Me.lvColorProp.View = System.Windows.Forms.View.Details
        '
        'colColorCat
        '
        Me.colColorCat.Text = "Kategorie"
        Me.colColorCat.Width = 160
        '
        'colColorProp
        '
        Me.colColorProp.Text = "Eigenschaft"
        Me.colColorProp.Width = 160
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.chkStandardSum)
        Me.GroupBox4.Controls.Add(Me.chkCurrCat)
        Me.GroupBox4.Controls.Add(Me.chkCurrProp)
        Me.GroupBox4.Controls.Add(Me.chkShowEmpties)
        Me.GroupBox4.Controls.Add(Me.chkUsedColor)
        Me.GroupBox4.Controls.Add(Me.chkShowCount)
        Me.GroupBox4.Controls.Add(Me.chkLegend)
        Me.GroupBox4.Controls.Add(Me.chkRemFields)
        Me.GroupBox4.Controls.Add(Me.chkPrintFull)
        Me.GroupBox4.Location = New System.Drawing.Point(3, 29)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(679, 62)
        Me.GroupBox4.TabIndex = 31
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Optionen"
        '
        'chkStandardSum
        '
        Me.chkStandardSum.AutoSize = True
        Me.chkStandardSum.Enabled = False
        Me.chkStandardSum.Location = New System.Drawing.Point(530, 19)
        Me.chkStandardSum.Name = "chkStandardSum"
        Me.chkStandardSum.Size = New System.Drawing.Size(125, 17)
        Me.chkStandardSum.TabIndex = 30
        Me.chkStandardSum.Text = "Standardsummierung"
        Me.chkStandardSum.UseVisualStyleBackColor = True
        '
        'chkCurrCat
        '
        Me.chkCurrCat.AutoSize = True
        Me.chkCurrCat.Enabled = False
        Me.chkCurrCat.Location = New System.Drawing.Point(6, 19)
        Me.chkCurrCat.Name = "chkCurrCat"
        Me.chkCurrCat.Size = New System.Drawing.Size(99, 17)
        Me.chkCurrCat.TabIndex = 26
        Me.chkCurrCat.Text = "Akt. Kategorien"
        Me.chkCurrCat.UseVisualStyleBackColor = True
        '
        'chkCurrProp
        '
        Me.chkCurrProp.AutoSize = True
        Me.chkCurrProp.Enabled = False
        Me.chkCurrProp.Location = New System.Drawing.Point(140, 19)
        Me.chkCurrProp.Name = "chkCurrProp"
        Me.chkCurrProp.Size = New System.Drawing.Size(116, 17)
        Me.chkCurrProp.TabIndex = 27
        Me.chkCurrProp.Text = "Akt. Eigenschaften"
        Me.chkCurrProp.UseVisualStyleBackColor = True
        '
        'chkShowEmpties
        '
        Me.chkShowEmpties.AutoSize = True
        Me.chkShowEmpties.Enabled = False
        Me.chkShowEmpties.Location = New System.Drawing.Point(393, 19)
        Me.chkShowEmpties.Name = "chkShowEmpties"
        Me.chkShowEmpties.Size = New System.Drawing.Size(131, 17)
        Me.chkShowEmpties.TabIndex = 28
        Me.chkShowEmpties.Text = "Leere Werte anzeigen"
        Me.chkShowEmpties.UseVisualStyleBackColor = True
        '
        'chkUsedColor
        '
        Me.chkUsedColor.AutoSize = True
        Me.chkUsedColor.Enabled = False
        Me.chkUsedColor.Location = New System.Drawing.Point(273, 19)
        Me.chkUsedColor.Name = "chkUsedColor"
        Me.chkUsedColor.Size = New System.Drawing.Size(114, 17)
        Me.chkUsedColor.TabIndex = 29
        Me.chkUsedColor.Text = "Benutzte anzeigen"
        Me.chkUsedColor.UseVisualStyleBackColor = True
        '
        'chkShowCount
        '
        Me.chkShowCount.AutoSize = True
        Me.chkShowCount.Enabled = False
        Me.chkShowCount.Location = New System.Drawing.Point(393, 42)
        Me.chkShowCount.Name = "chkShowCount"
        Me.chkShowCount.Size = New System.Drawing.Size(104, 17)
        Me.chkShowCount.TabIndex = 34
        Me.chkShowCount.Text = "Anzahl anzeigen"
        Me.chkShowCount.UseVisualStyleBackColor = True
        '
        'chkLegend
        '
        Me.chkLegend.AutoSize = True
        Me.chkLegend.Enabled = False
        Me.chkLegend.Location = New System.Drawing.Point(273, 42)
        Me.chkLegend.Name = "chkLegend"
        Me.chkLegend.Size = New System.Drawing.Size(114, 17)
        Me.chkLegend.TabIndex = 31
        Me.chkLegend.Text = "Legende zeichnen"
        Me.chkLegend.UseVisualStyleBackColor = True
        '
        'chkRemFields
        '
        Me.chkRemFields.AutoSize = True
        Me.chkRemFields.Enabled = False
        Me.chkRemFields.Location = New System.Drawing.Point(140, 42)
        Me.chkRemFields.Name = "chkRemFields"
        Me.chkRemFields.Size = New System.Drawing.Size(127, 17)
        Me.chkRemFields.TabIndex = 33
        Me.chkRemFields.Text = "Opt.  Felder anzeigen"
        Me.chkRemFields.UseVisualStyleBackColor = True
        '
        'chkPrintFull
        '
        Me.chkPrintFull.AutoSize = True
        Me.chkPrintFull.Enabled = False
        Me.chkPrintFull.Location = New System.Drawing.Point(6, 42)
        Me.chkPrintFull.Name = "chkPrintFull"
        Me.chkPrintFull.Size = New System.Drawing.Size(128, 17)
        Me.chkPrintFull.TabIndex = 32
        Me.chkPrintFull.Text = "Drucken in Vollfarben"
        Me.chkPrintFull.UseVisualStyleBackColor = True
        '
        'chkColor
        '
        Me.chkColor.AutoSize = True
        Me.chkColor.Enabled = False
        Me.chkColor.Location = New System.Drawing.Point(3, 6)
        Me.chkColor.Name = "chkColor"
        Me.chkColor.Size = New System.Drawing.Size(85, 17)
        Me.chkColor.TabIndex = 26
        Me.chkColor.Text = "Färben aktiv"
        Me.chkColor.UseVisualStyleBackColor = True
        '
        'tpDataHighlight
        '
        Me.tpDataHighlight.Controls.Add(Me.lstDataHighlight)
        Me.tpDataHighlight.Location = New System.Drawing.Point(4, 22)
        Me.tpDataHighlight.Name = "tpDataHighlight"
        Me.tpDataHighlight.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDataHighlight.Size = New System.Drawing.Size(685, 250)
        Me.tpDataHighlight.TabIndex = 3
        Me.tpDataHighlight.Text = "Datenhervorheben"
        Me.tpDataHighlight.UseVisualStyleBackColor = True
        '
        'lstDataHighlight
        '
        Me.lstDataHighlight.CheckBoxes = True
        Me.lstDataHighlight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDataHighlight.HideSelection = False
        Me.lstDataHighlight.Location = New System.Drawing.Point(3, 3)
        Me.lstDataHighlight.Name = "lstDataHighlight"
        Me.lstDataHighlight.Size = New System.Drawing.Size(679, 244)
        Me.lstDataHighlight.TabIndex = 6
        Me.lstDataHighlight.UseCompatibleStateImageBehavior = False
        Me.lstDataHighlight.View = System.Windows.Forms.View.List
        '
        'cmnuDLayerAdd
        '
        Me.cmnuDLayerAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDLNew, Me.mnuDLEdit, Me.ToolStripSeparator1, Me.mnuDLDelete})
        Me.cmnuDLayerAdd.Name = "cmnuDLayerAdd"
        Me.cmnuDLayerAdd.Size = New System.Drawing.Size(131, 76)
        '
        'mnuDLNew
        '
        Me.mnuDLNew.Name = "mnuDLNew"
        Me.mnuDLNew.Size = New System.Drawing.Size(130, 22)
        Me.mnuDLNew.Text = "Neu..."
        '
        'mnuDLEdit
        '
        Me.mnuDLEdit.Name = "mnuDLEdit"
        Me.mnuDLEdit.Size = New System.Drawing.Size(130, 22)
        Me.mnuDLEdit.Text = "Bearbeiten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(127, 6)
        '
        'mnuDLDelete
        '
        Me.mnuDLDelete.Image = CType(resources.GetObject("mnuDLDelete.Image"), System.Drawing.Image)
        Me.mnuDLDelete.Name = "mnuDLDelete"
        Me.mnuDLDelete.Size = New System.Drawing.Size(130, 22)
        Me.mnuDLDelete.Text = "Löschen"
        '
        'cmnuRLayerAdd
        '
        Me.cmnuRLayerAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRLNew, Me.mnuRLEdit, Me.ToolStripSeparator2, Me.mnuRLDelete})
        Me.cmnuRLayerAdd.Name = "cmnuRLayerAdd"
        Me.cmnuRLayerAdd.Size = New System.Drawing.Size(131, 76)
        '
        'mnuRLNew
        '
        Me.mnuRLNew.Name = "mnuRLNew"
        Me.mnuRLNew.Size = New System.Drawing.Size(130, 22)
        Me.mnuRLNew.Text = "Neu..."
        '
        'mnuRLEdit
        '
        Me.mnuRLEdit.Name = "mnuRLEdit"
        Me.mnuRLEdit.Size = New System.Drawing.Size(130, 22)
        Me.mnuRLEdit.Text = "Bearbeiten"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(127, 6)
        '
        'mnuRLDelete
        '
        Me.mnuRLDelete.Image = CType(resources.GetObject("mnuRLDelete.Image"), System.Drawing.Image)
        Me.mnuRLDelete.Name = "mnuRLDelete"
        Me.mnuRLDelete.Size = New System.Drawing.Size(130, 22)
        Me.mnuRLDelete.Text = "Löschen"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.txtGroup)
        Me.GroupBox1.Controls.Add(Me.bGroups)
        Me.GroupBox1.Controls.Add(Me.txtSort)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtBeschreibung)
        Me.GroupBox1.Controls.Add(Me.txtKurztext)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(705, 158)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Eigenschaften der Plandarstellung"
        '
        'txtGroup
        '
        Me.txtGroup.Enabled = False
        Me.txtGroup.Location = New System.Drawing.Point(485, 48)
        Me.txtGroup.Name = "txtGroup"
        Me.txtGroup.Size = New System.Drawing.Size(152, 20)
        Me.txtGroup.TabIndex = 12
        '
        'bGroups
        '
        Me.bGroups.Location = New System.Drawing.Point(643, 48)
        Me.bGroups.Name = "bGroups"
        Me.bGroups.Size = New System.Drawing.Size(56, 23)
        Me.bGroups.TabIndex = 11
        Me.bGroups.Text = "Gruppen"
        Me.bGroups.UseVisualStyleBackColor = True
        '
        'txtSort
        '
        Me.txtSort.Location = New System.Drawing.Point(485, 22)
        Me.txtSort.Name = "txtSort"
        Me.txtSort.Size = New System.Drawing.Size(214, 20)
        Me.txtSort.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(424, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Sortierung"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(424, 51)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(42, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Gruppe"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 101)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Beschreibung"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "Kurztext"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Name"
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.Location = New System.Drawing.Point(97, 77)
        Me.txtBeschreibung.Multiline = True
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Size = New System.Drawing.Size(602, 74)
        Me.txtBeschreibung.TabIndex = 3
        '
        'txtKurztext
        '
        Me.txtKurztext.Location = New System.Drawing.Point(97, 48)
        Me.txtKurztext.Name = "txtKurztext"
        Me.txtKurztext.Size = New System.Drawing.Size(307, 20)
        Me.txtKurztext.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(97, 22)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(307, 20)
        Me.txtName.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cmdInsertCurrent)
        Me.GroupBox2.Controls.Add(Me.tabMain)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 176)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(705, 312)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Zusätzliche Eigenschaften"
        '
        'cmdInsertCurrent
        '
        Me.cmdInsertCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInsertCurrent.Location = New System.Drawing.Point(520, 19)
        Me.cmdInsertCurrent.Name = "cmdInsertCurrent"
        Me.cmdInsertCurrent.Size = New System.Drawing.Size(179, 23)
        Me.cmdInsertCurrent.TabIndex = 4
        Me.cmdInsertCurrent.Text = "aktuelle Darstellung übernehmen"
        Me.cmdInsertCurrent.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Image = My.Resources.Resources.icon_delete
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(623, 494)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(94, 23)
        Me.cmdClose.TabIndex = 7
        Me.cmdClose.Text = "Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'txtDummy
        '
        Me.txtDummy.Location = New System.Drawing.Point(1000, 1000)
        Me.txtDummy.Name = "txtDummy"
        Me.txtDummy.Size = New System.Drawing.Size(39, 20)
        Me.txtDummy.TabIndex = 11
        '
        'bSave
        '
        Me.bSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bSave.Image = My.Resources.Resources.icon_save
        Me.bSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.bSave.Location = New System.Drawing.Point(523, 494)
        Me.bSave.Name = "bSave"
        Me.bSave.Size = New System.Drawing.Size(94, 23)
        Me.bSave.TabIndex = 6
        Me.bSave.Text = "  Speichern"
        Me.bSave.UseVisualStyleBackColor = True
        '
        'tpSymbRep
        '
        Me.tpSymbRep.Controls.Add(Me.dgvSymbRep)
        Me.tpSymbRep.Location = New System.Drawing.Point(4, 22)
        Me.tpSymbRep.Name = "tpSymbRep"
        Me.tpSymbRep.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSymbRep.Size = New System.Drawing.Size(685, 250)
        Me.tpSymbRep.TabIndex = 4
        Me.tpSymbRep.Text = "Symboldarstellungen"
        Me.tpSymbRep.UseVisualStyleBackColor = True
        '
        'dgvSymbRep
        '
        Me.dgvSymbRep.AllowUserToAddRows = False
        Me.dgvSymbRep.AllowUserToDeleteRows = False
        Me.dgvSymbRep.BackgroundColor = System.Drawing.Color.White
        Me.dgvSymbRep.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSymbRep.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAppspace, Me.colSymbRep, Me.colFill})
        Me.dgvSymbRep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSymbRep.Location = New System.Drawing.Point(3, 3)
        Me.dgvSymbRep.Name = "dgvSymbRep"
        Me.dgvSymbRep.ReadOnly = True
        Me.dgvSymbRep.RowHeadersVisible = False
        Me.dgvSymbRep.Size = New System.Drawing.Size(679, 244)
        Me.dgvSymbRep.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "AppSpaceName"
        Me.DataGridViewTextBoxColumn1.HeaderText = "Modul"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 61
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "SymbRepName"
        Me.DataGridViewTextBoxColumn2.HeaderText = "Symboldarstellung"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 117
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn3.HeaderText = ""
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'colAppspace
        '
        Me.colAppspace.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colAppspace.DataPropertyName = "AppSpaceName"
        Me.colAppspace.HeaderText = "Modul"
        Me.colAppspace.Name = "colAppspace"
        Me.colAppspace.ReadOnly = True
        Me.colAppspace.Width = 61
        '
        'colSymbRep
        '
        Me.colSymbRep.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.AllCells
        Me.colSymbRep.DataPropertyName = "SymbRepName"
        Me.colSymbRep.HeaderText = "Symboldarstellung"
        Me.colSymbRep.Name = "colSymbRep"
        Me.colSymbRep.ReadOnly = True
        Me.colSymbRep.Width = 117
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'FPlanDarstellungsEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(729, 523)
        Me.ControlBox = False
        Me.Controls.Add(Me.bSave)
        Me.Controls.Add(Me.txtDummy)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FPlanDarstellungsEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plandarstellung bearbeiten..."
        Me.tabMain.ResumeLayout(False)
        Me.tpLayerSettings.ResumeLayout(False)
        Me.tpAnnotate.ResumeLayout(False)
        Me.tpAnnotate.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.tpColor.ResumeLayout(False)
        Me.tpColor.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.tpDataHighlight.ResumeLayout(False)
        Me.cmnuDLayerAdd.ResumeLayout(False)
        Me.cmnuRLayerAdd.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.tpSymbRep.ResumeLayout(False)
        CType(Me.dgvSymbRep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpLayerSettings As System.Windows.Forms.TabPage
    Friend WithEvents lstLayerSettings As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents txtKurztext As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents txtDummy As System.Windows.Forms.TextBox
    Friend WithEvents cmnuDLayerAdd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDLNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDLEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDLDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRLayerAdd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRLNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRLEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRLDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmdInsertCurrent As System.Windows.Forms.Button
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents bSave As System.Windows.Forms.Button
    Friend WithEvents ttGroupInfo As System.Windows.Forms.ToolTip
    Friend WithEvents tpAnnotate As System.Windows.Forms.TabPage
    Friend WithEvents tpColor As System.Windows.Forms.TabPage
    Friend WithEvents chkAnnotate As System.Windows.Forms.CheckBox
    Friend WithEvents chkColor As System.Windows.Forms.CheckBox
    Friend WithEvents lvColorSumProp As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lbAnnotate As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents chkStandardSum As System.Windows.Forms.CheckBox
    Friend WithEvents chkCurrCat As System.Windows.Forms.CheckBox
    Friend WithEvents chkCurrProp As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowEmpties As System.Windows.Forms.CheckBox
    Friend WithEvents chkUsedColor As System.Windows.Forms.CheckBox
    Friend WithEvents chkShowCount As System.Windows.Forms.CheckBox
    Friend WithEvents chkLegend As System.Windows.Forms.CheckBox
    Friend WithEvents chkRemFields As System.Windows.Forms.CheckBox
    Friend WithEvents chkPrintFull As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lvColorProp As System.Windows.Forms.ListView
    Friend WithEvents colColorCat As System.Windows.Forms.ColumnHeader
    Friend WithEvents colColorProp As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSort As System.Windows.Forms.TextBox
    Friend WithEvents tpDataHighlight As System.Windows.Forms.TabPage
    Friend WithEvents lstDataHighlight As System.Windows.Forms.ListView
    Friend WithEvents bGroups As System.Windows.Forms.Button
    Friend WithEvents txtGroup As System.Windows.Forms.TextBox
    Friend WithEvents tpSymbRep As System.Windows.Forms.TabPage
    Friend WithEvents dgvSymbRep As TORTERIO_DataGridView
    Friend WithEvents colAppspace As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSymbRep As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
