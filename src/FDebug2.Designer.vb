<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FDebug2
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
        Me.cmdForceGCCollection = New System.Windows.Forms.Button()
        Me.cmdShowMemoryConsum = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdForceGCCollection
        '
        Me.cmdForceGCCollection.Location = New System.Drawing.Point(12, 12)
        Me.cmdForceGCCollection.Name = "cmdForceGCCollection"
        Me.cmdForceGCCollection.Size = New System.Drawing.Size(115, 23)
        Me.cmdForceGCCollection.TabIndex = 0
        Me.cmdForceGCCollection.Text = "Force GC"
        Me.cmdForceGCCollection.UseVisualStyleBackColor = True
        '
        'cmdShowMemoryConsum
        '
        Me.cmdShowMemoryConsum.Location = New System.Drawing.Point(12, 41)
        Me.cmdShowMemoryConsum.Name = "cmdShowMemoryConsum"
        Me.cmdShowMemoryConsum.Size = New System.Drawing.Size(115, 23)
        Me.cmdShowMemoryConsum.TabIndex = 1
        Me.cmdShowMemoryConsum.Text = "Memory"
        Me.cmdShowMemoryConsum.UseVisualStyleBackColor = True
        '
        'FDebug
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(395, 266)
        Me.Controls.Add(Me.cmdShowMemoryConsum)
        Me.Controls.Add(Me.cmdForceGCCollection)
        Me.Name = "FDebug"
        Me.Text = "FDebug"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdForceGCCollection As System.Windows.Forms.Button
    Friend WithEvents cmdShowMemoryConsum As System.Windows.Forms.Button
End Class
