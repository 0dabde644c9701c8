<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FChangeThema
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
        Me.dgvThemes = New System.Windows.Forms.DataGridView()
        Me.colLayer = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOldTheme = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNewTheme = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        CType(Me.dgvThemes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvThemes
        '
        Me.dgvThemes.AllowUserToAddRows = False
        Me.dgvThemes.AllowUserToDeleteRows = False
        Me.dgvThemes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvThemes.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.dgvThemes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colLayer, Me.colOldTheme, Me.colNewTheme})
        Me.dgvThemes.Location = New System.Drawing.Point(12, 12)
        Me.dgvThemes.Name = "dgvThemes"
        Me.dgvThemes.RowHeadersVisible = False
        Me.dgvThemes.Size = New System.Drawing.Size(460, 240)
        Me.dgvThemes.TabIndex = 0
        '
        'colLayer
        '
        Me.colLayer.HeaderText = "Ebene"
        Me.colLayer.Name = "colLayer"
        Me.colLayer.ReadOnly = True
        '
        'colOldTheme
        '
        Me.colOldTheme.HeaderText = "Thema"
        Me.colOldTheme.Name = "colOldTheme"
        Me.colOldTheme.ReadOnly = True
        '
        'colNewTheme
        '
        Me.colNewTheme.HeaderText = "Neues Thema"
        Me.colNewTheme.Name = "colNewTheme"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(316, 262)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 262)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Abbrechen"
        '
        'FChangeThema
        '
        Me.AcceptButton = Me.cmdOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 297)
        Me.Controls.Add(Me.dgvThemes)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.MinimizeBox = False
        Me.Name = "FChangeThema"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        CType(Me.dgvThemes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvThemes As System.Windows.Forms.DataGridView
    Friend WithEvents colLayer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOldTheme As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNewTheme As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class
