<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ThemeConfigDoc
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ThemeConfigDoc))
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.cmdSyncThemes = New System.Windows.Forms.Button()
        Me.cmdThemeImport = New System.Windows.Forms.Button()
        Me.cmdThemeExport = New System.Windows.Forms.Button()
        Me.txtNewThemeName = New System.Windows.Forms.TextBox()
        Me.lblThemeName = New System.Windows.Forms.Label()
        Me.cmdAddNewTheme = New System.Windows.Forms.Button()
        Me.cmdRemoveTheme = New System.Windows.Forms.Button()
        Me.lstThemes = New TORTERIO_ListView()
        Me.imgFormIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.prgThemes = New TORTERIO_PropertyGrid()
        Me.bCopyTheme = New System.Windows.Forms.Button()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Enabled = False
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.bCopyTheme)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdSyncThemes)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdThemeImport)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdThemeExport)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtNewThemeName)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lblThemeName)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdAddNewTheme)
        Me.SplitContainer2.Panel1.Controls.Add(Me.cmdRemoveTheme)
        Me.SplitContainer2.Panel1.Controls.Add(Me.lstThemes)
        Me.SplitContainer2.Panel1MinSize = 240
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.prgThemes)
        Me.SplitContainer2.Panel2MinSize = 100
        Me.SplitContainer2.Size = New System.Drawing.Size(515, 566)
        Me.SplitContainer2.SplitterDistance = 338
        Me.SplitContainer2.TabIndex = 5
        Me.SplitContainer2.Text = "SplitContainer2"
        '
        'cmdSyncThemes
        '
        Me.cmdSyncThemes.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSyncThemes.Location = New System.Drawing.Point(181, 316)
        Me.cmdSyncThemes.Name = "cmdSyncThemes"
        Me.cmdSyncThemes.Size = New System.Drawing.Size(139, 21)
        Me.cmdSyncThemes.TabIndex = 7
        Me.cmdSyncThemes.Text = "Themen syncronisieren"
        Me.cmdSyncThemes.UseVisualStyleBackColor = True
        '
        'cmdThemeImport
        '
        Me.cmdThemeImport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdThemeImport.Location = New System.Drawing.Point(90, 316)
        Me.cmdThemeImport.Name = "cmdThemeImport"
        Me.cmdThemeImport.Size = New System.Drawing.Size(85, 21)
        Me.cmdThemeImport.TabIndex = 6
        Me.cmdThemeImport.Text = "Themen imp."
        Me.cmdThemeImport.UseVisualStyleBackColor = True
        '
        'cmdThemeExport
        '
        Me.cmdThemeExport.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdThemeExport.Location = New System.Drawing.Point(5, 316)
        Me.cmdThemeExport.Name = "cmdThemeExport"
        Me.cmdThemeExport.Size = New System.Drawing.Size(79, 21)
        Me.cmdThemeExport.TabIndex = 5
        Me.cmdThemeExport.Text = "Themen exp."
        Me.cmdThemeExport.UseVisualStyleBackColor = True
        '
        'txtNewThemeName
        '
        Me.txtNewThemeName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNewThemeName.Location = New System.Drawing.Point(3, 22)
        Me.txtNewThemeName.Margin = New System.Windows.Forms.Padding(1)
        Me.txtNewThemeName.Name = "txtNewThemeName"
        Me.txtNewThemeName.Size = New System.Drawing.Size(462, 20)
        Me.txtNewThemeName.TabIndex = 4
        '
        'lblThemeName
        '
        Me.lblThemeName.AutoSize = True
        Me.lblThemeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThemeName.Location = New System.Drawing.Point(2, 8)
        Me.lblThemeName.Name = "lblThemeName"
        Me.lblThemeName.Size = New System.Drawing.Size(43, 13)
        Me.lblThemeName.TabIndex = 3
        Me.lblThemeName.Text = "Name:"
        '
        'cmdAddNewTheme
        '
        Me.cmdAddNewTheme.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdAddNewTheme.Location = New System.Drawing.Point(467, 22)
        Me.cmdAddNewTheme.Margin = New System.Windows.Forms.Padding(1)
        Me.cmdAddNewTheme.Name = "cmdAddNewTheme"
        Me.cmdAddNewTheme.Size = New System.Drawing.Size(45, 20)
        Me.cmdAddNewTheme.TabIndex = 1
        Me.cmdAddNewTheme.Text = "Neu"
        Me.cmdAddNewTheme.UseVisualStyleBackColor = True
        '
        'cmdRemoveTheme
        '
        Me.cmdRemoveTheme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRemoveTheme.Location = New System.Drawing.Point(451, 316)
        Me.cmdRemoveTheme.Name = "cmdRemoveTheme"
        Me.cmdRemoveTheme.Size = New System.Drawing.Size(61, 21)
        Me.cmdRemoveTheme.TabIndex = 2
        Me.cmdRemoveTheme.Text = "Löschen"
        Me.cmdRemoveTheme.UseVisualStyleBackColor = True
        '
        'lstThemes
        '
        Me.lstThemes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstThemes.HideSelection = False
        Me.lstThemes.Location = New System.Drawing.Point(3, 45)
        Me.lstThemes.Margin = New System.Windows.Forms.Padding(1)
        Me.lstThemes.Name = "lstThemes"
        Me.lstThemes.Size = New System.Drawing.Size(509, 267)
        Me.lstThemes.SmallImageList = Me.imgFormIcons
        Me.lstThemes.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.lstThemes.TabIndex = 0
        Me.lstThemes.UseCompatibleStateImageBehavior = False
        Me.lstThemes.View = System.Windows.Forms.View.List
        '
        'imgFormIcons
        '
        Me.imgFormIcons.ImageStream = CType(resources.GetObject("imgFormIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFormIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imgFormIcons.Images.SetKeyName(0, "Theme")
        Me.imgFormIcons.Images.SetKeyName(1, "GraphEdit_ON")
        Me.imgFormIcons.Images.SetKeyName(2, "GraphEdit_OFF")
        '
        'prgThemes
        '
        Me.prgThemes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.prgThemes.HelpVisible = False
        Me.prgThemes.Location = New System.Drawing.Point(0, 0)
        Me.prgThemes.Name = "prgThemes"
        Me.prgThemes.PropertySort = System.Windows.Forms.PropertySort.Categorized
        Me.prgThemes.Size = New System.Drawing.Size(515, 224)
        Me.prgThemes.TabIndex = 3
        Me.prgThemes.ToolbarVisible = False
        '
        'bCopyTheme
        '
        Me.bCopyTheme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.bCopyTheme.Location = New System.Drawing.Point(326, 316)
        Me.bCopyTheme.Name = "bCopyTheme"
        Me.bCopyTheme.Size = New System.Drawing.Size(61, 21)
        Me.bCopyTheme.TabIndex = 8
        Me.bCopyTheme.Text = "Kopieren"
        Me.bCopyTheme.UseVisualStyleBackColor = True
        '
        'ThemeConfigDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(515, 566)
        Me.Controls.Add(Me.SplitContainer2)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ThemeConfigDoc"
        Me.TabText = "Themenverwaltung"
        Me.Text = "Themenverwaltung"
        Me.ToolTipText = "Themenverwaltung"
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents cmdThemeImport As System.Windows.Forms.Button
    Friend WithEvents cmdThemeExport As System.Windows.Forms.Button
    Friend WithEvents txtNewThemeName As System.Windows.Forms.TextBox
    Friend WithEvents lblThemeName As System.Windows.Forms.Label
    Friend WithEvents cmdAddNewTheme As System.Windows.Forms.Button
    Friend WithEvents cmdRemoveTheme As System.Windows.Forms.Button
    Friend WithEvents lstThemes As System.Windows.Forms.ListView
    Friend WithEvents prgThemes As System.Windows.Forms.PropertyGrid
    Friend WithEvents imgFormIcons As System.Windows.Forms.ImageList
    Friend WithEvents cmdSyncThemes As System.Windows.Forms.Button
    Friend WithEvents bCopyTheme As System.Windows.Forms.Button
End Class
