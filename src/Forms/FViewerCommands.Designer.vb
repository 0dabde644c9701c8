<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FViewerCommands
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.dgvCommands = New System.Windows.Forms.DataGridView()
        Me.colName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colToggled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colVisible = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        CType(Me.dgvCommands, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvCommands
        '
        Me.dgvCommands.AllowUserToAddRows = False
        Me.dgvCommands.AllowUserToDeleteRows = False
        Me.dgvCommands.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvCommands.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colName, Me.colToggled, Me.colEnabled, Me.colVisible})
        Me.dgvCommands.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvCommands.Name = "dgvCommands"
        Me.dgvCommands.RowHeadersVisible = False
        Me.dgvCommands.TabIndex = 0
        '
        'colName
        '
        Me.colName.FillWeight = 200.0!
        Me.colName.HeaderText = "Befehl"
        Me.colName.Name = "colName"
        Me.colName.ReadOnly = True
        '
        'colToggled
        '
        Me.colToggled.HeaderText = "Aktiv"
        Me.colToggled.Name = "colToggled"
        '
        'colEnabled
        '
        Me.colEnabled.HeaderText = "Freigegeben"
        Me.colEnabled.Name = "colEnabled"
        '
        'colVisible
        '
        Me.colVisible.HeaderText = "Sichtbar"
        Me.colVisible.Name = "colVisible"
        '
        'FViewerCommands
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(420, 460)
        Me.Controls.Add(Me.dgvCommands)
        Me.Name = "FViewerCommands"
        Me.ShowInTaskbar = False
        CType(Me.dgvCommands, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvCommands As System.Windows.Forms.DataGridView
    Friend WithEvents colName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colToggled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colVisible As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
