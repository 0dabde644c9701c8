<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProfilesDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProfilesDoc))
        Me.cmdSetCurrent = New System.Windows.Forms.Button()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdRename = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblProfile = New System.Windows.Forms.Label()
        Me.lstProfilesNew = New TORTERIO_ListView()
        Me.imgProfiles = New System.Windows.Forms.ImageList(Me.components)
        Me.chkFixed = New System.Windows.Forms.CheckBox()
        Me.cmdSaveNow = New System.Windows.Forms.Button()
        Me.cmdSaveAsStd = New System.Windows.Forms.Button()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.hlpButton = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdSetCurrent
        '
        Me.cmdSetCurrent.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSetCurrent.Location = New System.Drawing.Point(453, 34)
        Me.cmdSetCurrent.Name = "cmdSetCurrent"
        Me.cmdSetCurrent.Size = New System.Drawing.Size(102, 24)
        Me.cmdSetCurrent.TabIndex = 1
        Me.cmdSetCurrent.Text = "Aktuell setzen"
        Me.cmdSetCurrent.UseVisualStyleBackColor = True
        '
        'cmdNew
        '
        Me.cmdNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdNew.Location = New System.Drawing.Point(453, 64)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(102, 24)
        Me.cmdNew.TabIndex = 2
        Me.cmdNew.Text = "Neu..."
        Me.cmdNew.UseVisualStyleBackColor = True
        '
        'cmdRename
        '
        Me.cmdRename.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdRename.Enabled = False
        Me.cmdRename.Location = New System.Drawing.Point(453, 94)
        Me.cmdRename.Name = "cmdRename"
        Me.cmdRename.Size = New System.Drawing.Size(102, 24)
        Me.cmdRename.TabIndex = 3
        Me.cmdRename.Text = "Umbenennen"
        Me.cmdRename.UseVisualStyleBackColor = True
        '
        'cmdDelete
        '
        Me.cmdDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdDelete.Location = New System.Drawing.Point(453, 124)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(102, 24)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "Löschen"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Aktuelles Profil:"
        '
        'lblProfile
        '
        Me.lblProfile.AutoSize = True
        Me.lblProfile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProfile.Location = New System.Drawing.Point(97, 9)
        Me.lblProfile.Name = "lblProfile"
        Me.lblProfile.Size = New System.Drawing.Size(43, 14)
        Me.lblProfile.TabIndex = 6
        Me.lblProfile.Text = "Label2"
        '
        'lstProfilesNew
        '
        Me.lstProfilesNew.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpProvider1.SetHelpKeyword(Me.lstProfilesNew, "add_profile")
        Me.HelpProvider1.SetHelpNavigator(Me.lstProfilesNew, System.Windows.Forms.HelpNavigator.Topic)
        Me.lstProfilesNew.HideSelection = False
        Me.lstProfilesNew.Location = New System.Drawing.Point(15, 34)
        Me.lstProfilesNew.MultiSelect = False
        Me.lstProfilesNew.Name = "lstProfilesNew"
        Me.HelpProvider1.SetShowHelp(Me.lstProfilesNew, True)
        Me.lstProfilesNew.Size = New System.Drawing.Size(432, 238)
        Me.lstProfilesNew.SmallImageList = Me.imgProfiles
        Me.lstProfilesNew.TabIndex = 7
        Me.lstProfilesNew.UseCompatibleStateImageBehavior = False
        Me.lstProfilesNew.View = System.Windows.Forms.View.List
        '
        'imgProfiles
        '
        Me.imgProfiles.ImageStream = CType(resources.GetObject("imgProfiles.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgProfiles.TransparentColor = System.Drawing.Color.Transparent
        Me.imgProfiles.Images.SetKeyName(0, "profiles")
        '
        'chkFixed
        '
        Me.chkFixed.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.chkFixed.AutoSize = True
        Me.chkFixed.Location = New System.Drawing.Point(453, 159)
        Me.chkFixed.Name = "chkFixed"
        Me.chkFixed.Size = New System.Drawing.Size(66, 17)
        Me.chkFixed.TabIndex = 8
        Me.chkFixed.Text = "Gesperrt"
        Me.chkFixed.UseVisualStyleBackColor = True
        Me.chkFixed.Visible = False
        '
        'cmdSaveNow
        '
        Me.cmdSaveNow.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveNow.Location = New System.Drawing.Point(453, 182)
        Me.cmdSaveNow.Name = "cmdSaveNow"
        Me.cmdSaveNow.Size = New System.Drawing.Size(102, 24)
        Me.cmdSaveNow.TabIndex = 4
        Me.cmdSaveNow.Text = "Speichern"
        Me.cmdSaveNow.UseVisualStyleBackColor = True
        Me.cmdSaveNow.Visible = False
        '
        'cmdSaveAsStd
        '
        Me.cmdSaveAsStd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveAsStd.Location = New System.Drawing.Point(453, 212)
        Me.cmdSaveAsStd.Name = "cmdSaveAsStd"
        Me.cmdSaveAsStd.Size = New System.Drawing.Size(102, 40)
        Me.cmdSaveAsStd.TabIndex = 9
        Me.cmdSaveAsStd.Text = "Speichern als Standard"
        Me.cmdSaveAsStd.UseVisualStyleBackColor = True
        Me.cmdSaveAsStd.Visible = False
        '
        'hlpButton
        '
        Me.hlpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hlpButton.Image = CType(resources.GetObject("hlpButton.Image"), System.Drawing.Image)
        Me.hlpButton.Location = New System.Drawing.Point(527, 4)
        Me.hlpButton.Name = "hlpButton"
        Me.hlpButton.Size = New System.Drawing.Size(31, 23)
        Me.hlpButton.TabIndex = 10
        Me.hlpButton.UseVisualStyleBackColor = True
        '
        'ProfilesDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(561, 281)
        Me.Controls.Add(Me.hlpButton)
        Me.Controls.Add(Me.cmdSaveAsStd)
        Me.Controls.Add(Me.chkFixed)
        Me.Controls.Add(Me.lstProfilesNew)
        Me.Controls.Add(Me.lblProfile)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdSaveNow)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdRename)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.cmdSetCurrent)
        Me.DockAreas = CType((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.HelpProvider1.SetHelpKeyword(Me, "profile_desc")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.Topic)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "ProfilesDoc"
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.TabText = "Profile"
        Me.Text = "Profile"
        Me.ToolTipText = "Profile"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSetCurrent As System.Windows.Forms.Button
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdRename As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblProfile As System.Windows.Forms.Label
    Friend WithEvents lstProfilesNew As System.Windows.Forms.ListView
    Friend WithEvents imgProfiles As System.Windows.Forms.ImageList
    Friend WithEvents chkFixed As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSaveNow As System.Windows.Forms.Button
    Friend WithEvents cmdSaveAsStd As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents hlpButton As System.Windows.Forms.Button
End Class
