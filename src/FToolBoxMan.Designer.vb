<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FToolBoxMan
    Inherits System.Windows.Forms.Form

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
        Me.trvToolBoxes = New TORTERIO_TreeView()
        Me.splMain = New System.Windows.Forms.SplitContainer()
        Me.trvCommands = New TORTERIO_TreeView()
        Me.trvButtons = New TORTERIO_TreeView()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tpToolBoxes = New System.Windows.Forms.TabPage()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.tpCommands = New System.Windows.Forms.TabPage()
        Me.cmbToolBoxes = New System.Windows.Forms.ComboBox()
        Me.toolDummyPrev = New System.Windows.Forms.ToolStrip()
        Me.splMain.Panel1.SuspendLayout()
        Me.splMain.Panel2.SuspendLayout()
        Me.splMain.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tpToolBoxes.SuspendLayout()
        Me.tpCommands.SuspendLayout()
        Me.SuspendLayout()
        '
        'trvToolBoxes
        '
        Me.trvToolBoxes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.trvToolBoxes.FullRowSelect = True
        Me.trvToolBoxes.HideSelection = False
        Me.trvToolBoxes.Location = New System.Drawing.Point(6, 17)
        Me.trvToolBoxes.Name = "trvToolBoxes"
        Me.trvToolBoxes.ShowLines = False
        Me.trvToolBoxes.ShowPlusMinus = False
        Me.trvToolBoxes.ShowRootLines = False
        Me.trvToolBoxes.Size = New System.Drawing.Size(199, 313)
        Me.trvToolBoxes.TabIndex = 0
        '
        'splMain
        '
        Me.splMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splMain.Location = New System.Drawing.Point(6, 75)
        Me.splMain.Name = "splMain"
        '
        'splMain.Panel1
        '
        Me.splMain.Panel1.Controls.Add(Me.trvCommands)
        '
        'splMain.Panel2
        '
        Me.splMain.Panel2.Controls.Add(Me.trvButtons)
        Me.splMain.Size = New System.Drawing.Size(329, 258)
        Me.splMain.SplitterDistance = 163
        Me.splMain.TabIndex = 2
        Me.splMain.Text = "SplitContainer1"
        '
        'trvCommands
        '
        Me.trvCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvCommands.FullRowSelect = True
        Me.trvCommands.HideSelection = False
        Me.trvCommands.Location = New System.Drawing.Point(0, 0)
        Me.trvCommands.Name = "trvCommands"
        Me.trvCommands.ShowLines = False
        Me.trvCommands.ShowPlusMinus = False
        Me.trvCommands.ShowRootLines = False
        Me.trvCommands.Size = New System.Drawing.Size(163, 258)
        Me.trvCommands.TabIndex = 0
        '
        'trvButtons
        '
        Me.trvButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvButtons.FullRowSelect = True
        Me.trvButtons.HideSelection = False
        Me.trvButtons.Location = New System.Drawing.Point(0, 0)
        Me.trvButtons.Name = "trvButtons"
        Me.trvButtons.ShowLines = False
        Me.trvButtons.ShowPlusMinus = False
        Me.trvButtons.ShowRootLines = False
        Me.trvButtons.Size = New System.Drawing.Size(162, 258)
        Me.trvButtons.TabIndex = 3
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tpToolBoxes)
        Me.tabMain.Controls.Add(Me.tpCommands)
        Me.tabMain.Location = New System.Drawing.Point(6, 13)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(349, 365)
        Me.tabMain.TabIndex = 3
        '
        'tpToolBoxes
        '
        Me.tpToolBoxes.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.tpToolBoxes.Controls.Add(Me.trvToolBoxes)
        Me.tpToolBoxes.Controls.Add(Me.Button3)
        Me.tpToolBoxes.Controls.Add(Me.Button2)
        Me.tpToolBoxes.Controls.Add(Me.cmdNew)
        Me.tpToolBoxes.Location = New System.Drawing.Point(4, 22)
        Me.tpToolBoxes.Name = "tpToolBoxes"
        Me.tpToolBoxes.Padding = New System.Windows.Forms.Padding(3)
        Me.tpToolBoxes.Size = New System.Drawing.Size(341, 339)
        Me.tpToolBoxes.TabIndex = 0
        Me.tpToolBoxes.Text = "Symbolleisten"
        '
        'Button3
        '
        Me.Button3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button3.Location = New System.Drawing.Point(228, 80)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(100, 25)
        Me.Button3.TabIndex = 5
        Me.Button3.Text = "Löschen"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button2.Location = New System.Drawing.Point(228, 49)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(100, 25)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "Umbennenen..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNew.Location = New System.Drawing.Point(227, 17)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(100, 25)
        Me.cmdNew.TabIndex = 3
        Me.cmdNew.Text = "Neu..."
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'tpCommands
        '
        Me.tpCommands.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.tpCommands.Controls.Add(Me.cmbToolBoxes)
        Me.tpCommands.Controls.Add(Me.splMain)
        Me.tpCommands.Controls.Add(Me.toolDummyPrev)
        Me.tpCommands.Location = New System.Drawing.Point(4, 22)
        Me.tpCommands.Name = "tpCommands"
        Me.tpCommands.Padding = New System.Windows.Forms.Padding(3)
        Me.tpCommands.Size = New System.Drawing.Size(341, 339)
        Me.tpCommands.TabIndex = 1
        Me.tpCommands.Text = "Befehle"
        '
        'cmbToolBoxes
        '
        Me.cmbToolBoxes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbToolBoxes.FormattingEnabled = True
        Me.cmbToolBoxes.Location = New System.Drawing.Point(6, 10)
        Me.cmbToolBoxes.Name = "cmbToolBoxes"
        Me.cmbToolBoxes.Size = New System.Drawing.Size(329, 21)
        Me.cmbToolBoxes.TabIndex = 4
        '
        'toolDummyPrev
        '
        Me.toolDummyPrev.AllowDrop = True
        Me.toolDummyPrev.Dock = System.Windows.Forms.DockStyle.None
        Me.toolDummyPrev.Location = New System.Drawing.Point(6, 40)
        Me.toolDummyPrev.Name = "toolDummyPrev"
        Me.toolDummyPrev.Size = New System.Drawing.Size(111, 25)
        Me.toolDummyPrev.TabIndex = 3
        Me.toolDummyPrev.Text = "ToolStrip1"
        '
        'FToolBoxMan
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(357, 382)
        Me.Controls.Add(Me.tabMain)
        Me.Name = "FToolBoxMan"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Symbolleisten verwalten"
        Me.splMain.Panel1.ResumeLayout(False)
        Me.splMain.Panel2.ResumeLayout(False)
        Me.splMain.ResumeLayout(False)
        Me.tabMain.ResumeLayout(False)
        Me.tpToolBoxes.ResumeLayout(False)
        Me.tpCommands.ResumeLayout(False)
        Me.tpCommands.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents trvToolBoxes As System.Windows.Forms.TreeView
    Friend WithEvents splMain As System.Windows.Forms.SplitContainer
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpToolBoxes As System.Windows.Forms.TabPage
    Friend WithEvents tpCommands As System.Windows.Forms.TabPage
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents toolDummyPrev As System.Windows.Forms.ToolStrip
    Friend WithEvents trvCommands As System.Windows.Forms.TreeView
    Friend WithEvents cmbToolBoxes As System.Windows.Forms.ComboBox
    Friend WithEvents trvButtons As System.Windows.Forms.TreeView
End Class
