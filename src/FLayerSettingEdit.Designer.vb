<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLayerSettingEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLayerSettingEdit))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpDWFLayer = New System.Windows.Forms.TabPage()
        Me.splDWFLayer = New System.Windows.Forms.SplitContainer()
        Me.lstDLayers = New TORTERIO.TORTERIO_ListView()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lstDLayerOff = New TORTERIO.TORTERIO_ListView()
        Me.cmnuDLayerAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDLNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDLEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDLDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tpRKVVLayer = New System.Windows.Forms.TabPage()
        Me.splRKVVLayer = New System.Windows.Forms.SplitContainer()
        Me.lstRLayer = New TORTERIO.TORTERIO_ListView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ListView1 = New TORTERIO.TORTERIO_ListView()
        Me.lstRLayerOff = New TORTERIO.TORTERIO_ListView()
        Me.cmnuRLayerAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRLNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRLEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRLDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListView2 = New TORTERIO.TORTERIO_ListView()
        Me.colRLName = New System.Windows.Forms.ColumnHeader()
        Me.colRLPrintable = New System.Windows.Forms.ColumnHeader()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tpRKVVLayerView = New System.Windows.Forms.TabPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lstRLayer2 = New TORTERIO.TORTERIO_ListView()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.dgRKVVLayerView = New TORTERIO.TORTERIO_DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colVisible = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colFill = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmnuRLayerAnzeige = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRADelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbGroup = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbDisplayScaleUpper = New System.Windows.Forms.ComboBox()
        Me.cmbDisplayScaleLower = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.txtKurztext = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.cmdInsertCurrent = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.txtDummy = New System.Windows.Forms.TextBox()
        Me.tabMain.SuspendLayout()
        Me.tpDWFLayer.SuspendLayout()
        CType(Me.splDWFLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splDWFLayer.Panel1.SuspendLayout()
        Me.splDWFLayer.Panel2.SuspendLayout()
        Me.splDWFLayer.SuspendLayout()
        Me.cmnuDLayerAdd.SuspendLayout()
        Me.tpRKVVLayer.SuspendLayout()
        CType(Me.splRKVVLayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splRKVVLayer.Panel1.SuspendLayout()
        Me.splRKVVLayer.Panel2.SuspendLayout()
        Me.splRKVVLayer.SuspendLayout()
        Me.cmnuRLayerAdd.SuspendLayout()
        Me.tpRKVVLayerView.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgRKVVLayerView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuRLayerAnzeige.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tpDWFLayer)
        Me.tabMain.Controls.Add(Me.tpRKVVLayer)
        Me.tabMain.Controls.Add(Me.tpRKVVLayerView)
        Me.tabMain.Location = New System.Drawing.Point(6, 30)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(693, 284)
        Me.tabMain.TabIndex = 0
        '
        'tpDWFLayer
        '
        Me.tpDWFLayer.Controls.Add(Me.splDWFLayer)
        Me.tpDWFLayer.Location = New System.Drawing.Point(4, 22)
        Me.tpDWFLayer.Name = "tpDWFLayer"
        Me.tpDWFLayer.Padding = New System.Windows.Forms.Padding(3)
        Me.tpDWFLayer.Size = New System.Drawing.Size(685, 258)
        Me.tpDWFLayer.TabIndex = 0
        Me.tpDWFLayer.Text = "DWF Layer"
        Me.tpDWFLayer.UseVisualStyleBackColor = True
        '
        'splDWFLayer
        '
        Me.splDWFLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splDWFLayer.Location = New System.Drawing.Point(3, 3)
        Me.splDWFLayer.Name = "splDWFLayer"
        '
        'splDWFLayer.Panel1
        '
        Me.splDWFLayer.Panel1.Controls.Add(Me.lstDLayers)
        Me.splDWFLayer.Panel1.Controls.Add(Me.Label2)
        '
        'splDWFLayer.Panel2
        '
        Me.splDWFLayer.Panel2.Controls.Add(Me.lstDLayerOff)
        Me.splDWFLayer.Panel2.Controls.Add(Me.Label5)
        Me.splDWFLayer.Size = New System.Drawing.Size(679, 252)
        Me.splDWFLayer.SplitterDistance = 320
        Me.splDWFLayer.TabIndex = 5
        '
        'lstDLayers
        '
        Me.lstDLayers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstDLayers.HideSelection = False
        Me.lstDLayers.Location = New System.Drawing.Point(0, 26)
        Me.lstDLayers.Name = "lstDLayers"
        Me.lstDLayers.Size = New System.Drawing.Size(319, 226)
        Me.lstDLayers.TabIndex = 0
        Me.lstDLayers.UseCompatibleStateImageBehavior = False
        Me.lstDLayers.View = System.Windows.Forms.View.List
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(5, 10)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Alle Layer"
        '
        'lstDLayerOff
        '
        Me.lstDLayerOff.AllowDrop = True
        Me.lstDLayerOff.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstDLayerOff.ContextMenuStrip = Me.cmnuDLayerAdd
        Me.lstDLayerOff.HideSelection = False
        Me.lstDLayerOff.Location = New System.Drawing.Point(0, 26)
        Me.lstDLayerOff.Name = "lstDLayerOff"
        Me.lstDLayerOff.Size = New System.Drawing.Size(354, 226)
        Me.lstDLayerOff.TabIndex = 0
        Me.lstDLayerOff.UseCompatibleStateImageBehavior = False
        Me.lstDLayerOff.View = System.Windows.Forms.View.List
        '
        'cmnuDLayerAdd
        '
        Me.cmnuDLayerAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDLNew, Me.mnuDLEdit, Me.ToolStripSeparator1, Me.mnuDLDelete})
        Me.cmnuDLayerAdd.Name = "cmnuDLayerAdd"
        Me.cmnuDLayerAdd.Size = New System.Drawing.Size(181, 98)
        '
        'mnuDLNew
        '
        Me.mnuDLNew.Name = "mnuDLNew"
        Me.mnuDLNew.Size = New System.Drawing.Size(180, 22)
        Me.mnuDLNew.Text = "Neu..."
        '
        'mnuDLEdit
        '
        Me.mnuDLEdit.Name = "mnuDLEdit"
        Me.mnuDLEdit.Size = New System.Drawing.Size(180, 22)
        Me.mnuDLEdit.Text = "Bearbeiten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(177, 6)
        '
        'mnuDLDelete
        '
        Me.mnuDLDelete.Image = CType(resources.GetObject("mnuDLDelete.Image"), System.Drawing.Image)
        Me.mnuDLDelete.Name = "mnuDLDelete"
        Me.mnuDLDelete.Size = New System.Drawing.Size(180, 22)
        Me.mnuDLDelete.Text = "Löschen"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(5, 10)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(117, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Auszuschaltende Layer"
        '
        'tpRKVVLayer
        '
        Me.tpRKVVLayer.Controls.Add(Me.splRKVVLayer)
        Me.tpRKVVLayer.Location = New System.Drawing.Point(4, 22)
        Me.tpRKVVLayer.Name = "tpRKVVLayer"
        Me.tpRKVVLayer.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRKVVLayer.Size = New System.Drawing.Size(685, 258)
        Me.tpRKVVLayer.TabIndex = 1
        Me.tpRKVVLayer.Text = "ELDATIA-View Ebenen (Druckbar)"
        Me.tpRKVVLayer.UseVisualStyleBackColor = True
        '
        'splRKVVLayer
        '
        Me.splRKVVLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splRKVVLayer.Location = New System.Drawing.Point(3, 3)
        Me.splRKVVLayer.Name = "splRKVVLayer"
        '
        'splRKVVLayer.Panel1
        '
        Me.splRKVVLayer.Panel1.Controls.Add(Me.lstRLayer)
        Me.splRKVVLayer.Panel1.Controls.Add(Me.Label3)
        Me.splRKVVLayer.Panel1.Controls.Add(Me.Button1)
        Me.splRKVVLayer.Panel1.Controls.Add(Me.ListView1)
        '
        'splRKVVLayer.Panel2
        '
        Me.splRKVVLayer.Panel2.Controls.Add(Me.lstRLayerOff)
        Me.splRKVVLayer.Panel2.Controls.Add(Me.ListView2)
        Me.splRKVVLayer.Panel2.Controls.Add(Me.Label1)
        Me.splRKVVLayer.Size = New System.Drawing.Size(679, 252)
        Me.splRKVVLayer.SplitterDistance = 320
        Me.splRKVVLayer.TabIndex = 6
        '
        'lstRLayer
        '
        Me.lstRLayer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstRLayer.HideSelection = False
        Me.lstRLayer.Location = New System.Drawing.Point(0, 26)
        Me.lstRLayer.Name = "lstRLayer"
        Me.lstRLayer.Size = New System.Drawing.Size(319, 226)
        Me.lstRLayer.TabIndex = 0
        Me.lstRLayer.UseCompatibleStateImageBehavior = False
        Me.lstRLayer.View = System.Windows.Forms.View.List
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(5, 10)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Alle Ebenen"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(233, 266)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(86, 21)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Aktualisieren"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(0, 30)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(319, 192)
        Me.ListView1.TabIndex = 3
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'lstRLayerOff
        '
        Me.lstRLayerOff.AllowDrop = True
        Me.lstRLayerOff.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstRLayerOff.ContextMenuStrip = Me.cmnuRLayerAdd
        Me.lstRLayerOff.HideSelection = False
        Me.lstRLayerOff.Location = New System.Drawing.Point(0, 26)
        Me.lstRLayerOff.Name = "lstRLayerOff"
        Me.lstRLayerOff.Size = New System.Drawing.Size(354, 226)
        Me.lstRLayerOff.TabIndex = 0
        Me.lstRLayerOff.UseCompatibleStateImageBehavior = False
        Me.lstRLayerOff.View = System.Windows.Forms.View.List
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
        Me.mnuRLNew.Visible = False
        '
        'mnuRLEdit
        '
        Me.mnuRLEdit.Name = "mnuRLEdit"
        Me.mnuRLEdit.Size = New System.Drawing.Size(130, 22)
        Me.mnuRLEdit.Text = "Bearbeiten"
        Me.mnuRLEdit.Visible = False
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
        'ListView2
        '
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colRLName, Me.colRLPrintable})
        Me.ListView2.HideSelection = False
        Me.ListView2.Location = New System.Drawing.Point(1, 30)
        Me.ListView2.Name = "ListView2"
        Me.ListView2.Size = New System.Drawing.Size(209, 260)
        Me.ListView2.TabIndex = 4
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'colRLName
        '
        Me.colRLName.Text = "Name"
        '
        'colRLPrintable
        '
        Me.colRLPrintable.Text = "Druckbar"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(5, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(123, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Nicht druckbare Ebenen"
        '
        'tpRKVVLayerView
        '
        Me.tpRKVVLayerView.Controls.Add(Me.SplitContainer1)
        Me.tpRKVVLayerView.Location = New System.Drawing.Point(4, 22)
        Me.tpRKVVLayerView.Name = "tpRKVVLayerView"
        Me.tpRKVVLayerView.Padding = New System.Windows.Forms.Padding(3)
        Me.tpRKVVLayerView.Size = New System.Drawing.Size(685, 258)
        Me.tpRKVVLayerView.TabIndex = 2
        Me.tpRKVVLayerView.Text = "ELDATIA-View Ebenen (Anzeige)"
        Me.tpRKVVLayerView.UseVisualStyleBackColor = True
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lstRLayer2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Label8)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Button2)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgRKVVLayerView)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label9)
        Me.SplitContainer1.Size = New System.Drawing.Size(679, 252)
        Me.SplitContainer1.SplitterDistance = 320
        Me.SplitContainer1.TabIndex = 7
        '
        'lstRLayer2
        '
        Me.lstRLayer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lstRLayer2.HideSelection = False
        Me.lstRLayer2.Location = New System.Drawing.Point(3, 30)
        Me.lstRLayer2.Name = "lstRLayer2"
        Me.lstRLayer2.Size = New System.Drawing.Size(314, 219)
        Me.lstRLayer2.TabIndex = 0
        Me.lstRLayer2.UseCompatibleStateImageBehavior = False
        Me.lstRLayer2.View = System.Windows.Forms.View.List
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(5, 10)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Alle Ebenen"
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(233, 266)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(86, 21)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Aktualisieren"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'dgRKVVLayerView
        '
        Me.dgRKVVLayerView.AllowDrop = True
        Me.dgRKVVLayerView.AllowUserToAddRows = False
        Me.dgRKVVLayerView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgRKVVLayerView.BackgroundColor = System.Drawing.Color.White
        Me.dgRKVVLayerView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgRKVVLayerView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colVisible, Me.colFill})
        Me.dgRKVVLayerView.ContextMenuStrip = Me.cmnuRLayerAnzeige
        Me.dgRKVVLayerView.Location = New System.Drawing.Point(-1, 30)
        Me.dgRKVVLayerView.Name = "dgRKVVLayerView"
        Me.dgRKVVLayerView.RowHeadersVisible = False
        Me.dgRKVVLayerView.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgRKVVLayerView.Size = New System.Drawing.Size(353, 219)
        Me.dgRKVVLayerView.TabIndex = 6
        '
        'colName
        '
        Me.colName.DataPropertyName = "Name"
        Me.colName.HeaderText = "Name"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        Me.colName.Width = 160
        '
        'colVisible
        '
        Me.colVisible.DataPropertyName = "Visible"
        Me.colVisible.HeaderText = "Sichtbar"
        Me.colVisible.Name = "colVisible"
        Me.colVisible.Width = 60
        '
        'colFill
        '
        Me.colFill.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colFill.HeaderText = ""
        Me.colFill.Name = "colFill"
        Me.colFill.ReadOnly = True
        '
        'cmnuRLayerAnzeige
        '
        Me.cmnuRLayerAnzeige.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuRADelete})
        Me.cmnuRLayerAnzeige.Name = "cmnuRLayerAdd"
        Me.cmnuRLayerAnzeige.Size = New System.Drawing.Size(119, 26)
        '
        'mnuRADelete
        '
        Me.mnuRADelete.Image = CType(resources.GetObject("mnuRADelete.Image"), System.Drawing.Image)
        Me.mnuRADelete.Name = "mnuRADelete"
        Me.mnuRADelete.Size = New System.Drawing.Size(118, 22)
        Me.mnuRADelete.Text = "Löschen"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(5, 10)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(150, 13)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "Ebenen anzeigen/ausblenden"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cmbGroup)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.cmbDisplayScaleUpper)
        Me.GroupBox1.Controls.Add(Me.cmbDisplayScaleLower)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtBeschreibung)
        Me.GroupBox1.Controls.Add(Me.txtKurztext)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(705, 150)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Eigenschaften der Layerschaltung"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(433, 127)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(42, 13)
        Me.Label14.TabIndex = 7
        Me.Label14.Text = "Gruppe"
        '
        'cmbGroup
        '
        Me.cmbGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbGroup.FormattingEnabled = True
        Me.cmbGroup.Location = New System.Drawing.Point(476, 124)
        Me.cmbGroup.Name = "cmbGroup"
        Me.cmbGroup.Size = New System.Drawing.Size(102, 21)
        Me.cmbGroup.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(433, 77)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(38, 13)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "kleiner"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(433, 51)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(37, 13)
        Me.Label11.TabIndex = 5
        Me.Label11.Text = "größer"
        '
        'cmbDisplayScaleUpper
        '
        Me.cmbDisplayScaleUpper.FormattingEnabled = True
        Me.cmbDisplayScaleUpper.Location = New System.Drawing.Point(476, 74)
        Me.cmbDisplayScaleUpper.Name = "cmbDisplayScaleUpper"
        Me.cmbDisplayScaleUpper.Size = New System.Drawing.Size(102, 21)
        Me.cmbDisplayScaleUpper.TabIndex = 4
        '
        'cmbDisplayScaleLower
        '
        Me.cmbDisplayScaleLower.FormattingEnabled = True
        Me.cmbDisplayScaleLower.Location = New System.Drawing.Point(476, 47)
        Me.cmbDisplayScaleLower.Name = "cmbDisplayScaleLower"
        Me.cmbDisplayScaleLower.Size = New System.Drawing.Size(102, 21)
        Me.cmbDisplayScaleLower.TabIndex = 4
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(72, 13)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Beschreibung"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(433, 103)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(200, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Maßstab bitte angeben in x:x (z.B. 1:100)"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(433, 25)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(215, 13)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "Layerschaltung aktiv wenn Anzeigemaßstab"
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
        Me.txtBeschreibung.Size = New System.Drawing.Size(316, 65)
        Me.txtBeschreibung.TabIndex = 2
        '
        'txtKurztext
        '
        Me.txtKurztext.Location = New System.Drawing.Point(97, 48)
        Me.txtKurztext.Name = "txtKurztext"
        Me.txtKurztext.Size = New System.Drawing.Size(316, 20)
        Me.txtKurztext.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(97, 22)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(316, 20)
        Me.txtName.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.cmdInsertCurrent)
        Me.GroupBox2.Controls.Add(Me.tabMain)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 168)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(705, 320)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Layerverwaltung"
        '
        'cmdInsertCurrent
        '
        Me.cmdInsertCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdInsertCurrent.Location = New System.Drawing.Point(411, 19)
        Me.cmdInsertCurrent.Name = "cmdInsertCurrent"
        Me.cmdInsertCurrent.Size = New System.Drawing.Size(288, 23)
        Me.cmdInsertCurrent.TabIndex = 1
        Me.cmdInsertCurrent.Text = "aktuell abgeschatete DWF Layer in Liste aufnehmen"
        Me.cmdInsertCurrent.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(623, 494)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(94, 23)
        Me.cmdClose.TabIndex = 0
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
        'FLayerSettingEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(729, 523)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDummy)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLayerSettingEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layerschaltung bearbeiten..."
        Me.tabMain.ResumeLayout(False)
        Me.tpDWFLayer.ResumeLayout(False)
        Me.splDWFLayer.Panel1.ResumeLayout(False)
        Me.splDWFLayer.Panel1.PerformLayout()
        Me.splDWFLayer.Panel2.ResumeLayout(False)
        Me.splDWFLayer.Panel2.PerformLayout()
        CType(Me.splDWFLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splDWFLayer.ResumeLayout(False)
        Me.cmnuDLayerAdd.ResumeLayout(False)
        Me.tpRKVVLayer.ResumeLayout(False)
        Me.splRKVVLayer.Panel1.ResumeLayout(False)
        Me.splRKVVLayer.Panel1.PerformLayout()
        Me.splRKVVLayer.Panel2.ResumeLayout(False)
        Me.splRKVVLayer.Panel2.PerformLayout()
        CType(Me.splRKVVLayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splRKVVLayer.ResumeLayout(False)
        Me.cmnuRLayerAdd.ResumeLayout(False)
        Me.tpRKVVLayerView.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgRKVVLayerView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuRLayerAnzeige.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpDWFLayer As System.Windows.Forms.TabPage
    Friend WithEvents splDWFLayer As System.Windows.Forms.SplitContainer
    Friend WithEvents lstDLayers As System.Windows.Forms.ListView
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lstDLayerOff As System.Windows.Forms.ListView
    Friend WithEvents tpRKVVLayer As System.Windows.Forms.TabPage
    Friend WithEvents splRKVVLayer As System.Windows.Forms.SplitContainer
    Friend WithEvents lstRLayer As System.Windows.Forms.ListView
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstRLayerOff As System.Windows.Forms.ListView
    Friend WithEvents ListView2 As System.Windows.Forms.ListView
    Friend WithEvents colRLName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colRLPrintable As System.Windows.Forms.ColumnHeader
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
    Friend WithEvents cmdInsertCurrent As System.Windows.Forms.Button
    Friend WithEvents tpRKVVLayerView As System.Windows.Forms.TabPage
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lstRLayer2 As System.Windows.Forms.ListView
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents dgRKVVLayerView As TORTERIO.TORTERIO_DataGridView
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colVisible As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colFill As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmbDisplayScaleLower As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbDisplayScaleUpper As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cmbGroup As System.Windows.Forms.ComboBox
    Friend WithEvents cmnuRLayerAnzeige As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRADelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRLayerAdd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRLNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRLEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRLDelete As System.Windows.Forms.ToolStripMenuItem
End Class
