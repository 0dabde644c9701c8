<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PlugInDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlugInDoc))
        Me.splPlugIns = New System.Windows.Forms.SplitContainer()
        Me.bClearFilter = New System.Windows.Forms.Button()
        Me.tbSearch = New System.Windows.Forms.TextBox()
        Me.cmdResetPlugInSettings = New System.Windows.Forms.Button()
        Me.lblPlugIns = New System.Windows.Forms.Label()
        Me.trvPlugIns = New TORTERIO_TreeView()
        Me.imgFileTree = New System.Windows.Forms.ImageList(Me.components)
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblPlugVersionCap = New System.Windows.Forms.Label()
        Me.lblPlugVersion = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lbErstellungsdatum = New System.Windows.Forms.Label()
        Me.lbAenderungsdatum = New System.Windows.Forms.Label()
        Me.lbPfad = New System.Windows.Forms.Label()
        Me.chkLoadPlugIn = New System.Windows.Forms.CheckBox()
        Me.lblPlugInDesc = New System.Windows.Forms.Label()
        Me.txtPlugInDesc = New System.Windows.Forms.TextBox()
        CType(Me.splPlugIns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splPlugIns.Panel1.SuspendLayout()
        Me.splPlugIns.Panel2.SuspendLayout()
        Me.splPlugIns.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'splPlugIns
        '
        Me.splPlugIns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splPlugIns.Location = New System.Drawing.Point(0, 0)
        Me.splPlugIns.Name = "splPlugIns"
        '
        'splPlugIns.Panel1
        '
        Me.splPlugIns.Panel1.Controls.Add(Me.bClearFilter)
        Me.splPlugIns.Panel1.Controls.Add(Me.tbSearch)
        Me.splPlugIns.Panel1.Controls.Add(Me.cmdResetPlugInSettings)
        Me.splPlugIns.Panel1.Controls.Add(Me.lblPlugIns)
        Me.splPlugIns.Panel1.Controls.Add(Me.trvPlugIns)
        '
        'splPlugIns.Panel2
        '
        Me.splPlugIns.Panel2.Controls.Add(Me.TableLayoutPanel1)
        Me.splPlugIns.Panel2.Controls.Add(Me.chkLoadPlugIn)
        Me.splPlugIns.Panel2.Controls.Add(Me.lblPlugInDesc)
        Me.splPlugIns.Panel2.Controls.Add(Me.txtPlugInDesc)
        Me.splPlugIns.Size = New System.Drawing.Size(564, 559)
        Me.splPlugIns.SplitterDistance = 261
        Me.splPlugIns.TabIndex = 12
        '
        'bClearFilter
        '
        Me.bClearFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.bClearFilter.BackColor = System.Drawing.SystemColors.Window
        Me.bClearFilter.FlatAppearance.BorderSize = 0
        Me.bClearFilter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.bClearFilter.ForeColor = System.Drawing.Color.Red
        Me.bClearFilter.Location = New System.Drawing.Point(233, 23)
        Me.bClearFilter.Margin = New System.Windows.Forms.Padding(0)
        Me.bClearFilter.Name = "bClearFilter"
        Me.bClearFilter.Size = New System.Drawing.Size(23, 18)
        Me.bClearFilter.TabIndex = 12
        Me.bClearFilter.Text = "x"
        Me.bClearFilter.UseVisualStyleBackColor = False
        '
        'tbSearch
        '
        Me.tbSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSearch.Location = New System.Drawing.Point(3, 22)
        Me.tbSearch.Name = "tbSearch"
        Me.tbSearch.Size = New System.Drawing.Size(253, 24)
        Me.tbSearch.TabIndex = 11
        '
        'cmdResetPlugInSettings
        '
        Me.cmdResetPlugInSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdResetPlugInSettings.Location = New System.Drawing.Point(107, 533)
        Me.cmdResetPlugInSettings.Name = "cmdResetPlugInSettings"
        Me.cmdResetPlugInSettings.Size = New System.Drawing.Size(149, 23)
        Me.cmdResetPlugInSettings.TabIndex = 10
        Me.cmdResetPlugInSettings.Text = "Einstellungen rücksetzten"
        Me.cmdResetPlugInSettings.UseVisualStyleBackColor = True
        Me.cmdResetPlugInSettings.Visible = False
        '
        'lblPlugIns
        '
        Me.lblPlugIns.AutoSize = True
        Me.lblPlugIns.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlugIns.Location = New System.Drawing.Point(0, 6)
        Me.lblPlugIns.Name = "lblPlugIns"
        Me.lblPlugIns.Size = New System.Drawing.Size(49, 13)
        Me.lblPlugIns.TabIndex = 8
        Me.lblPlugIns.Text = "PlugIns"
        '
        'trvPlugIns
        '
        Me.trvPlugIns.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvPlugIns.BackColor = System.Drawing.Color.White
        Me.trvPlugIns.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.trvPlugIns.Font = New System.Drawing.Font("Arial", 9.0!)
        Me.trvPlugIns.ForeColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.TextColor
        Me.trvPlugIns.FullRowSelect = True
        Me.trvPlugIns.HideSelection = False
        Me.trvPlugIns.HotTracking = True
        Me.trvPlugIns.ImageIndex = 0
        Me.trvPlugIns.ImageList = Me.imgFileTree
        Me.trvPlugIns.ItemHeight = 22
        Me.trvPlugIns.Location = New System.Drawing.Point(3, 52)
        Me.trvPlugIns.Name = "trvPlugIns"
        Me.trvPlugIns.SelectedImageIndex = 0
        Me.trvPlugIns.ShowLines = False
        Me.trvPlugIns.Size = New System.Drawing.Size(253, 475)
        Me.trvPlugIns.TabIndex = 9
        '
        'imgFileTree
        '
        Me.imgFileTree.ImageStream = CType(resources.GetObject("imgFileTree.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgFileTree.TransparentColor = System.Drawing.Color.Transparent
        Me.imgFileTree.Images.SetKeyName(0, "dwf")
        Me.imgFileTree.Images.SetKeyName(1, "DirOpen")
        Me.imgFileTree.Images.SetKeyName(2, "DirClosed")
        Me.imgFileTree.Images.SetKeyName(3, "PlugInStop")
        Me.imgFileTree.Images.SetKeyName(4, "PlugInPlay")
        Me.imgFileTree.Images.SetKeyName(5, "PlugIn")
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 120.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlugVersionCap, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblPlugVersion, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lbErstellungsdatum, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.lbAenderungsdatum, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lbPfad, 1, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(6, 181)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(290, 102)
        Me.TableLayoutPanel1.TabIndex = 13
        '
        'lblPlugVersionCap
        '
        Me.lblPlugVersionCap.AutoSize = True
        Me.lblPlugVersionCap.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlugVersionCap.Location = New System.Drawing.Point(3, 3)
        Me.lblPlugVersionCap.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblPlugVersionCap.Name = "lblPlugVersionCap"
        Me.lblPlugVersionCap.Size = New System.Drawing.Size(53, 13)
        Me.lblPlugVersionCap.TabIndex = 11
        Me.lblPlugVersionCap.Text = "Version:"
        '
        'lblPlugVersion
        '
        Me.lblPlugVersion.AutoSize = True
        Me.lblPlugVersion.Location = New System.Drawing.Point(123, 3)
        Me.lblPlugVersion.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lblPlugVersion.Name = "lblPlugVersion"
        Me.lblPlugVersion.Size = New System.Drawing.Size(103, 13)
        Me.lblPlugVersion.TabIndex = 12
        Me.lblPlugVersion.Text = "kein PlugIn gewählt!"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 28)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(107, 13)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "Erstellungsdatum:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 53)
        Me.Label1.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "Änderungsdatum :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 78)
        Me.Label3.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Pfad:"
        '
        'lbErstellungsdatum
        '
        Me.lbErstellungsdatum.AutoSize = True
        Me.lbErstellungsdatum.Location = New System.Drawing.Point(123, 28)
        Me.lbErstellungsdatum.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbErstellungsdatum.Name = "lbErstellungsdatum"
        Me.lbErstellungsdatum.Size = New System.Drawing.Size(0, 13)
        Me.lbErstellungsdatum.TabIndex = 14
        '
        'lbAenderungsdatum
        '
        Me.lbAenderungsdatum.AutoSize = True
        Me.lbAenderungsdatum.Location = New System.Drawing.Point(123, 53)
        Me.lbAenderungsdatum.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbAenderungsdatum.Name = "lbAenderungsdatum"
        Me.lbAenderungsdatum.Size = New System.Drawing.Size(0, 13)
        Me.lbAenderungsdatum.TabIndex = 15
        '
        'lbPfad
        '
        Me.lbPfad.AutoSize = True
        Me.lbPfad.Location = New System.Drawing.Point(123, 78)
        Me.lbPfad.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.lbPfad.Name = "lbPfad"
        Me.lbPfad.Size = New System.Drawing.Size(0, 13)
        Me.lbPfad.TabIndex = 16
        '
        'chkLoadPlugIn
        '
        Me.chkLoadPlugIn.AutoSize = True
        Me.chkLoadPlugIn.Enabled = False
        Me.chkLoadPlugIn.Location = New System.Drawing.Point(6, 530)
        Me.chkLoadPlugIn.Name = "chkLoadPlugIn"
        Me.chkLoadPlugIn.Size = New System.Drawing.Size(102, 17)
        Me.chkLoadPlugIn.TabIndex = 10
        Me.chkLoadPlugIn.Text = "beim Start laden"
        Me.chkLoadPlugIn.UseVisualStyleBackColor = True
        Me.chkLoadPlugIn.Visible = False
        '
        'lblPlugInDesc
        '
        Me.lblPlugInDesc.AutoSize = True
        Me.lblPlugInDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlugInDesc.Location = New System.Drawing.Point(3, 6)
        Me.lblPlugInDesc.Name = "lblPlugInDesc"
        Me.lblPlugInDesc.Size = New System.Drawing.Size(84, 13)
        Me.lblPlugInDesc.TabIndex = 3
        Me.lblPlugInDesc.Text = "Beschreibung"
        '
        'txtPlugInDesc
        '
        Me.txtPlugInDesc.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPlugInDesc.BackColor = System.Drawing.Color.White
        Me.txtPlugInDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtPlugInDesc.Enabled = False
        Me.txtPlugInDesc.Location = New System.Drawing.Point(3, 22)
        Me.txtPlugInDesc.Multiline = True
        Me.txtPlugInDesc.Name = "txtPlugInDesc"
        Me.txtPlugInDesc.ReadOnly = True
        Me.txtPlugInDesc.Size = New System.Drawing.Size(293, 153)
        Me.txtPlugInDesc.TabIndex = 2
        '
        'PlugInDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(564, 559)
        Me.Controls.Add(Me.splPlugIns)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PlugInDoc"
        Me.TabText = "Erweiterungen"
        Me.Text = "Erweiterungen"
        Me.ToolTipText = "Erweiterungen"
        Me.splPlugIns.Panel1.ResumeLayout(False)
        Me.splPlugIns.Panel1.PerformLayout()
        Me.splPlugIns.Panel2.ResumeLayout(False)
        Me.splPlugIns.Panel2.PerformLayout()
        CType(Me.splPlugIns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splPlugIns.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splPlugIns As SplitContainer
    Friend WithEvents cmdResetPlugInSettings As Button
    Friend WithEvents trvPlugIns As TORTERIO_TreeView
    Friend WithEvents lblPlugIns As Label
    Friend WithEvents lblPlugVersion As Label
    Friend WithEvents lblPlugVersionCap As Label
    Friend WithEvents lblPlugInDesc As Label
    Friend WithEvents chkLoadPlugIn As CheckBox
    Friend WithEvents txtPlugInDesc As TextBox
    Friend WithEvents imgFileTree As ImageList
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lbErstellungsdatum As Label
    Friend WithEvents lbAenderungsdatum As Label
    Friend WithEvents lbPfad As Label
    Friend WithEvents tbSearch As TextBox
    Friend WithEvents bClearFilter As Button
End Class
