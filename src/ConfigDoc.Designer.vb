<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ConfigDoc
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
        Dim TreeNode1 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Programmeinstellungen")
        Dim TreeNode2 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("Update")
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ConfigDoc))
        Me.cmdProgrammInfo = New System.Windows.Forms.Button()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdSaveSettings = New System.Windows.Forms.Button()
        Me.splConfig = New System.Windows.Forms.SplitContainer()
        Me.trvConfig = New TORTERIO_TreeView()
        Me.prgConfig = New TORTERIO_PropertyGrid()
        Me.splConfig.Panel1.SuspendLayout()
        Me.splConfig.Panel2.SuspendLayout()
        Me.splConfig.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdProgrammInfo
        '
        Me.cmdProgrammInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdProgrammInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdProgrammInfo.Location = New System.Drawing.Point(159, 470)
        Me.cmdProgrammInfo.Name = "cmdProgrammInfo"
        Me.cmdProgrammInfo.Size = New System.Drawing.Size(149, 29)
        Me.cmdProgrammInfo.TabIndex = 8
        Me.cmdProgrammInfo.Text = "Programm Info"
        Me.cmdProgrammInfo.UseVisualStyleBackColor = True
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.cmdUpdate.Location = New System.Drawing.Point(3, 470)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(150, 29)
        Me.cmdUpdate.TabIndex = 7
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdSaveSettings
        '
        Me.cmdSaveSettings.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveSettings.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSaveSettings.Location = New System.Drawing.Point(542, 470)
        Me.cmdSaveSettings.Name = "cmdSaveSettings"
        Me.cmdSaveSettings.Size = New System.Drawing.Size(150, 29)
        Me.cmdSaveSettings.TabIndex = 6
        Me.cmdSaveSettings.Text = "Einstellungen speichern"
        Me.cmdSaveSettings.UseVisualStyleBackColor = True
        '
        'splConfig
        '
        Me.splConfig.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splConfig.Location = New System.Drawing.Point(3, 3)
        Me.splConfig.Name = "splConfig"
        '
        'splConfig.Panel1
        '
        Me.splConfig.Panel1.Controls.Add(Me.trvConfig)
        Me.splConfig.Panel1MinSize = 180
        '
        'splConfig.Panel2
        '
        Me.splConfig.Panel2.Controls.Add(Me.prgConfig)
        Me.splConfig.Size = New System.Drawing.Size(689, 461)
        Me.splConfig.SplitterDistance = 184
        Me.splConfig.TabIndex = 5
        Me.splConfig.Text = "SplitContainer1"
        '
        'trvConfig
        '
        Me.trvConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvConfig.FullRowSelect = True
        Me.trvConfig.HideSelection = False
        Me.trvConfig.Location = New System.Drawing.Point(0, 0)
        Me.trvConfig.Name = "trvConfig"
        TreeNode1.Name = "tnProgSettings"
        TreeNode1.Text = "Programmeinstellungen"
        TreeNode1.ToolTipText = "Zeigt die Programmeinstellungen an"
        TreeNode2.Name = "tnUpdate"
        TreeNode2.Text = "Update"
        Me.trvConfig.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode1, TreeNode2})
        Me.trvConfig.Scrollable = False
        Me.trvConfig.ShowRootLines = False
        Me.trvConfig.Size = New System.Drawing.Size(184, 461)
        Me.trvConfig.TabIndex = 0
        '
        'prgConfig
        '
        Me.prgConfig.Dock = System.Windows.Forms.DockStyle.Fill
        Me.prgConfig.HelpVisible = False
        Me.prgConfig.Location = New System.Drawing.Point(0, 0)
        Me.prgConfig.Name = "prgConfig"
        Me.prgConfig.Size = New System.Drawing.Size(501, 461)
        Me.prgConfig.TabIndex = 0
        Me.prgConfig.ToolbarVisible = False
        '
        'ConfigDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(696, 502)
        Me.Controls.Add(Me.cmdProgrammInfo)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.cmdSaveSettings)
        Me.Controls.Add(Me.splConfig)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ConfigDoc"
        Me.TabText = "Konfiguration"
        Me.Text = "Konfiguration"
        Me.ToolTipText = "Konfiguration"
        Me.splConfig.Panel1.ResumeLayout(False)
        Me.splConfig.Panel2.ResumeLayout(False)
        Me.splConfig.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdProgrammInfo As System.Windows.Forms.Button
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdSaveSettings As System.Windows.Forms.Button
    Friend WithEvents splConfig As System.Windows.Forms.SplitContainer
    Friend WithEvents trvConfig As TORTERIO_TreeView
    Friend WithEvents prgConfig As System.Windows.Forms.PropertyGrid
End Class
