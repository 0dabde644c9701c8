<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FPlanDarstellung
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FPlanDarstellung))
        Me.imgLayer = New System.Windows.Forms.ImageList(Me.components)
        Me.imgWide = New System.Windows.Forms.ImageList(Me.components)
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.lstPlanDarstellung = New TORTERIO_ListView()
        Me.colActive = New System.Windows.Forms.ColumnHeader()
        Me.colName = New System.Windows.Forms.ColumnHeader()
        Me.colDisplayText = New System.Windows.Forms.ColumnHeader()
        Me.colDesc = New System.Windows.Forms.ColumnHeader()
        Me.colGroup = New System.Windows.Forms.ColumnHeader()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdOnOff = New System.Windows.Forms.Button()
        Me.ColCreator = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'imgLayer
        '
        Me.imgLayer.ImageStream = CType(resources.GetObject("imgLayer.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgLayer.TransparentColor = System.Drawing.Color.White
        Me.imgLayer.Images.SetKeyName(0, "on")
        Me.imgLayer.Images.SetKeyName(1, "off")
        Me.imgLayer.Images.SetKeyName(2, "checked")
        Me.imgLayer.Images.SetKeyName(3, "Show")
        Me.imgLayer.Images.SetKeyName(4, "New")
        '
        'imgWide
        '
        Me.imgWide.ImageStream = CType(resources.GetObject("imgWide.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgWide.TransparentColor = System.Drawing.Color.White
        Me.imgWide.Images.SetKeyName(0, "OnOff")
        '
        'cmdClose
        '
        Me.cmdClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdClose.Location = New System.Drawing.Point(588, 293)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Size = New System.Drawing.Size(100, 23)
        Me.cmdClose.TabIndex = 5
        Me.cmdClose.Text = "  Schließen"
        Me.cmdClose.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdNew.ImageKey = "New"
        Me.cmdNew.ImageList = Me.imgLayer
        Me.cmdNew.Location = New System.Drawing.Point(588, 13)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(100, 23)
        Me.cmdNew.TabIndex = 1
        Me.cmdNew.Text = "Neu"
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'lstPlanDarstellung
        '
        Me.lstPlanDarstellung.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstPlanDarstellung.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colActive, Me.colName, Me.colDisplayText, Me.colDesc, Me.colGroup, Me.ColCreator})
        Me.lstPlanDarstellung.FullRowSelect = True
        Me.lstPlanDarstellung.HideSelection = False
        Me.lstPlanDarstellung.LargeImageList = Me.imgLayer
        Me.lstPlanDarstellung.Location = New System.Drawing.Point(12, 12)
        Me.lstPlanDarstellung.MultiSelect = False
        Me.lstPlanDarstellung.Name = "lstPlanDarstellung"
        Me.lstPlanDarstellung.Size = New System.Drawing.Size(570, 304)
        Me.lstPlanDarstellung.SmallImageList = Me.imgLayer
        Me.lstPlanDarstellung.StateImageList = Me.imgLayer
        Me.lstPlanDarstellung.TabIndex = 0
        Me.lstPlanDarstellung.UseCompatibleStateImageBehavior = False
        Me.lstPlanDarstellung.View = System.Windows.Forms.View.Details
        '
        'colActive
        '
        Me.colActive.Text = "Aktiv"
        Me.colActive.Width = 40
        '
        'colName
        '
        Me.colName.Text = "Name"
        Me.colName.Width = 105
        '
        'colDisplayText
        '
        Me.colDisplayText.Text = "Kurztext"
        '
        'colDesc
        '
        Me.colDesc.Text = "Beschreibung"
        Me.colDesc.Width = 209
        '
        'colGroup
        '
        Me.colGroup.Text = "Gruppe"
        '
        'cmdEdit
        '
        Me.cmdEdit.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdEdit.Location = New System.Drawing.Point(588, 42)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(100, 23)
        Me.cmdEdit.TabIndex = 2
        Me.cmdEdit.Text = "Bearbeiten..."
        Me.cmdEdit.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
        Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdDelete.Location = New System.Drawing.Point(588, 71)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(100, 23)
        Me.cmdDelete.TabIndex = 3
        Me.cmdDelete.Text = "Löschen"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdOnOff
        '
        Me.cmdOnOff.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOnOff.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdOnOff.ImageKey = "OnOff"
        Me.cmdOnOff.ImageList = Me.imgWide
        Me.cmdOnOff.Location = New System.Drawing.Point(588, 100)
        Me.cmdOnOff.Name = "cmdOnOff"
        Me.cmdOnOff.Size = New System.Drawing.Size(100, 23)
        Me.cmdOnOff.TabIndex = 4
        Me.cmdOnOff.Text = "         Aktivieren"
        Me.cmdOnOff.UseVisualStyleBackColor = True
        '
        'ColCreator
        '
        Me.ColCreator.Text = "Ersteller"
        Me.ColCreator.Width = 100
        '
        'FPlanDarstellung
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
        Me.ClientSize = New System.Drawing.Size(692, 328)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.lstPlanDarstellung)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdOnOff)
        Me.Controls.Add(Me.cmdClose)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FPlanDarstellung"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plandarstellung"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imgLayer As System.Windows.Forms.ImageList
    Friend WithEvents imgWide As System.Windows.Forms.ImageList
    Friend WithEvents cmdClose As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents lstPlanDarstellung As System.Windows.Forms.ListView
    Friend WithEvents colActive As System.Windows.Forms.ColumnHeader
    Friend WithEvents colName As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDisplayText As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDesc As System.Windows.Forms.ColumnHeader
    Friend WithEvents colGroup As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdIcon As System.Windows.Forms.Button
    Friend WithEvents cmdOnOff As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteIcon As System.Windows.Forms.Button
    Friend WithEvents cmdShowIcon As System.Windows.Forms.Button
    Friend WithEvents ColCreator As System.Windows.Forms.ColumnHeader
End Class
