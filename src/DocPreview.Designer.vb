<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DocPreview
    Inherits System.Windows.Forms.UserControl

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
        Me.webMain = New System.Windows.Forms.WebBrowser()
        Me.panDocName = New System.Windows.Forms.Panel()
        Me.lblDocName = New System.Windows.Forms.Label()
        Me.panDocName.SuspendLayout()
        Me.SuspendLayout()
        '
        'webMain
        '
        Me.webMain.AllowNavigation = False
        Me.webMain.AllowWebBrowserDrop = False
        Me.webMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.webMain.IsWebBrowserContextMenuEnabled = False
        Me.webMain.Location = New System.Drawing.Point(4, 27)
        Me.webMain.Name = "webMain"
        Me.webMain.Size = New System.Drawing.Size(372, 300)
        Me.webMain.WebBrowserShortcutsEnabled = False
        '
        'panDocName
        '
        Me.panDocName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panDocName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDocName.Controls.Add(Me.lblDocName)
        Me.panDocName.Location = New System.Drawing.Point(4, 3)
        Me.panDocName.Name = "panDocName"
        Me.panDocName.Size = New System.Drawing.Size(371, 21)
        Me.panDocName.TabIndex = 1
        '
        'lblDocName
        '
        Me.lblDocName.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.lblDocName.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblDocName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocName.Location = New System.Drawing.Point(0, 0)
        Me.lblDocName.Name = "lblDocName"
        Me.lblDocName.Size = New System.Drawing.Size(369, 19)
        Me.lblDocName.TabIndex = 0
        Me.lblDocName.Text = "DocumentName"
        Me.lblDocName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DocPreview
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorLight
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.panDocName)
        Me.Controls.Add(Me.webMain)
        Me.Name = "DocPreview"
        Me.Size = New System.Drawing.Size(379, 330)
        Me.panDocName.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents webMain As System.Windows.Forms.WebBrowser
    Friend WithEvents panDocName As System.Windows.Forms.Panel
    Friend WithEvents lblDocName As System.Windows.Forms.Label

End Class
