<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PropertyDoc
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PropertyDoc))
        Me.imgFormIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.imgGraphSymbols = New System.Windows.Forms.ImageList(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.splProp = New System.Windows.Forms.SplitContainer
        Me.prgObject = New TORTERIO.PropertyGridEx.PropertyGridEx
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbSelectMode1 = New System.Windows.Forms.ToolStripButton
        Me.tsbDeselectAll1 = New System.Windows.Forms.ToolStripButton
        Me.tsbSwitchGraphEditMode1 = New System.Windows.Forms.ToolStripButton
        Me.tsbObjectSnap = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbHelp1 = New System.Windows.Forms.ToolStripButton
        Me.prg2 = New TORTERIO_PropertyGrid
        Me.imgDefaultToolStrip = New System.Windows.Forms.ImageList(Me.components)
        CType(Me.splProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splProp.Panel1.SuspendLayout()
        Me.splProp.Panel2.SuspendLayout()
        Me.splProp.SuspendLayout()
        Me.SuspendLayout()
        '
        'imgFormIcons
        '
        Me.imgFormIcons.ImageStream = CType(resources.GetObject("imgFormIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFormIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgFormIcons.Images.SetKeyName(0, "Theme")
        Me.imgFormIcons.Images.SetKeyName(1, "GraphEdit_ON")
        Me.imgFormIcons.Images.SetKeyName(2, "GraphEdit_OFF")
        '
        'imgGraphSymbols
        '
        Me.imgGraphSymbols.ImageStream = CType(resources.GetObject("imgGraphSymbols.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgGraphSymbols.TransparentColor = System.Drawing.Color.Transparent
        Me.imgGraphSymbols.Images.SetKeyName(0, "Lieg01")
        Me.imgGraphSymbols.Images.SetKeyName(1, "SelSingle")
        Me.imgGraphSymbols.Images.SetKeyName(2, "SelMulti")
        '
        'splProp
        '
        Me.splProp.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splProp.Location = New System.Drawing.Point(0, 0)
        Me.splProp.Name = "splProp"
        Me.splProp.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splProp.Panel1
        '
        Me.splProp.Panel1.Controls.Add(Me.prgObject)
        '
        'splProp.Panel2
        '
        Me.splProp.Panel2.Controls.Add(Me.prg2)
        Me.splProp.Panel2Collapsed = True
        Me.splProp.Size = New System.Drawing.Size(320, 505)
        Me.splProp.SplitterDistance = 252
        Me.splProp.TabIndex = 6
        '
        'prgObject
        '
        Me.prgObject.AllowDrop = True
        Me.prgObject.DisabledItemForeColor = System.Drawing.Color.FromArgb(CType(CType(127, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(1, Byte), Integer))
        Me.prgObject.DocCommentDescription.AutoEllipsis = True
        Me.prgObject.DocCommentDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.prgObject.DocCommentDescription.Location = New System.Drawing.Point(3, 18)
        Me.prgObject.DocCommentDescription.Name = ""
        Me.prgObject.DocCommentDescription.Size = New System.Drawing.Size(314, 37)
        Me.prgObject.DocCommentDescription.TabIndex = 1
        Me.prgObject.DocCommentDescription.UseCompatibleTextRendering = True
        Me.prgObject.DocCommentImage = Nothing
        Me.prgObject.DocCommentTitle.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorLight
        Me.prgObject.DocCommentTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.prgObject.DocCommentTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.prgObject.DocCommentTitle.Location = New System.Drawing.Point(3, 3)
        Me.prgObject.DocCommentTitle.Name = ""
        Me.prgObject.DocCommentTitle.Size = New System.Drawing.Size(314, 15)
        Me.prgObject.DocCommentTitle.TabIndex = 0
        Me.prgObject.DocCommentTitle.UseCompatibleTextRendering = True
        Me.prgObject.DocCommentTitle.UseMnemonic = False
        Me.prgObject.Dock = System.Windows.Forms.DockStyle.Fill
        Me.prgObject.HelpBackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorLight
        Me.prgObject.LineColor = System.Drawing.Color.FromArgb(CType(CType(185, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(246, Byte), Integer))
        Me.prgObject.Location = New System.Drawing.Point(0, 0)
        Me.prgObject.Name = "prgObject"
        Me.prgObject.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.prgObject.Size = New System.Drawing.Size(320, 505)
        Me.prgObject.TabIndex = 5
        Me.prgObject.ToolStrip.AccessibleName = "ToolBar"
        Me.prgObject.ToolStrip.AccessibleRole = System.Windows.Forms.AccessibleRole.ToolBar
        Me.prgObject.ToolStrip.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.prgObject.ToolStrip.ImageScalingSize = New System.Drawing.Size(20, 20)
        Me.prgObject.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator2, Me.tsbSelectMode1, Me.tsbDeselectAll1, Me.tsbSwitchGraphEditMode1, Me.tsbObjectSnap, Me.ToolStripSeparator3, Me.tsbHelp1})
        Me.prgObject.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.prgObject.ToolStrip.Name = "toolProperty"
        Me.prgObject.ToolStrip.Size = New System.Drawing.Size(320, 27)
        Me.prgObject.ToolStrip.TabIndex = 1
        Me.prgObject.ToolStrip.TabStop = True
        Me.prgObject.ToolStrip.Text = "PropertyGridToolBar"
        Me.prgObject.ViewBackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorLight
        Me.prgObject.ViewForeColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 27)
        '
        'tsbSelectMode1
        '
        Me.tsbSelectMode1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSelectMode1.Image = CType(resources.GetObject("tsbSelectMode1.Image"), System.Drawing.Image)
        Me.tsbSelectMode1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelectMode1.Name = "tsbSelectMode1"
        Me.tsbSelectMode1.Size = New System.Drawing.Size(24, 24)
        Me.tsbSelectMode1.Text = "Einfach/Mehrfach- selektion der Grafik"
        '
        'tsbDeselectAll1
        '
        Me.tsbDeselectAll1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeselectAll1.Image = CType(resources.GetObject("tsbDeselectAll1.Image"), System.Drawing.Image)
        Me.tsbDeselectAll1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeselectAll1.Name = "tsbDeselectAll1"
        Me.tsbDeselectAll1.Size = New System.Drawing.Size(24, 24)
        Me.tsbDeselectAll1.Text = "Alle deselektieren"
        '
        'tsbSwitchGraphEditMode1
        '
        Me.tsbSwitchGraphEditMode1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSwitchGraphEditMode1.Image = CType(resources.GetObject("tsbSwitchGraphEditMode1.Image"), System.Drawing.Image)
        Me.tsbSwitchGraphEditMode1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSwitchGraphEditMode1.Name = "tsbSwitchGraphEditMode1"
        Me.tsbSwitchGraphEditMode1.Size = New System.Drawing.Size(24, 24)
        Me.tsbSwitchGraphEditMode1.Text = "Grafikbearbeitungsmodus aktivieren/deaktivieren"
        '
        'tsbObjectSnap
        '
        Me.tsbObjectSnap.CheckOnClick = True
        Me.tsbObjectSnap.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbObjectSnap.Image = CType(resources.GetObject("tsbObjectSnap.Image"), System.Drawing.Image)
        Me.tsbObjectSnap.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbObjectSnap.Name = "tsbObjectSnap"
        Me.tsbObjectSnap.Size = New System.Drawing.Size(24, 24)
        Me.tsbObjectSnap.Text = "Objektfang"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 27)
        '
        'tsbHelp1
        '
        Me.tsbHelp1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbHelp1.Image = CType(resources.GetObject("tsbHelp1.Image"), System.Drawing.Image)
        Me.tsbHelp1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbHelp1.Name = "tsbHelp1"
        Me.tsbHelp1.Size = New System.Drawing.Size(24, 24)
        Me.tsbHelp1.Text = "Hilfe"
        '
        'prg2
        '
        Me.prg2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.prg2.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.prg2.Location = New System.Drawing.Point(0, 0)
        Me.prg2.Name = "prg2"
        Me.prg2.Size = New System.Drawing.Size(150, 46)
        Me.prg2.TabIndex = 0
        '
        'imgDefaultToolStrip
        '
        Me.imgDefaultToolStrip.ImageStream = CType(resources.GetObject("imgDefaultToolStrip.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDefaultToolStrip.TransparentColor = System.Drawing.Color.Transparent
        Me.imgDefaultToolStrip.Images.SetKeyName(0, "Sort_A-Z_32.png")
        Me.imgDefaultToolStrip.Images.SetKeyName(1, "Sort_kategorie_32.png")
        Me.imgDefaultToolStrip.Images.SetKeyName(2, "Grafik_32.png")
        Me.imgDefaultToolStrip.Images.SetKeyName(3, "Eigenschaftenfenster_32.png")
        '
        'PropertyDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 505)
        Me.Controls.Add(Me.splProp)
        Me.DockAreas = CType(((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
                    Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PropertyDoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TabText = "Eigenschaften"
        Me.Text = "Eigenschaften"
        Me.ToolTipText = "Eigenschaften"
        Me.splProp.Panel1.ResumeLayout(False)
        Me.splProp.Panel2.ResumeLayout(False)
        CType(Me.splProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splProp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgFormIcons As System.Windows.Forms.ImageList
    Friend WithEvents imgGraphSymbols As System.Windows.Forms.ImageList
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    Friend WithEvents prgObject As TORTERIO.PropertyGridEx.PropertyGridEx
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbSelectMode1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDeselectAll1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSwitchGraphEditMode1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbHelp1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents splProp As System.Windows.Forms.SplitContainer
    Friend WithEvents tsbObjectSnap As System.Windows.Forms.ToolStripButton
    Friend WithEvents prg2 As TORTERIO.TORTERIO_PropertyGrid
    Friend WithEvents imgDefaultToolStrip As System.Windows.Forms.ImageList
End Class
