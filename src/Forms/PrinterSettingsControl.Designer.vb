<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrinterSettingsControl
    Inherits System.Windows.Forms.UserControl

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
        Me.lblPrinter = New System.Windows.Forms.Label()
        Me.cmbPrinter = New System.Windows.Forms.ComboBox()
        Me.lblPaper = New System.Windows.Forms.Label()
        Me.cmbPaper = New System.Windows.Forms.ComboBox()
        Me.chkLandscape = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblPrinter
        '
        Me.lblPrinter.AutoSize = True
        Me.lblPrinter.Location = New System.Drawing.Point(3, 8)
        Me.lblPrinter.Name = "lblPrinter"
        Me.lblPrinter.TabIndex = 0
        Me.lblPrinter.Text = "Drucker"
        '
        'cmbPrinter
        '
        Me.cmbPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPrinter.Location = New System.Drawing.Point(60, 5)
        Me.cmbPrinter.Name = "cmbPrinter"
        Me.cmbPrinter.Size = New System.Drawing.Size(220, 21)
        Me.cmbPrinter.TabIndex = 1
        '
        'lblPaper
        '
        Me.lblPaper.AutoSize = True
        Me.lblPaper.Location = New System.Drawing.Point(290, 8)
        Me.lblPaper.Name = "lblPaper"
        Me.lblPaper.TabIndex = 2
        Me.lblPaper.Text = "Papier"
        '
        'cmbPaper
        '
        Me.cmbPaper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPaper.Location = New System.Drawing.Point(340, 5)
        Me.cmbPaper.Name = "cmbPaper"
        Me.cmbPaper.Size = New System.Drawing.Size(160, 21)
        Me.cmbPaper.TabIndex = 3
        '
        'chkLandscape
        '
        Me.chkLandscape.AutoSize = True
        Me.chkLandscape.Location = New System.Drawing.Point(510, 7)
        Me.chkLandscape.Name = "chkLandscape"
        Me.chkLandscape.TabIndex = 4
        Me.chkLandscape.Text = "Querformat"
        '
        'PrinterSettingsControl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblPrinter)
        Me.Controls.Add(Me.cmbPrinter)
        Me.Controls.Add(Me.lblPaper)
        Me.Controls.Add(Me.cmbPaper)
        Me.Controls.Add(Me.chkLandscape)
        Me.Name = "PrinterSettingsControl"
        Me.Size = New System.Drawing.Size(620, 32)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPrinter As System.Windows.Forms.Label
    Friend WithEvents cmbPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents lblPaper As System.Windows.Forms.Label
    Friend WithEvents cmbPaper As System.Windows.Forms.ComboBox
    Friend WithEvents chkLandscape As System.Windows.Forms.CheckBox
End Class
