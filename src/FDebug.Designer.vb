<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDebug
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
        Me.panProp = New System.Windows.Forms.Panel()
        Me.prgAppSettings = New TORTERIO_PropertyGrid()
        Me.panButtons = New System.Windows.Forms.Panel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.panProp.SuspendLayout()
        Me.panButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'panProp
        '
        Me.panProp.Controls.Add(Me.prgAppSettings)
        Me.panProp.Dock = System.Windows.Forms.DockStyle.Top
        Me.panProp.Location = New System.Drawing.Point(0, 0)
        Me.panProp.Name = "panProp"
        Me.panProp.Size = New System.Drawing.Size(370, 445)
        Me.panProp.TabIndex = 0
        '
        'prgAppSettings
        '
        Me.prgAppSettings.Dock = System.Windows.Forms.DockStyle.Fill
        Me.prgAppSettings.Location = New System.Drawing.Point(0, 0)
        Me.prgAppSettings.Name = "prgAppSettings"
        Me.prgAppSettings.Size = New System.Drawing.Size(370, 445)
        Me.prgAppSettings.TabIndex = 0
        '
        'panButtons
        '
        Me.panButtons.Controls.Add(Me.cmdCancel)
        Me.panButtons.Controls.Add(Me.cmdSave)
        Me.panButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panButtons.Location = New System.Drawing.Point(0, 445)
        Me.panButtons.Name = "panButtons"
        Me.panButtons.Size = New System.Drawing.Size(370, 44)
        Me.panButtons.TabIndex = 1
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(12, 6)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(87, 20)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "&Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Location = New System.Drawing.Point(271, 6)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(87, 20)
        Me.cmdSave.TabIndex = 0
        Me.cmdSave.Text = "&Save"
        '
        'FDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(370, 489)
        Me.Controls.Add(Me.panButtons)
        Me.Controls.Add(Me.panProp)
        Me.Name = "FDebug"
        Me.Text = "FDebug"
        Me.panProp.ResumeLayout(False)
        Me.panButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panProp As System.Windows.Forms.Panel
    Friend WithEvents prgAppSettings As System.Windows.Forms.PropertyGrid
    Friend WithEvents panButtons As System.Windows.Forms.Panel
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
End Class
