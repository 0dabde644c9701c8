<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TermineDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.toolTermine = New System.Windows.Forms.ToolStrip()
        Me.tsbRefresh = New System.Windows.Forms.ToolStripButton()
        Me.lstTermine = New System.Windows.Forms.ListView()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colType = New System.Windows.Forms.ColumnHeader()
        Me.colDate = New System.Windows.Forms.ColumnHeader()
        Me.colObject = New System.Windows.Forms.ColumnHeader()
        Me.colLink = New System.Windows.Forms.ColumnHeader()
        Me.toolTermine.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolTermine
        '
        Me.toolTermine.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.toolTermine.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRefresh})
        Me.toolTermine.Name = "toolTermine"
        Me.toolTermine.TabIndex = 0
        '
        'tsbRefresh
        '
        Me.tsbRefresh.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbRefresh.Name = "tsbRefresh"
        Me.tsbRefresh.Text = "Aktualisieren"
        '
        'lstTermine
        '
        Me.lstTermine.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colDate, Me.colName, Me.colType, Me.colObject, Me.colLink})
        Me.lstTermine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstTermine.FullRowSelect = True
        Me.lstTermine.HideSelection = False
        Me.lstTermine.Name = "lstTermine"
        Me.lstTermine.TabIndex = 1
        Me.lstTermine.View = System.Windows.Forms.View.Details
        '
        'colDate
        '
        Me.colDate.Text = "Datum"
        Me.colDate.Width = 80
        '
        'colName
        '
        Me.colName.Text = "Termin"
        Me.colName.Width = 160
        '
        'colType
        '
        Me.colType.Text = "Art"
        Me.colType.Width = 90
        '
        'colObject
        '
        Me.colObject.Text = "Element"
        Me.colObject.Width = 120
        '
        'colLink
        '
        Me.colLink.Text = "Dateiverknüpfung"
        Me.colLink.Width = 140
        '
        'TermineDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 300)
        Me.Controls.Add(Me.lstTermine)
        Me.Controls.Add(Me.toolTermine)
        Me.DockAreas = CType((((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockTop) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockBottom) Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Name = "TermineDoc"
        Me.ShowHint = WeifenLuo.WinFormsUI.Docking.DockState.DockBottom
        Me.TabText = "Termine"
        Me.Text = "Termine"
        Me.toolTermine.ResumeLayout(False)
        Me.toolTermine.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolTermine As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents lstTermine As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDate As System.Windows.Forms.ColumnHeader
    Friend WithEvents colType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colObject As System.Windows.Forms.ColumnHeader
    Friend WithEvents colLink As System.Windows.Forms.ColumnHeader
End Class
