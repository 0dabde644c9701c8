<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSimplePrint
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
        Me.components = New System.ComponentModel.Container()
        Me.toolPrint = New System.Windows.Forms.ToolStrip()
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsbFitToPage = New System.Windows.Forms.ToolStripButton()
        Me.tsbFitToPageList = New System.Windows.Forms.ToolStripButton()
        Me.ucPrinterSettings = New TORTERIO.PrinterSettingsControl()
        Me.ppcPreview = New System.Windows.Forms.PrintPreviewControl()
        Me.pdPrint = New System.Drawing.Printing.PrintDocument()
        Me.toolPrint.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolPrint
        '
        Me.toolPrint.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolPrint.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrint, Me.tsbFitToPage, Me.tsbFitToPageList})
        Me.toolPrint.Name = "toolPrint"
        Me.toolPrint.TabIndex = 0
        '
        'tsbPrint
        '
        Me.tsbPrint.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Text = "Drucken"
        '
        'tsbFitToPage
        '
        Me.tsbFitToPage.CheckOnClick = True
        Me.tsbFitToPage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbFitToPage.Name = "tsbFitToPage"
        Me.tsbFitToPage.Text = "Seite füllen"
        '
        'tsbFitToPageList
        '
        Me.tsbFitToPageList.CheckOnClick = True
        Me.tsbFitToPageList.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbFitToPageList.Name = "tsbFitToPageList"
        Me.tsbFitToPageList.Text = "Nächster Maßstab"
        '
        'ucPrinterSettings
        '
        Me.ucPrinterSettings.Dock = System.Windows.Forms.DockStyle.Top
        Me.ucPrinterSettings.Name = "ucPrinterSettings"
        Me.ucPrinterSettings.TabIndex = 1
        '
        'ppcPreview
        '
        Me.ppcPreview.AutoZoom = True
        Me.ppcPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ppcPreview.Name = "ppcPreview"
        Me.ppcPreview.TabIndex = 2
        '
        'FSimplePrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(724, 961)
        Me.Controls.Add(Me.ppcPreview)
        Me.Controls.Add(Me.ucPrinterSettings)
        Me.Controls.Add(Me.toolPrint)
        Me.Name = "FSimplePrint"
        Me.ShowInTaskbar = False
        Me.toolPrint.ResumeLayout(False)
        Me.toolPrint.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolPrint As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFitToPage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbFitToPageList As System.Windows.Forms.ToolStripButton
    Friend WithEvents ucPrinterSettings As TORTERIO.PrinterSettingsControl
    Friend WithEvents ppcPreview As System.Windows.Forms.PrintPreviewControl
    Friend WithEvents pdPrint As System.Drawing.Printing.PrintDocument
End Class
