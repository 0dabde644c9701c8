<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FSplash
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FSplash))
        Me.Version = New System.Windows.Forms.Label()
        Me.Copyright = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.picBild = New System.Windows.Forms.PictureBox()
        Me.prgInfo = New System.Windows.Forms.ProgressBar()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.pbTORTERIO = New System.Windows.Forms.PictureBox()
        CType(Me.picBild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbTORTERIO, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Version
        '
        Me.Version.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Version.BackColor = System.Drawing.Color.Transparent
        Me.Version.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Version.Location = New System.Drawing.Point(12, 241)
        Me.Version.Name = "Version"
        Me.Version.Size = New System.Drawing.Size(241, 16)
        Me.Version.TabIndex = 14
        Me.Version.Text = "Version {0}.{1:0}"
        '
        'Copyright
        '
        Me.Copyright.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Copyright.BackColor = System.Drawing.Color.Transparent
        Me.Copyright.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Copyright.Location = New System.Drawing.Point(12, 259)
        Me.Copyright.Name = "Copyright"
        Me.Copyright.Size = New System.Drawing.Size(241, 16)
        Me.Copyright.TabIndex = 16
        Me.Copyright.Text = "Copyright"
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.Location = New System.Drawing.Point(3, 194)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(253, 46)
        Me.lblText.TabIndex = 17
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picBild
        '
        Me.picBild.BackColor = System.Drawing.Color.Transparent
        Me.picBild.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.picBild.InitialImage = Nothing
        Me.picBild.Location = New System.Drawing.Point(3, 9)
        Me.picBild.Name = "picBild"
        Me.picBild.Size = New System.Drawing.Size(253, 182)
        Me.picBild.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.picBild.TabIndex = 15
        Me.picBild.TabStop = False
        '
        'prgInfo
        '
        Me.prgInfo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.prgInfo.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.prgInfo.Location = New System.Drawing.Point(0, 225)
        Me.prgInfo.Name = "prgInfo"
        Me.prgInfo.Size = New System.Drawing.Size(498, 13)
        Me.prgInfo.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.prgInfo.TabIndex = 19
        Me.prgInfo.Visible = False
        '
        'lblInfo
        '
        Me.lblInfo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblInfo.BackColor = System.Drawing.Color.Transparent
        Me.lblInfo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(12, 277)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(250, 16)
        Me.lblInfo.TabIndex = 20
        Me.lblInfo.Text = "Label1"
        Me.lblInfo.Visible = False
        '
        'pbTORTERIO
        '
        Me.pbTORTERIO.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pbTORTERIO.Image = My.Resources.Resources.Logo_TORTERIO
        Me.pbTORTERIO.Location = New System.Drawing.Point(281, 249)
        Me.pbTORTERIO.Name = "pbTORTERIO"
        Me.pbTORTERIO.Size = New System.Drawing.Size(203, 44)
        Me.pbTORTERIO.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.pbTORTERIO.TabIndex = 21
        Me.pbTORTERIO.TabStop = False
        '
        'FSplash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(496, 303)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbTORTERIO)
        Me.Controls.Add(Me.lblInfo)
        Me.Controls.Add(Me.prgInfo)
        Me.Controls.Add(Me.Version)
        Me.Controls.Add(Me.Copyright)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.picBild)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FSplash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.picBild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbTORTERIO, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Version As System.Windows.Forms.Label
    Friend WithEvents Copyright As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents picBild As System.Windows.Forms.PictureBox
    Friend WithEvents prgInfo As System.Windows.Forms.ProgressBar
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents pbTORTERIO As System.Windows.Forms.PictureBox

End Class
