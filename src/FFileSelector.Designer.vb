<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FFileSelector
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AsyncTreeView1 = New TORTERIO.AsyncTreeView()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'AsyncTreeView1
        '
        Me.AsyncTreeView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.AsyncTreeView1.BaseDir = ""
        Me.AsyncTreeView1.FileFilter = ""
        Me.AsyncTreeView1.FileInfoFilter = ""
        Me.AsyncTreeView1.FilesExclude = ""
        Me.AsyncTreeView1.FilesInclude = "*"
        Me.AsyncTreeView1.Location = New System.Drawing.Point(12, 12)
        Me.AsyncTreeView1.Name = "AsyncTreeView1"
        Me.AsyncTreeView1.Size = New System.Drawing.Size(472, 453)
        Me.AsyncTreeView1.TabIndex = 0
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(409, 492)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 1
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'FFileSelector
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(496, 527)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.AsyncTreeView1)
        Me.Name = "FFileSelector"
        Me.Text = "FFileSelector"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AsyncTreeView1 As TORTERIO.AsyncTreeView
    Friend WithEvents Button1 As Button
End Class
