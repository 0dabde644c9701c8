<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FThemeReport
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FThemeReport))
        Me.dgTheme = New TORTERIO.TORTERIO_DataGridView()
        Me.cmnuFilter = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsbHideCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbShowCol = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbShowAllCols = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbSelectFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tscDisSelectFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbOwnFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.tstxtFilter = New System.Windows.Forms.ToolStripTextBox()
        Me.tsbRemoveFilter = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmbThemes = New System.Windows.Forms.ComboBox()
        Me.lblThemes = New System.Windows.Forms.Label()
        Me.lblCategory = New System.Windows.Forms.Label()
        Me.cmbCategories = New System.Windows.Forms.ComboBox()
        Me.dgAgg = New TORTERIO.TORTERIO_DataGridView()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExcelExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOnTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowSelected = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowSections = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblFontHolder = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.splNav = New System.Windows.Forms.SplitContainer()
        Me.trvSections = New TORTERIO.TORTERIO_TreeView()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.dgTheme, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuFilter.SuspendLayout()
        CType(Me.dgAgg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.mnuMain.SuspendLayout()
        Me.splNav.Panel1.SuspendLayout()
        Me.splNav.Panel2.SuspendLayout()
        Me.splNav.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgTheme
        '
        Me.dgTheme.AllowUserToAddRows = False
        Me.dgTheme.AllowUserToDeleteRows = False
        Me.dgTheme.AllowUserToOrderColumns = True
        Me.dgTheme.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(253, Byte), Integer))
        DataGridViewCellStyle5.FormatProvider = New System.Globalization.CultureInfo("de-AT")
        Me.dgTheme.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dgTheme.BackgroundColor = System.Drawing.Color.White
        Me.dgTheme.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(246, Byte), Integer))
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.FormatProvider = New System.Globalization.CultureInfo("de-AT")
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTheme.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.FormatProvider = New System.Globalization.CultureInfo("de-AT")
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgTheme.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgTheme.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpProvider1.SetHelpKeyword(Me.dgTheme, "themerep_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.dgTheme, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgTheme.Location = New System.Drawing.Point(0, 0)
        Me.dgTheme.Name = "dgTheme"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(246, Byte), Integer))
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.FormatProvider = New System.Globalization.CultureInfo("de-AT")
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgTheme.RowHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgTheme.RowHeadersWidth = 25
        Me.dgTheme.RowTemplate.DefaultCellStyle.Format = "N2"
        Me.dgTheme.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("de-AT")
        Me.dgTheme.RowTemplate.DefaultCellStyle.NullValue = Nothing
        Me.HelpProvider1.SetShowHelp(Me.dgTheme, True)
        Me.dgTheme.Size = New System.Drawing.Size(402, 402)
        Me.dgTheme.TabIndex = 0
        Me.dgTheme.Text = "DataGridView1"
        '
        'cmnuFilter
        '
        Me.cmnuFilter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbHideCol, Me.tsbShowCol, Me.tsbShowAllCols, Me.ToolStripSeparator1, Me.tsbCopy, Me.ToolStripSeparator2, Me.tsbSelectFilter, Me.tscDisSelectFilter, Me.tsbOwnFilter, Me.tsbRemoveFilter})
        Me.cmnuFilter.Name = "cmnuFilter"
        Me.cmnuFilter.Size = New System.Drawing.Size(230, 192)
        '
        'tsbHideCol
        '
        Me.tsbHideCol.Name = "tsbHideCol"
        Me.tsbHideCol.Size = New System.Drawing.Size(229, 22)
        Me.tsbHideCol.Text = "Spalte Ausblenden"
        '
        'tsbShowCol
        '
        Me.tsbShowCol.Name = "tsbShowCol"
        Me.tsbShowCol.Size = New System.Drawing.Size(229, 22)
        Me.tsbShowCol.Text = "Spalte Einblenden"
        '
        'tsbShowAllCols
        '
        Me.tsbShowAllCols.Name = "tsbShowAllCols"
        Me.tsbShowAllCols.Size = New System.Drawing.Size(229, 22)
        Me.tsbShowAllCols.Text = "Alle Spalten einblenden"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(226, 6)
        '
        'tsbCopy
        '
        Me.tsbCopy.Image = My.Resources.Resources.CopyHS
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(229, 22)
        Me.tsbCopy.Text = "Kopieren"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(226, 6)
        '
        'tsbSelectFilter
        '
        Me.tsbSelectFilter.Image = CType(resources.GetObject("tsbSelectFilter.Image"), System.Drawing.Image)
        Me.tsbSelectFilter.Name = "tsbSelectFilter"
        Me.tsbSelectFilter.Size = New System.Drawing.Size(229, 22)
        Me.tsbSelectFilter.Text = "Auswahlbasierter Filter"
        '
        'tscDisSelectFilter
        '
        Me.tscDisSelectFilter.Name = "tscDisSelectFilter"
        Me.tscDisSelectFilter.Size = New System.Drawing.Size(229, 22)
        Me.tscDisSelectFilter.Text = "Auswahlausschließender Filter"
        '
        'tsbOwnFilter
        '
        Me.tsbOwnFilter.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tstxtFilter})
        Me.tsbOwnFilter.Name = "tsbOwnFilter"
        Me.tsbOwnFilter.Size = New System.Drawing.Size(229, 22)
        Me.tsbOwnFilter.Text = "Filtern nach:"
        '
        'tstxtFilter
        '
        Me.tstxtFilter.AcceptsReturn = True
        Me.tstxtFilter.Name = "tstxtFilter"
        Me.tstxtFilter.Size = New System.Drawing.Size(100, 21)
        '
        'tsbRemoveFilter
        '
        Me.tsbRemoveFilter.Image = CType(resources.GetObject("tsbRemoveFilter.Image"), System.Drawing.Image)
        Me.tsbRemoveFilter.Name = "tsbRemoveFilter"
        Me.tsbRemoveFilter.Size = New System.Drawing.Size(229, 22)
        Me.tsbRemoveFilter.Text = "Filter entfernen"
        '
        'cmbThemes
        '
        Me.cmbThemes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbThemes.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbThemes, "themerep_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.cmbThemes, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbThemes.Location = New System.Drawing.Point(66, 30)
        Me.cmbThemes.Name = "cmbThemes"
        Me.HelpProvider1.SetShowHelp(Me.cmbThemes, True)
        Me.cmbThemes.Size = New System.Drawing.Size(199, 21)
        Me.cmbThemes.Sorted = True
        Me.cmbThemes.TabIndex = 1
        '
        'lblThemes
        '
        Me.lblThemes.AutoSize = True
        Me.lblThemes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThemes.Location = New System.Drawing.Point(12, 33)
        Me.lblThemes.Name = "lblThemes"
        Me.lblThemes.Size = New System.Drawing.Size(52, 13)
        Me.lblThemes.TabIndex = 2
        Me.lblThemes.Text = "Themen"
        '
        'lblCategory
        '
        Me.lblCategory.AutoSize = True
        Me.lblCategory.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCategory.Location = New System.Drawing.Point(271, 34)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(61, 13)
        Me.lblCategory.TabIndex = 3
        Me.lblCategory.Text = "Kategorie"
        '
        'cmbCategories
        '
        Me.cmbCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCategories.FormattingEnabled = True
        Me.HelpProvider1.SetHelpKeyword(Me.cmbCategories, "themerep_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.cmbCategories, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmbCategories.Location = New System.Drawing.Point(334, 30)
        Me.cmbCategories.Name = "cmbCategories"
        Me.HelpProvider1.SetShowHelp(Me.cmbCategories, True)
        Me.cmbCategories.Size = New System.Drawing.Size(199, 21)
        Me.cmbCategories.TabIndex = 4
        '
        'dgAgg
        '
        Me.dgAgg.AllowUserToAddRows = False
        Me.dgAgg.AllowUserToDeleteRows = False
        Me.dgAgg.AllowUserToResizeRows = False
        Me.dgAgg.BackgroundColor = System.Drawing.Color.White
        Me.dgAgg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgAgg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpProvider1.SetHelpKeyword(Me.dgAgg, "themerep_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.dgAgg, System.Windows.Forms.HelpNavigator.Topic)
        Me.dgAgg.Location = New System.Drawing.Point(0, 0)
        Me.dgAgg.Name = "dgAgg"
        Me.dgAgg.RowHeadersWidth = 25
        Me.dgAgg.RowTemplate.DefaultCellStyle.FormatProvider = New System.Globalization.CultureInfo("de-AT")
        Me.dgAgg.RowTemplate.DefaultCellStyle.NullValue = Nothing
        Me.HelpProvider1.SetShowHelp(Me.dgAgg, True)
        Me.dgAgg.Size = New System.Drawing.Size(402, 91)
        Me.dgAgg.TabIndex = 5
        Me.dgAgg.Text = "DataGridView2"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgTheme)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgAgg)
        Me.SplitContainer1.Size = New System.Drawing.Size(402, 497)
        Me.SplitContainer1.SplitterDistance = 402
        Me.SplitContainer1.TabIndex = 6
        Me.SplitContainer1.Text = "SplitContainer1"
        '
        'cmdSearch
        '
        Me.cmdSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.cmdSearch, "themerep_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.cmdSearch, System.Windows.Forms.HelpNavigator.Topic)
        Me.cmdSearch.Location = New System.Drawing.Point(555, 29)
        Me.cmdSearch.Name = "cmdSearch"
        Me.HelpProvider1.SetShowHelp(Me.cmdSearch, True)
        Me.cmdSearch.Size = New System.Drawing.Size(75, 21)
        Me.cmdSearch.TabIndex = 8
        Me.cmdSearch.Text = "Suchen"
        Me.cmdSearch.Visible = False
        '
        'mnuMain
        '
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.tsmHelp})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(642, 24)
        Me.mnuMain.TabIndex = 9
        Me.mnuMain.Text = "MenuStrip1"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExcelExport, Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(44, 20)
        Me.mnuFile.Text = "&Datei"
        '
        'mnuExcelExport
        '
        Me.mnuExcelExport.Name = "mnuExcelExport"
        Me.mnuExcelExport.Size = New System.Drawing.Size(262, 22)
        Me.mnuExcelExport.Text = "Daten in eine Exceldatei exportieren "
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Size = New System.Drawing.Size(262, 22)
        Me.mnuClose.Text = "&Schließen"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOnTop, Me.mnuShowSelected, Me.mnuShowSections})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Size = New System.Drawing.Size(54, 20)
        Me.mnuView.Text = "&Ansicht"
        '
        'mnuOnTop
        '
        Me.mnuOnTop.Checked = True
        Me.mnuOnTop.CheckOnClick = True
        Me.mnuOnTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuOnTop.Name = "mnuOnTop"
        Me.mnuOnTop.Size = New System.Drawing.Size(212, 22)
        Me.mnuOnTop.Text = "Im Vordergrund"
        '
        'mnuShowSelected
        '
        Me.mnuShowSelected.CheckOnClick = True
        Me.mnuShowSelected.Name = "mnuShowSelected"
        Me.mnuShowSelected.Size = New System.Drawing.Size(212, 22)
        Me.mnuShowSelected.Text = "nur Ausgewählte anzeigen"
        '
        'mnuShowSections
        '
        Me.mnuShowSections.CheckOnClick = True
        Me.mnuShowSections.Name = "mnuShowSections"
        Me.mnuShowSections.Size = New System.Drawing.Size(212, 22)
        Me.mnuShowSections.Text = "Unterkategorien anzeigen"
        '
        'tsmHelp
        '
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.Size = New System.Drawing.Size(40, 20)
        Me.tsmHelp.Text = "Hilfe"
        '
        'lblFontHolder
        '
        Me.lblFontHolder.AutoSize = True
        Me.lblFontHolder.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFontHolder.Location = New System.Drawing.Point(539, 13)
        Me.lblFontHolder.Name = "lblFontHolder"
        Me.lblFontHolder.Size = New System.Drawing.Size(39, 41)
        Me.lblFontHolder.TabIndex = 10
        Me.lblFontHolder.Text = "T"
        Me.lblFontHolder.Visible = False
        '
        'splNav
        '
        Me.splNav.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splNav.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splNav.Location = New System.Drawing.Point(15, 57)
        Me.splNav.Name = "splNav"
        '
        'splNav.Panel1
        '
        Me.splNav.Panel1.Controls.Add(Me.trvSections)
        Me.splNav.Panel1.Controls.Add(Me.Label1)
        '
        'splNav.Panel2
        '
        Me.splNav.Panel2.Controls.Add(Me.SplitContainer1)
        Me.splNav.Size = New System.Drawing.Size(615, 497)
        Me.splNav.SplitterDistance = 209
        Me.splNav.TabIndex = 11
        '
        'trvSections
        '
        Me.trvSections.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvSections.CheckBoxes = True
        Me.trvSections.FullRowSelect = True
        Me.trvSections.HideSelection = False
        Me.trvSections.Location = New System.Drawing.Point(0, 26)
        Me.trvSections.Name = "trvSections"
        Me.trvSections.Size = New System.Drawing.Size(209, 471)
        Me.trvSections.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Unterkategorien"
        '
        'FThemeReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(642, 566)
        Me.Controls.Add(Me.splNav)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.lblFontHolder)
        Me.Controls.Add(Me.cmbCategories)
        Me.Controls.Add(Me.lblCategory)
        Me.Controls.Add(Me.lblThemes)
        Me.Controls.Add(Me.cmbThemes)
        Me.Controls.Add(Me.mnuMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(650, 300)
        Me.Name = "FThemeReport"
        Me.Text = "Themenbericht"
        CType(Me.dgTheme, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuFilter.ResumeLayout(False)
        CType(Me.dgAgg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.splNav.Panel1.ResumeLayout(False)
        Me.splNav.Panel1.PerformLayout()
        Me.splNav.Panel2.ResumeLayout(False)
        Me.splNav.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgTheme As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents cmbThemes As System.Windows.Forms.ComboBox
    Friend WithEvents lblThemes As System.Windows.Forms.Label
    Friend WithEvents lblCategory As System.Windows.Forms.Label
    Friend WithEvents cmbCategories As System.Windows.Forms.ComboBox
    Friend WithEvents dgAgg As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmdSearch As System.Windows.Forms.Button
    Friend WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOnTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuFilter As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsbSelectFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbOwnFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbRemoveFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tstxtFilter As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents tscDisSelectFilter As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblFontHolder As System.Windows.Forms.Label
    Friend WithEvents mnuShowSelected As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuExcelExport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents tsbHideCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbShowCol As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbShowAllCols As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents splNav As SplitContainer
    Friend WithEvents trvSections As TORTERIO_TreeView
    Friend WithEvents Label1 As Label
    Friend WithEvents mnuShowSections As ToolStripMenuItem
End Class
