<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DWFLayerDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DWFLayerDoc))
        Me.panDWFLayerMenu = New System.Windows.Forms.Panel()
        Me.lstDWFLayers = New TORTERIO.TORTERIO_ListView()
        Me.colDWFLayerName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDWFLayerOnOff = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmnuList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuListHeader = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuLayerOn = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLayerOff = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuListCancel = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuTabPage = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuTabClose = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.panDWFLayerMenu.SuspendLayout()
        Me.cmnuList.SuspendLayout()
        Me.cmnuTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'panDWFLayerMenu
        '
        Me.panDWFLayerMenu.Controls.Add(Me.lstDWFLayers)
        Me.panDWFLayerMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDWFLayerMenu.Location = New System.Drawing.Point(0, 0)
        Me.panDWFLayerMenu.Name = "panDWFLayerMenu"
        Me.panDWFLayerMenu.Size = New System.Drawing.Size(292, 514)
        Me.panDWFLayerMenu.TabIndex = 15
        '
        'lstDWFLayers
        '
        Me.lstDWFLayers.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDWFLayerName, Me.colDWFLayerOnOff})
        Me.lstDWFLayers.ContextMenuStrip = Me.cmnuList
        Me.lstDWFLayers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstDWFLayers.FullRowSelect = True
        Me.HelpProvider1.SetHelpKeyword(Me.lstDWFLayers, "dwf_layers_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.lstDWFLayers, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstDWFLayers.Location = New System.Drawing.Point(0, 0)
        Me.lstDWFLayers.Name = "lstDWFLayers"
        Me.HelpProvider1.SetShowHelp(Me.lstDWFLayers, True)
        Me.lstDWFLayers.Size = New System.Drawing.Size(292, 514)
        Me.lstDWFLayers.TabIndex = 0
        Me.lstDWFLayers.UseCompatibleStateImageBehavior = False
        Me.lstDWFLayers.View = System.Windows.Forms.View.Details
        '
        'colDWFLayerName
        '
        Me.colDWFLayerName.DisplayIndex = 1
        Me.colDWFLayerName.Name = "colDWFLayerName"
        Me.colDWFLayerName.Text = "Layername"
        Me.colDWFLayerName.Width = 120
        '
        'colDWFLayerOnOff
        '
        Me.colDWFLayerOnOff.DisplayIndex = 0
        Me.colDWFLayerOnOff.Name = "colDWFLayerOnOff"
        Me.colDWFLayerOnOff.Text = "Ein/Aus"
        Me.colDWFLayerOnOff.Width = 55
        '
        'cmnuList
        '
        Me.cmnuList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuListHeader, Me.ToolStripSeparator1, Me.mnuLayerOn, Me.mnuLayerOff, Me.ToolStripSeparator2, Me.mnuListCancel})
        Me.cmnuList.Name = "cmnuList"
        Me.cmnuList.Size = New System.Drawing.Size(164, 104)
        '
        'mnuListHeader
        '
        Me.mnuListHeader.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuListHeader.Name = "mnuListHeader"
        Me.mnuListHeader.Size = New System.Drawing.Size(163, 22)
        Me.mnuListHeader.Text = "Sichtbarkeit..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(160, 6)
        '
        'mnuLayerOn
        '
        Me.mnuLayerOn.Name = "mnuLayerOn"
        Me.mnuLayerOn.Size = New System.Drawing.Size(163, 22)
        Me.mnuLayerOn.Tag = "1"
        Me.mnuLayerOn.Text = "Ein"
        '
        'mnuLayerOff
        '
        Me.mnuLayerOff.Name = "mnuLayerOff"
        Me.mnuLayerOff.Size = New System.Drawing.Size(163, 22)
        Me.mnuLayerOff.Tag = "0"
        Me.mnuLayerOff.Text = "Aus"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(160, 6)
        '
        'mnuListCancel
        '
        Me.mnuListCancel.Name = "mnuListCancel"
        Me.mnuListCancel.Size = New System.Drawing.Size(163, 22)
        Me.mnuListCancel.Text = "Abbrechen"
        '
        'cmnuTabPage
        '
        Me.cmnuTabPage.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuTabClose})
        Me.cmnuTabPage.Name = "cmnuTabPage"
        Me.cmnuTabPage.Size = New System.Drawing.Size(142, 26)
        '
        'mnuTabClose
        '
        Me.mnuTabClose.Name = "mnuTabClose"
        Me.mnuTabClose.Size = New System.Drawing.Size(141, 22)
        Me.mnuTabClose.Text = "Ausblenden"
        '
        'DWFLayerDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(292, 514)
        Me.Controls.Add(Me.panDWFLayerMenu)
        Me.DockAreas = CType(((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Float), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.HelpProvider1.SetHelpKeyword(Me, "dwf_layers_desc")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Index)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DWFLayerDoc"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.TabText = "DWF Layer"
        Me.Text = "DWF Layer"
        Me.ToolTipText = "DWF Layer"
        Me.panDWFLayerMenu.ResumeLayout(False)
        Me.cmnuList.ResumeLayout(False)
        Me.cmnuTabPage.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panDWFLayerMenu As System.Windows.Forms.Panel
    Friend WithEvents lstDWFLayers As System.Windows.Forms.ListView
    Friend WithEvents colDWFLayerName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDWFLayerOnOff As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmnuTabPage As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuTabClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuListHeader As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLayerOn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLayerOff As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuListCancel As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
