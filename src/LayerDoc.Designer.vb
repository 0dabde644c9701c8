<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LayerDoc))
        Me.panGLayerMenu = New System.Windows.Forms.Panel()
        Me.cmdReload = New System.Windows.Forms.Button()
        Me.splLayermanager = New System.Windows.Forms.SplitContainer()
        Me.trvLayer = New TORTERIO.TORTERIO_TreeView()
        Me.prgGLayer = New TORTERIO.TORTERIO_PropertyGrid()
        Me.HlpButton = New System.Windows.Forms.Button()
        Me.cmdDelGLayer = New System.Windows.Forms.Button()
        Me.cmdNewGLayer = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.panGLayerMenu.SuspendLayout()
        CType(Me.splLayermanager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splLayermanager.Panel1.SuspendLayout()
        Me.splLayermanager.Panel2.SuspendLayout()
        Me.splLayermanager.SuspendLayout()
        Me.SuspendLayout()
        '
        'panGLayerMenu
        '
        Me.panGLayerMenu.Controls.Add(Me.cmdReload)
        Me.panGLayerMenu.Controls.Add(Me.splLayermanager)
        Me.panGLayerMenu.Controls.Add(Me.HlpButton)
        Me.panGLayerMenu.Controls.Add(Me.cmdDelGLayer)
        Me.panGLayerMenu.Controls.Add(Me.cmdNewGLayer)
        Me.panGLayerMenu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpProvider1.SetHelpKeyword(Me.panGLayerMenu, "layers_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.panGLayerMenu, System.Windows.Forms.HelpNavigator.Topic)
        Me.panGLayerMenu.Location = New System.Drawing.Point(0, 0)
        Me.panGLayerMenu.Name = "panGLayerMenu"
        Me.HelpProvider1.SetShowHelp(Me.panGLayerMenu, True)
        Me.panGLayerMenu.Size = New System.Drawing.Size(292, 555)
        Me.panGLayerMenu.TabIndex = 2
        '
        'cmdReload
        '
        Me.cmdReload.AutoSize = True
        Me.cmdReload.Image = My.Resources.Refresh
        Me.cmdReload.Location = New System.Drawing.Point(37, 3)
        Me.cmdReload.Name = "cmdReload"
        Me.cmdReload.Size = New System.Drawing.Size(28, 26)
        Me.cmdReload.TabIndex = 5
        Me.cmdReload.UseVisualStyleBackColor = True
        '
        'splLayermanager
        '
        Me.splLayermanager.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splLayermanager.Location = New System.Drawing.Point(0, 35)
        Me.splLayermanager.Name = "splLayermanager"
        Me.splLayermanager.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splLayermanager.Panel1
        '
        Me.splLayermanager.Panel1.Controls.Add(Me.trvLayer)
        '
        'splLayermanager.Panel2
        '
        Me.splLayermanager.Panel2.Controls.Add(Me.prgGLayer)
        Me.splLayermanager.Size = New System.Drawing.Size(292, 520)
        Me.splLayermanager.SplitterDistance = 307
        Me.splLayermanager.TabIndex = 4
        Me.splLayermanager.Text = "SplitContainer1"
        '
        'trvLayer
        '
        Me.trvLayer.CheckBoxes = True
        Me.trvLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpProvider1.SetHelpKeyword(Me.trvLayer, "layers_desc")
        Me.HelpProvider1.SetHelpNavigator(Me.trvLayer, System.Windows.Forms.HelpNavigator.Topic)
        Me.trvLayer.HideSelection = False
        Me.trvLayer.LabelEdit = True
        Me.trvLayer.Location = New System.Drawing.Point(0, 0)
        Me.trvLayer.Name = "trvLayer"
        Me.HelpProvider1.SetShowHelp(Me.trvLayer, True)
        Me.trvLayer.Size = New System.Drawing.Size(292, 307)
        Me.trvLayer.TabIndex = 0
        '
        'prgGLayer
        '
        Me.prgGLayer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpProvider1.SetHelpKeyword(Me.prgGLayer, "layers_props")
        Me.HelpProvider1.SetHelpNavigator(Me.prgGLayer, System.Windows.Forms.HelpNavigator.Topic)
        Me.prgGLayer.HelpVisible = False
        Me.prgGLayer.Location = New System.Drawing.Point(0, 0)
        Me.prgGLayer.Margin = New System.Windows.Forms.Padding(0)
        Me.prgGLayer.Name = "prgGLayer"
        Me.HelpProvider1.SetShowHelp(Me.prgGLayer, True)
        Me.prgGLayer.Size = New System.Drawing.Size(292, 209)
        Me.prgGLayer.TabIndex = 4
        Me.prgGLayer.ToolbarVisible = False
        '
        'HlpButton
        '
        Me.HlpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HlpButton.AutoSize = True
        Me.HlpButton.Image = CType(resources.GetObject("HlpButton.Image"),System.Drawing.Image)
        Me.HlpButton.Location = New System.Drawing.Point(260, 3)
        Me.HlpButton.Name = "HlpButton"
        Me.HlpButton.Size = New System.Drawing.Size(28, 26)
        Me.HlpButton.TabIndex = 3
        Me.HlpButton.UseVisualStyleBackColor = True
        '
        'cmdDelGLayer
        '
        Me.cmdDelGLayer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelGLayer.AutoSize = True
        Me.cmdDelGLayer.Image = CType(resources.GetObject("cmdDelGLayer.Image"),System.Drawing.Image)
        Me.cmdDelGLayer.Location = New System.Drawing.Point(226, 3)
        Me.cmdDelGLayer.Name = "cmdDelGLayer"
        Me.cmdDelGLayer.Size = New System.Drawing.Size(28, 26)
        Me.cmdDelGLayer.TabIndex = 3
        Me.cmdDelGLayer.UseVisualStyleBackColor = True
        '
        'cmdNewGLayer
        '
        Me.cmdNewGLayer.AutoSize = True
        Me.cmdNewGLayer.Image = CType(resources.GetObject("cmdNewGLayer.Image"),System.Drawing.Image)
        Me.cmdNewGLayer.Location = New System.Drawing.Point(3, 3)
        Me.cmdNewGLayer.Name = "cmdNewGLayer"
        Me.cmdNewGLayer.Size = New System.Drawing.Size(28, 26)
        Me.cmdNewGLayer.TabIndex = 2
        Me.cmdNewGLayer.UseVisualStyleBackColor = True
        '
        'LayerDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(292, 555)
        Me.Controls.Add(Me.panGLayerMenu)
        Me.DockAreas = CType(((WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Float),WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "LayerDoc"
        Me.TabText = "Ebenen"
        Me.Text = "Ebenen"
        Me.ToolTipText = "Ebenen"
        Me.panGLayerMenu.ResumeLayout(false)
        Me.panGLayerMenu.PerformLayout
        Me.splLayermanager.Panel1.ResumeLayout(false)
        Me.splLayermanager.Panel2.ResumeLayout(false)
        CType(Me.splLayermanager,System.ComponentModel.ISupportInitialize).EndInit
        Me.splLayermanager.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents panGLayerMenu As System.Windows.Forms.Panel
    Friend WithEvents splLayermanager As System.Windows.Forms.SplitContainer
    Friend WithEvents trvLayer As TORTERIO.TORTERIO_TreeView
    Friend WithEvents prgGLayer As System.Windows.Forms.PropertyGrid
    Friend WithEvents cmdDelGLayer As System.Windows.Forms.Button
    Friend WithEvents cmdNewGLayer As System.Windows.Forms.Button
    Friend WithEvents HlpButton As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdReload As System.Windows.Forms.Button
End Class
