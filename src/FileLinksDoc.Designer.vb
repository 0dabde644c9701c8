<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FileLinksDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FileLinksDoc))
        Me.splDocuments = New System.Windows.Forms.SplitContainer()
        Me.lstDocuments = New TORTERIO.TORTERIO_ListView()
        Me.cmnuDocumentList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuLinkOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAdd1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDelete1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLinkProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAutoLinkDir = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgDocuments = New System.Windows.Forms.ImageList(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.splTermine = New System.Windows.Forms.SplitContainer()
        Me.chkAnzeigen = New System.Windows.Forms.CheckBox()
        Me.lstTermine = New TORTERIO.TORTERIO_ListView()
        Me.cmnuTermine = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsbNewTermin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbDelTermin = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbEditTermin = New System.Windows.Forms.ToolStripMenuItem()
        Me.imgTermine = New System.Windows.Forms.ImageList(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.fpanItemContent = New System.Windows.Forms.Panel()
        Me.splDocuments.Panel1.SuspendLayout()
        Me.splDocuments.Panel2.SuspendLayout()
        Me.splDocuments.SuspendLayout()
        Me.cmnuDocumentList.SuspendLayout()
        Me.splTermine.Panel1.SuspendLayout()
        Me.splTermine.Panel2.SuspendLayout()
        Me.splTermine.SuspendLayout()
        Me.cmnuTermine.SuspendLayout()
        Me.SuspendLayout()
        '
        'splDocuments
        '
        Me.splDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splDocuments.Location = New System.Drawing.Point(0, 0)
        Me.splDocuments.Name = "splDocuments"
        Me.splDocuments.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splDocuments.Panel1
        '
        Me.splDocuments.Panel1.Controls.Add(Me.lstDocuments)
        Me.splDocuments.Panel1.Controls.Add(Me.Label1)
        '
        'splDocuments.Panel2
        '
        Me.splDocuments.Panel2.Controls.Add(Me.splTermine)
        Me.splDocuments.Size = New System.Drawing.Size(337, 541)
        Me.splDocuments.SplitterDistance = 189
        Me.splDocuments.TabIndex = 3
        Me.splDocuments.Text = "SplitContainer1"
        '
        'lstDocuments
        '
        Me.lstDocuments.AllowDrop = True
        Me.lstDocuments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstDocuments.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstDocuments.ContextMenuStrip = Me.cmnuDocumentList
        Me.lstDocuments.Location = New System.Drawing.Point(0, 24)
        Me.lstDocuments.Name = "lstDocuments"
        Me.lstDocuments.Size = New System.Drawing.Size(337, 165)
        Me.lstDocuments.SmallImageList = Me.imgDocuments
        Me.lstDocuments.TabIndex = 1
        Me.lstDocuments.UseCompatibleStateImageBehavior = False
        Me.lstDocuments.View = System.Windows.Forms.View.SmallIcon
        '
        'cmnuDocumentList
        '
        Me.cmnuDocumentList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLinkOpen, Me.mnuAdd1, Me.mnuDelete1, Me.mnuLinkProperties, Me.mnuAutoLinkDir})
        Me.cmnuDocumentList.Name = "cmnuDocumentList"
        Me.cmnuDocumentList.Size = New System.Drawing.Size(188, 114)
        '
        'mnuLinkOpen
        '
        Me.mnuLinkOpen.Name = "mnuLinkOpen"
        Me.mnuLinkOpen.Size = New System.Drawing.Size(187, 22)
        Me.mnuLinkOpen.Text = "Öffnen..."
        '
        'mnuAdd1
        '
        Me.mnuAdd1.Name = "mnuAdd1"
        Me.mnuAdd1.Size = New System.Drawing.Size(187, 22)
        Me.mnuAdd1.Text = "Hinzufügen..."
        '
        'mnuDelete1
        '
        Me.mnuDelete1.Image = CType(resources.GetObject("mnuDelete1.Image"), System.Drawing.Image)
        Me.mnuDelete1.Name = "mnuDelete1"
        Me.mnuDelete1.Size = New System.Drawing.Size(187, 22)
        Me.mnuDelete1.Text = "Löschen"
        '
        'mnuLinkProperties
        '
        Me.mnuLinkProperties.Image = CType(resources.GetObject("mnuLinkProperties.Image"), System.Drawing.Image)
        Me.mnuLinkProperties.Name = "mnuLinkProperties"
        Me.mnuLinkProperties.Size = New System.Drawing.Size(187, 22)
        Me.mnuLinkProperties.Text = "Eigenschaften"
        '
        'mnuAutoLinkDir
        '
        Me.mnuAutoLinkDir.Name = "mnuAutoLinkDir"
        Me.mnuAutoLinkDir.Size = New System.Drawing.Size(187, 22)
        Me.mnuAutoLinkDir.Text = "AutoLink Verzeichniss"
        '
        'imgDocuments
        '
        Me.imgDocuments.ImageStream = CType(resources.GetObject("imgDocuments.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgDocuments.TransparentColor = System.Drawing.Color.Transparent
        Me.imgDocuments.Images.SetKeyName(0, "pdf")
        Me.imgDocuments.Images.SetKeyName(1, "xls")
        Me.imgDocuments.Images.SetKeyName(2, "bmp")
        Me.imgDocuments.Images.SetKeyName(3, "doc")
        Me.imgDocuments.Images.SetKeyName(4, "mdb")
        Me.imgDocuments.Images.SetKeyName(5, "jpg")
        Me.imgDocuments.Images.SetKeyName(6, "dwf")
        Me.imgDocuments.Images.SetKeyName(7, "dwg")
        Me.imgDocuments.Images.SetKeyName(8, "default")
        Me.imgDocuments.Images.SetKeyName(9, "txt")
        Me.imgDocuments.Images.SetKeyName(10, "log")
        Me.imgDocuments.Images.SetKeyName(11, "rtf")
        Me.imgDocuments.Images.SetKeyName(12, "xlsx")
        Me.imgDocuments.Images.SetKeyName(13, "zip")
        Me.imgDocuments.Images.SetKeyName(14, "DirOpen")
        Me.imgDocuments.Images.SetKeyName(15, "DirClosed")
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(3, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Dateiverknüpfungen"
        '
        'splTermine
        '
        Me.splTermine.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splTermine.Location = New System.Drawing.Point(0, 0)
        Me.splTermine.Name = "splTermine"
        Me.splTermine.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splTermine.Panel1
        '
        Me.splTermine.Panel1.Controls.Add(Me.chkAnzeigen)
        Me.splTermine.Panel1.Controls.Add(Me.lstTermine)
        Me.splTermine.Panel1.Controls.Add(Me.Label3)
        Me.splTermine.Panel1.Controls.Add(Me.Label2)
        '
        'splTermine.Panel2
        '
        Me.splTermine.Panel2.Controls.Add(Me.fpanItemContent)
        Me.splTermine.Size = New System.Drawing.Size(337, 348)
        Me.splTermine.SplitterDistance = 183
        Me.splTermine.TabIndex = 0
        '
        'chkAnzeigen
        '
        Me.chkAnzeigen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAnzeigen.AutoSize = True
        Me.chkAnzeigen.Checked = True
        Me.chkAnzeigen.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAnzeigen.Location = New System.Drawing.Point(108, 169)
        Me.chkAnzeigen.Name = "chkAnzeigen"
        Me.chkAnzeigen.Size = New System.Drawing.Size(70, 17)
        Me.chkAnzeigen.TabIndex = 5
        Me.chkAnzeigen.Text = "Anzeigen"
        Me.chkAnzeigen.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkAnzeigen.UseVisualStyleBackColor = True
        '
        'lstTermine
        '
        Me.lstTermine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstTermine.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTermine.ContextMenuStrip = Me.cmnuTermine
        Me.lstTermine.Location = New System.Drawing.Point(0, 22)
        Me.lstTermine.Name = "lstTermine"
        Me.lstTermine.Size = New System.Drawing.Size(337, 145)
        Me.lstTermine.SmallImageList = Me.imgTermine
        Me.lstTermine.TabIndex = 0
        Me.lstTermine.UseCompatibleStateImageBehavior = False
        Me.lstTermine.View = System.Windows.Forms.View.SmallIcon
        '
        'cmnuTermine
        '
        Me.cmnuTermine.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNewTermin, Me.tsbDelTermin, Me.tsbEditTermin})
        Me.cmnuTermine.Name = "cmnuDocumentList"
        Me.cmnuTermine.Size = New System.Drawing.Size(196, 70)
        '
        'tsbNewTermin
        '
        Me.tsbNewTermin.Name = "tsbNewTermin"
        Me.tsbNewTermin.Size = New System.Drawing.Size(195, 22)
        Me.tsbNewTermin.Text = "Neuen Termin erstellen"
        '
        'tsbDelTermin
        '
        Me.tsbDelTermin.Name = "tsbDelTermin"
        Me.tsbDelTermin.Size = New System.Drawing.Size(195, 22)
        Me.tsbDelTermin.Text = "Termin löschen"
        '
        'tsbEditTermin
        '
        Me.tsbEditTermin.Name = "tsbEditTermin"
        Me.tsbEditTermin.Size = New System.Drawing.Size(195, 22)
        Me.tsbEditTermin.Text = "Termin bearbeiten"
        '
        'imgTermine
        '
        Me.imgTermine.ImageStream = CType(resources.GetObject("imgTermine.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgTermine.TransparentColor = System.Drawing.Color.Transparent
        Me.imgTermine.Images.SetKeyName(0, "Anruf")
        Me.imgTermine.Images.SetKeyName(1, "Treffen")
        Me.imgTermine.Images.SetKeyName(2, "Termin")
        Me.imgTermine.Images.SetKeyName(3, "Sonst")
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(99, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Vorschaufenster"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Termine"
        '
        'fpanItemContent
        '
        Me.fpanItemContent.AutoScroll = True
        Me.fpanItemContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.fpanItemContent.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fpanItemContent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fpanItemContent.Location = New System.Drawing.Point(0, 0)
        Me.fpanItemContent.Margin = New System.Windows.Forms.Padding(0, 3, 0, 0)
        Me.fpanItemContent.Name = "fpanItemContent"
        Me.fpanItemContent.Size = New System.Drawing.Size(337, 161)
        Me.fpanItemContent.TabIndex = 2
        '
        'FileLinksDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = Global.TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(337, 541)
        Me.Controls.Add(Me.splDocuments)
        Me.DockAreas = CType((((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockLeft) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.DockRight) _
            Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FileLinksDoc"
        Me.TabText = "Dateiverknüpfungen"
        Me.Text = "Dateiverknüpfungen"
        Me.ToolTipText = "Dateiverknüpfungen"
        Me.splDocuments.Panel1.ResumeLayout(False)
        Me.splDocuments.Panel1.PerformLayout()
        Me.splDocuments.Panel2.ResumeLayout(False)
        Me.splDocuments.ResumeLayout(False)
        Me.cmnuDocumentList.ResumeLayout(False)
        Me.splTermine.Panel1.ResumeLayout(False)
        Me.splTermine.Panel1.PerformLayout()
        Me.splTermine.Panel2.ResumeLayout(False)
        Me.splTermine.ResumeLayout(False)
        Me.cmnuTermine.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents splDocuments As System.Windows.Forms.SplitContainer
    Friend WithEvents lstDocuments As System.Windows.Forms.ListView
    Friend WithEvents splTermine As System.Windows.Forms.SplitContainer
    Friend WithEvents lstTermine As System.Windows.Forms.ListView
    Friend WithEvents fpanItemContent As System.Windows.Forms.Panel
    Friend WithEvents cmnuTermine As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsbNewTermin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbDelTermin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbEditTermin As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmnuDocumentList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuLinkOpen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAdd1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDelete1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLinkProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAutoLinkDir As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents imgTermine As System.Windows.Forms.ImageList
    Friend WithEvents imgDocuments As System.Windows.Forms.ImageList
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkAnzeigen As System.Windows.Forms.CheckBox
End Class
