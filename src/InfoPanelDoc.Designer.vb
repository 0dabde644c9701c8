<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InfoPanelDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(InfoPanelDoc))
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.cmnuTabControl = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuAppereance = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppNormal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppButtons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAppFlatButtons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlign = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlignTop = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAlignBottom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.AusblendenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabMain.Location = New System.Drawing.Point(0, 0)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(413, 324)
        Me.tabMain.TabIndex = 0
        '
        'cmnuTabControl
        '
        Me.cmnuTabControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAppereance, Me.mnuAlign, Me.ToolStripSeparator1, Me.AusblendenToolStripMenuItem})
        Me.cmnuTabControl.Name = "cmnuTabControl"
        Me.cmnuTabControl.Size = New System.Drawing.Size(143, 76)
        '
        'mnuAppereance
        '
        Me.mnuAppereance.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAppNormal, Me.mnuAppButtons, Me.mnuAppFlatButtons})
        Me.mnuAppereance.Name = "mnuAppereance"
        Me.mnuAppereance.Size = New System.Drawing.Size(142, 22)
        Me.mnuAppereance.Text = "Anzeige"
        '
        'mnuAppNormal
        '
        Me.mnuAppNormal.Checked = True
        Me.mnuAppNormal.CheckOnClick = True
        Me.mnuAppNormal.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAppNormal.Name = "mnuAppNormal"
        Me.mnuAppNormal.Size = New System.Drawing.Size(182, 22)
        Me.mnuAppNormal.Text = "Normal"
        '
        'mnuAppButtons
        '
        Me.mnuAppButtons.CheckOnClick = True
        Me.mnuAppButtons.Name = "mnuAppButtons"
        Me.mnuAppButtons.Size = New System.Drawing.Size(182, 22)
        Me.mnuAppButtons.Text = "Schaltflächen"
        '
        'mnuAppFlatButtons
        '
        Me.mnuAppFlatButtons.CheckOnClick = True
        Me.mnuAppFlatButtons.Name = "mnuAppFlatButtons"
        Me.mnuAppFlatButtons.Size = New System.Drawing.Size(182, 22)
        Me.mnuAppFlatButtons.Text = "Flache Schaltflächen"
        '
        'mnuAlign
        '
        Me.mnuAlign.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAlignTop, Me.mnuAlignBottom})
        Me.mnuAlign.Name = "mnuAlign"
        Me.mnuAlign.Size = New System.Drawing.Size(142, 22)
        Me.mnuAlign.Text = "Ausrichtung"
        '
        'mnuAlignTop
        '
        Me.mnuAlignTop.Checked = True
        Me.mnuAlignTop.CheckOnClick = True
        Me.mnuAlignTop.CheckState = System.Windows.Forms.CheckState.Checked
        Me.mnuAlignTop.Name = "mnuAlignTop"
        Me.mnuAlignTop.Size = New System.Drawing.Size(106, 22)
        Me.mnuAlignTop.Text = "Oben"
        '
        'mnuAlignBottom
        '
        Me.mnuAlignBottom.CheckOnClick = True
        Me.mnuAlignBottom.Name = "mnuAlignBottom"
        Me.mnuAlignBottom.Size = New System.Drawing.Size(106, 22)
        Me.mnuAlignBottom.Text = "Unten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(139, 6)
        '
        'AusblendenToolStripMenuItem
        '
        Me.AusblendenToolStripMenuItem.Name = "AusblendenToolStripMenuItem"
        Me.AusblendenToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.AusblendenToolStripMenuItem.Text = "Ausblenden"
        '
        'InfoPanelDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(413, 324)
        Me.Controls.Add(Me.tabMain)
        Me.DockAreas = CType(57, WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "InfoPanelDoc"
        Me.TabPageContextMenuStrip = Me.cmnuTabControl
        Me.TabText = "Info Bereich"
        Me.Text = "Info Bereich"
        Me.ToolTipText = "Info Bereich"
        Me.cmnuTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabMain As System.Windows.Forms.TabControl

    Friend WithEvents cmnuTabControl As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuAppereance As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppNormal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppButtons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAppFlatButtons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlignTop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAlignBottom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AusblendenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
