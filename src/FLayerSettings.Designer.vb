<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FLayerSettings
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLayerSettings))
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.imgLayer = New System.Windows.Forms.ImageList(Me.components)
        Me.lstLayerSettings = New TORTERIO.TORTERIO_ListView()
        Me.colOnOff = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colShowIcon = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIcon = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colIconShortText = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGroup = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdOnOff = New System.Windows.Forms.Button()
        Me.imgWide = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdShowIcon = New System.Windows.Forms.Button()
        Me.cmdIcon = New System.Windows.Forms.Button()
        Me.cmdDeleteIcon = New System.Windows.Forms.Button()
        Me.tcLayer = New System.Windows.Forms.TabControl()
        Me.tbLayerSettings = New System.Windows.Forms.TabPage()
        Me.tpGroups = New System.Windows.Forms.TabPage()
        Me.cmdGroupnew = New System.Windows.Forms.Button()
        Me.cmdGroupEdit = New System.Windows.Forms.Button()
        Me.cmdGroupDelete = New System.Windows.Forms.Button()
        Me.cmdGroupIcon = New System.Windows.Forms.Button()
        Me.cmdGroupOnOff = New System.Windows.Forms.Button()
        Me.cmdGroupDeleteIcon = New System.Windows.Forms.Button()
        Me.cmdGroupShowIcon = New System.Windows.Forms.Button()
        Me.lstGroups = New TORTERIO.TORTERIO_ListView()
        Me.colGroupOnOff = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGroupShowIcon = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGroupName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGroupIcon = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGroupIconShortText = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.colGroupDesc = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.tcLayer.SuspendLayout()
        Me.tbLayerSettings.SuspendLayout()
        Me.tpGroups.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdNew
        '
        Me.cmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdNew.ImageKey = "New"
        Me.cmdNew.ImageList = Me.imgLayer
        Me.cmdNew.Location = New System.Drawing.Point(581, 6)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(100, 23)
        Me.cmdNew.TabIndex = 2
        Me.cmdNew.Text = "Neu"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'imgLayer
        '
        Me.imgLayer.ImageStream = CType(resources.GetObject("imgLayer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLayer.TransparentColor = System.Drawing.Color.White
        Me.imgLayer.Images.SetKeyName(0, "on")
        Me.imgLayer.Images.SetKeyName(1, "off")
        Me.imgLayer.Images.SetKeyName(2, "checked")
        Me.imgLayer.Images.SetKeyName(3, "New")
        Me.imgLayer.Images.SetKeyName(4, "Show")
        '
        'lstLayerSettings
        '
        Me.lstLayerSettings.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstLayerSettings.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colOnOff, Me.colShowIcon, Me.colName, Me.colIcon, Me.colIconShortText, Me.colDesc, Me.colGroup})
        Me.lstLayerSettings.FullRowSelect = True
        Me.lstLayerSettings.HideSelection = False
        Me.lstLayerSettings.LabelEdit = True
        Me.lstLayerSettings.LargeImageList = Me.imgLayer
        Me.lstLayerSettings.Location = New System.Drawing.Point(5, 5)
        Me.lstLayerSettings.Name = "lstLayerSettings"
        Me.lstLayerSettings.OwnerDraw = True
        Me.lstLayerSettings.Size = New System.Drawing.Size(570, 262)
        Me.lstLayerSettings.SmallImageList = Me.imgLayer
        Me.lstLayerSettings.StateImageList = Me.imgLayer
        Me.lstLayerSettings.TabIndex = 10
        Me.lstLayerSettings.UseCompatibleStateImageBehavior = False
        Me.lstLayerSettings.View = System.Windows.Forms.View.Details
        '
        'colOnOff
        '
        Me.colOnOff.DisplayIndex = 0
        Me.colOnOff.Text = "Ein/Aus"
        '
        'colShowIcon
        '
        Me.colShowIcon.DisplayIndex = 1
        Me.colShowIcon.Text = "Icon anzeigen"
        Me.colShowIcon.Width = 83
        '
        'colName
        '
        Me.colName.DisplayIndex = 2
        Me.colName.Text = "Name"
        Me.colName.Width = 105
        '
        'colIcon
        '
        Me.colIcon.DisplayIndex = 3
        Me.colIcon.Text = "Icon"
        Me.colIcon.Width = 42
        '
        'colIconShortText
        '
        Me.colIconShortText.DisplayIndex = 4
        Me.colIconShortText.Text = "Kurztext"
        '
        'colDesc
        '
        Me.colDesc.DisplayIndex = 5
        Me.colDesc.Text = "Beschreibung"
        Me.colDesc.Width = 209
        '
        'colGroup
        '
        Me.colGroup.DisplayIndex = 6
        Me.colGroup.Text = "Gruppe"
        '
        'cmdEdit
        '
        Me.cmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEdit.Enabled = False
        Me.cmdEdit.Location = New System.Drawing.Point(581, 35)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(100, 23)
        Me.cmdEdit.TabIndex = 7
        Me.cmdEdit.Text = "Bearbeiten..."
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Enabled = False
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(581, 64)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(100, 23)
        Me.cmdDelete.TabIndex = 7
        Me.cmdDelete.Text = "Löschen"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdOnOff
        '
        Me.cmdOnOff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOnOff.Enabled = False
        Me.cmdOnOff.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOnOff.ImageKey = "OnOff"
        Me.cmdOnOff.ImageList = Me.imgWide
        Me.cmdOnOff.Location = New System.Drawing.Point(581, 157)
        Me.cmdOnOff.Name = "cmdOnOff"
        Me.cmdOnOff.Size = New System.Drawing.Size(100, 23)
        Me.cmdOnOff.TabIndex = 7
        Me.cmdOnOff.Text = "   " &
    "   Ein/Aus"
        Me.cmdOnOff.UseVisualStyleBackColor = True
        '
        'imgWide
        '
        Me.imgWide.ImageStream = CType(resources.GetObject("imgWide.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgWide.TransparentColor = System.Drawing.Color.White
        Me.imgWide.Images.SetKeyName(0, "OnOff")
        '
        'cmdShowIcon
        '
        Me.cmdShowIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdShowIcon.Enabled = False
        Me.cmdShowIcon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdShowIcon.ImageKey = "Show"
        Me.cmdShowIcon.ImageList = Me.imgLayer
        Me.cmdShowIcon.Location = New System.Drawing.Point(581, 186)
        Me.cmdShowIcon.Name = "cmdShowIcon"
        Me.cmdShowIcon.Size = New System.Drawing.Size(100, 23)
        Me.cmdShowIcon.TabIndex = 7
        Me.cmdShowIcon.Text = "  Icon anz" &
    "eigen"
        Me.cmdShowIcon.UseVisualStyleBackColor = True
        '
        'cmdIcon
        '
        Me.cmdIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdIcon.Enabled = False
        Me.cmdIcon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdIcon.Location = New System.Drawing.Point(581, 215)
        Me.cmdIcon.Name = "cmdIcon"
        Me.cmdIcon.Size = New System.Drawing.Size(100, 23)
        Me.cmdIcon.TabIndex = 7
        Me.cmdIcon.Text = "Icon..."
        Me.cmdIcon.UseVisualStyleBackColor = True
        '
        'cmdDeleteIcon
        '
        Me.cmdDeleteIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDeleteIcon.Enabled = False
        Me.cmdDeleteIcon.Image = CType(resources.GetObject("cmdDeleteIcon.Image"), System.Drawing.Image)
        Me.cmdDeleteIcon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDeleteIcon.Location = New System.Drawing.Point(581, 244)
        Me.cmdDeleteIcon.Name = "cmdDeleteIcon"
        Me.cmdDeleteIcon.Size = New System.Drawing.Size(100, 23)
        Me.cmdDeleteIcon.TabIndex = 7
        Me.cmdDeleteIcon.Text = "  Icon l" &
    "öschen"
        Me.cmdDeleteIcon.UseVisualStyleBackColor = True
        '
        'tcLayer
        '
        Me.tcLayer.Anchor = CType(((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.tcLayer.Controls.Add(Me.tbLayerSettings)
        Me.tcLayer.Controls.Add(Me.tpGroups)
        Me.tcLayer.Location = New System.Drawing.Point(0, 0)
        Me.tcLayer.Name = "tcLayer"
        Me.tcLayer.SelectedIndex = 0
        Me.tcLayer.Size = New System.Drawing.Size(693, 296)
        Me.tcLayer.TabIndex = 13
        '
        'tbLayerSettings
        '
        Me.tbLayerSettings.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.tbLayerSettings.Controls.Add(Me.cmdNew)
        Me.tbLayerSettings.Controls.Add(Me.lstLayerSettings)
        Me.tbLayerSettings.Controls.Add(Me.cmdEdit)
        Me.tbLayerSettings.Controls.Add(Me.cmdDelete)
        Me.tbLayerSettings.Controls.Add(Me.cmdIcon)
        Me.tbLayerSettings.Controls.Add(Me.cmdOnOff)
        Me.tbLayerSettings.Controls.Add(Me.cmdDeleteIcon)
        Me.tbLayerSettings.Controls.Add(Me.cmdShowIcon)
        Me.tbLayerSettings.Location = New System.Drawing.Point(4, 22)
        Me.tbLayerSettings.Name = "tbLayerSettings"
        Me.tbLayerSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.tbLayerSettings.Size = New System.Drawing.Size(685, 270)
        Me.tbLayerSettings.TabIndex = 0
        Me.tbLayerSettings.Text = "Layerschaltungen"
        '
        'tpGroups
        '
        Me.tpGroups.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.tpGroups.Controls.Add(Me.cmdGroupnew)
        Me.tpGroups.Controls.Add(Me.cmdGroupEdit)
        Me.tpGroups.Controls.Add(Me.cmdGroupDelete)
        Me.tpGroups.Controls.Add(Me.cmdGroupIcon)
        Me.tpGroups.Controls.Add(Me.cmdGroupOnOff)
        Me.tpGroups.Controls.Add(Me.cmdGroupDeleteIcon)
        Me.tpGroups.Controls.Add(Me.cmdGroupShowIcon)
        Me.tpGroups.Controls.Add(Me.lstGroups)
        Me.tpGroups.Location = New System.Drawing.Point(4, 22)
        Me.tpGroups.Name = "tpGroups"
        Me.tpGroups.Padding = New System.Windows.Forms.Padding(3)
        Me.tpGroups.Size = New System.Drawing.Size(685, 270)
        Me.tpGroups.TabIndex = 1
        Me.tpGroups.Text = "Gruppen"
        '
        'cmdGroupnew
        '
        Me.cmdGroupnew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroupnew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGroupnew.ImageKey = "New"
        Me.cmdGroupnew.ImageList = Me.imgLayer
        Me.cmdGroupnew.Location = New System.Drawing.Point(581, 6)
        Me.cmdGroupnew.Name = "cmdGroupnew"
        Me.cmdGroupnew.Size = New System.Drawing.Size(100, 23)
        Me.cmdGroupnew.TabIndex = 13
        Me.cmdGroupnew.Text = "Neu"
        Me.cmdGroupnew.UseVisualStyleBackColor = True
        '
        'cmdGroupEdit
        '
        Me.cmdGroupEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroupEdit.Enabled = False
        Me.cmdGroupEdit.Location = New System.Drawing.Point(581, 35)
        Me.cmdGroupEdit.Name = "cmdGroupEdit"
        Me.cmdGroupEdit.Size = New System.Drawing.Size(100, 23)
        Me.cmdGroupEdit.TabIndex = 15
        Me.cmdGroupEdit.Text = "Bearbeiten..."
        Me.cmdGroupEdit.UseVisualStyleBackColor = True
        '
        'cmdGroupDelete
        '
        Me.cmdGroupDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroupDelete.Enabled = False
        Me.cmdGroupDelete.Image = CType(resources.GetObject("cmdGroupDelete.Image"), System.Drawing.Image)
        Me.cmdGroupDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGroupDelete.Location = New System.Drawing.Point(581, 64)
        Me.cmdGroupDelete.Name = "cmdGroupDelete"
        Me.cmdGroupDelete.Size = New System.Drawing.Size(100, 23)
        Me.cmdGroupDelete.TabIndex = 16
        Me.cmdGroupDelete.Text = "Löschen"
        Me.cmdGroupDelete.UseVisualStyleBackColor = True
        '
        'cmdGroupIcon
        '
        Me.cmdGroupIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroupIcon.Enabled = False
        Me.cmdGroupIcon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGroupIcon.Location = New System.Drawing.Point(581, 215)
        Me.cmdGroupIcon.Name = "cmdGroupIcon"
        Me.cmdGroupIcon.Size = New System.Drawing.Size(100, 23)
        Me.cmdGroupIcon.TabIndex = 17
        Me.cmdGroupIcon.Text = "Icon..."
        Me.cmdGroupIcon.UseVisualStyleBackColor = True
        '
        'cmdGroupOnOff
        '
        Me.cmdGroupOnOff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroupOnOff.Enabled = False
        Me.cmdGroupOnOff.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGroupOnOff.ImageKey = "OnOff"
        Me.cmdGroupOnOff.ImageList = Me.imgWide
        Me.cmdGroupOnOff.Location = New System.Drawing.Point(581, 157)
        Me.cmdGroupOnOff.Name = "cmdGroupOnOff"
        Me.cmdGroupOnOff.Size = New System.Drawing.Size(100, 23)
        Me.cmdGroupOnOff.TabIndex = 18
        Me.cmdGroupOnOff.Text = "      Ein/Aus"
        Me.cmdGroupOnOff.UseVisualStyleBackColor = True
        '
        'cmdGroupDeleteIcon
        '
        Me.cmdGroupDeleteIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroupDeleteIcon.Enabled = False
        Me.cmdGroupDeleteIcon.Image = CType(resources.GetObject("cmdGroupDeleteIcon.Image"), System.Drawing.Image)
        Me.cmdGroupDeleteIcon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGroupDeleteIcon.Location = New System.Drawing.Point(581, 244)
        Me.cmdGroupDeleteIcon.Name = "cmdGroupDeleteIcon"
        Me.cmdGroupDeleteIcon.Size = New System.Drawing.Size(100, 23)
        Me.cmdGroupDeleteIcon.TabIndex = 19
        Me.cmdGroupDeleteIcon.Text = "  Icon löschen"
        Me.cmdGroupDeleteIcon.UseVisualStyleBackColor = True
        '
        'cmdGroupShowIcon
        '
        Me.cmdGroupShowIcon.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdGroupShowIcon.Enabled = False
        Me.cmdGroupShowIcon.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdGroupShowIcon.ImageKey = "Show"
        Me.cmdGroupShowIcon.ImageList = Me.imgLayer
        Me.cmdGroupShowIcon.Location = New System.Drawing.Point(581, 186)
        Me.cmdGroupShowIcon.Name = "cmdGroupShowIcon"
        Me.cmdGroupShowIcon.Size = New System.Drawing.Size(100, 23)
        Me.cmdGroupShowIcon.TabIndex = 20
        Me.cmdGroupShowIcon.Text = "  Icon anzeigen"
        Me.cmdGroupShowIcon.UseVisualStyleBackColor = True
        '
        'lstGroups
        '
        Me.lstGroups.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colGroupOnOff, Me.colGroupShowIcon, Me.colGroupName, Me.colGroupIcon, Me.colGroupIconShortText, Me.colGroupDesc})
        Me.lstGroups.FullRowSelect = True
        Me.lstGroups.HideSelection = False
        Me.lstGroups.LabelEdit = True
        Me.lstGroups.LargeImageList = Me.imgLayer
        Me.lstGroups.Location = New System.Drawing.Point(5, 5)
        Me.lstGroups.Name = "lstGroups"
        Me.lstGroups.OwnerDraw = True
        Me.lstGroups.Size = New System.Drawing.Size(570, 262)
        Me.lstGroups.SmallImageList = Me.imgLayer
        Me.lstGroups.StateImageList = Me.imgLayer
        Me.lstGroups.TabIndex = 11
        Me.lstGroups.UseCompatibleStateImageBehavior = False
        Me.lstGroups.View = System.Windows.Forms.View.Details
        '
        'colGroupOnOff
        '
        Me.colGroupOnOff.Text = "Ein/Aus"
        '
        'colGroupShowIcon
        '
        Me.colGroupShowIcon.Text = "Icon anzeigen"
        Me.colGroupShowIcon.Width = 83
        '
        'colGroupName
        '
        Me.colGroupName.Text = "Name"
        Me.colGroupName.Width = 105
        '
        'colGroupIcon
        '
        Me.colGroupIcon.Text = "Icon"
        Me.colGroupIcon.Width = 42
        '
        'colGroupIconShortText
        '
        Me.colGroupIconShortText.Text = "Kurztext"
        '
        'colGroupDesc
        '
        Me.colGroupDesc.Text = "Beschreibung"
        Me.colGroupDesc.Width = 210
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.Image = CType(resources.GetObject("cmdSave.Image"), System.Drawing.Image)
        Me.cmdSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdSave.Location = New System.Drawing.Point(479, 302)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(100, 23)
        Me.cmdSave.TabIndex = 14
        Me.cmdSave.Text = "    Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(585, 302)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 23)
        Me.cmdClose.TabIndex = 13
        Me.cmdClose.Text = "  Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'FLayerSettings
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = TORTERIO.TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(692, 328)
        Me.Controls.Add(Me.cmdClose)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.tcLayer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLayerSettings"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Layerschaltungen"
        Me.tcLayer.ResumeLayout(False)
        Me.tbLayerSettings.ResumeLayout(False)
        Me.tpGroups.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents lstLayerSettings As System.Windows.Forms.ListView
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdOnOff As System.Windows.Forms.Button
    Friend WithEvents colOnOff As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgLayer As System.Windows.Forms.ImageList
    Friend WithEvents colShowIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents colIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdShowIcon As System.Windows.Forms.Button
    Friend WithEvents cmdIcon As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteIcon As System.Windows.Forms.Button
    Friend WithEvents colIconShortText As System.Windows.Forms.ColumnHeader
    Friend WithEvents imgWide As System.Windows.Forms.ImageList
    Friend WithEvents tcLayer As System.Windows.Forms.TabControl
    Friend WithEvents tbLayerSettings As System.Windows.Forms.TabPage
    Friend WithEvents tpGroups As System.Windows.Forms.TabPage
    Friend WithEvents lstGroups As System.Windows.Forms.ListView
    Friend WithEvents colGroupOnOff As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroupShowIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroupName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroupIcon As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroupIconShortText As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroupDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdGroupnew As System.Windows.Forms.Button
    Friend WithEvents cmdGroupEdit As System.Windows.Forms.Button
    Friend WithEvents cmdGroupDelete As System.Windows.Forms.Button
    Friend WithEvents cmdGroupIcon As System.Windows.Forms.Button
    Friend WithEvents cmdGroupOnOff As System.Windows.Forms.Button
    Friend WithEvents cmdGroupDeleteIcon As System.Windows.Forms.Button
    Friend WithEvents cmdGroupShowIcon As System.Windows.Forms.Button
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents colGroup As System.Windows.Forms.ColumnHeader

End Class
