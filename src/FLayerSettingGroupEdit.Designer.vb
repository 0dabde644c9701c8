<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLayerSettingGroupEdit
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLayerSettingGroupEdit))
        Me.cmnuDLayerAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuDLNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDLEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDLDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmnuRLayerAdd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuRLNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuRLEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuRLDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBeschreibung = New System.Windows.Forms.TextBox()
        Me.txtKurztext = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.txtDummy = New System.Windows.Forms.TextBox()
        Me.cmnuDLayerAdd.SuspendLayout()
        Me.cmnuRLayerAdd.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmnuDLayerAdd
        '
        Me.cmnuDLayerAdd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDLNew, Me.mnuDLEdit, Me.ToolStripSeparator1, Me.mnuDLDelete})
        Me.cmnuDLayerAdd.Name = "cmnuDLayerAdd"
        Me.cmnuDLayerAdd.Size = New System.Drawing.Size(131, 76)
        '
        'mnuDLNew
        '
        Me.mnuDLNew.Name = "mnuDLNew"
        Me.mnuDLNew.Size = New System.Drawing.Size(130, 22)
        Me.mnuDLNew.Text = "Neu..."
        '
        'mnuDLEdit
        '
        Me.mnuDLEdit.Name = "mnuDLEdit"
        Me.mnuDLEdit.Size = New System.Drawing.Size(130, 22)
        Me.mnuDLEdit.Text = "Bearbeiten"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(127, 6)
        '
        'mnuDLDelete
        '
        Me.mnuDLDelete.Image = CType(resources.GetObject("mnuDLDelete.Image"), System.Drawing.Image)
        Me.mnuDLDelete.Name = "mnuDLDelete"
        Me.mnuDLDelete.Size = New System.Drawing.Size(130, 22)
        Me.mnuDLDelete.Text = "Löschen"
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
        '
        'mnuRLEdit
        '
        Me.mnuRLEdit.Name = "mnuRLEdit"
        Me.mnuRLEdit.Size = New System.Drawing.Size(130, 22)
        Me.mnuRLEdit.Text = "Bearbeiten"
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
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtBeschreibung)
        Me.GroupBox1.Controls.Add(Me.txtKurztext)
        Me.GroupBox1.Controls.Add(Me.txtName)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(426, 150)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Eigenschaften der Layerschaltungsgruppe"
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
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Location = New System.Drawing.Point(344, 171)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(94, 23)
        Me.cmdClose.TabIndex = 3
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
        'FLayerSettingGroupEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(450, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDummy)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLayerSettingGroupEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layerschaltungsgruppe bearbeiten..."
        Me.cmnuDLayerAdd.ResumeLayout(False)
        Me.cmnuRLayerAdd.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents txtKurztext As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents txtDummy As System.Windows.Forms.TextBox
    Friend WithEvents cmnuDLayerAdd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuDLNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDLEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuDLDelete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuRLayerAdd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuRLNew As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRLEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuRLDelete As System.Windows.Forms.ToolStripMenuItem
End Class
