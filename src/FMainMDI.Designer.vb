Partial Class FMainMDI
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.toolTipMain = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuMain = New System.Windows.Forms.MenuStrip()
        Me.DateiToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnsichtToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveXMLDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReload = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLoadMapAustria = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuProfileSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProfilbackupLadenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPlanDarstellung = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLayerSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ELDATIAViewToWEBStarten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowPfadUserprofile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuShowPfadTemp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuCloseELDATIAView = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSaveProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLockProfile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuViewerDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProjectDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExplorerDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPropertyDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFileLinksDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuThemeConfigDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDWFLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLayerDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConfigDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPluginDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfilesDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTermineDoc = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInfoPanel = New System.Windows.Forms.ToolStripMenuItem()
        Me.tssFirstSpliiter = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuDockFenster = New System.Windows.Forms.ToolStripMenuItem()
        Me.VollbildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuToolbars = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSTSMain = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolStandard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolWindows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolNavigation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolTermine = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuToolProfiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuResetToolbarPos = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.unternehmensRichtlinien = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmSendLoggFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuAdmin = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolContainerMain = New System.Windows.Forms.ToolStripContainer()
        Me.dockpanMain = New WeifenLuo.WinFormsUI.Docking.DockPanel()
        Me.stsMain = New System.Windows.Forms.StatusStrip()
        Me.tlblAppVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblSpacer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblcopyright = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblUserInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tlblCustomerInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.mnuMain.SuspendLayout()
        Me.toolContainerMain.ContentPanel.SuspendLayout()
        Me.toolContainerMain.SuspendLayout()
        Me.stsMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuMain
        '
        Me.mnuMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.mnuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DateiToolStripMenuItem, Me.AnsichtToolStripMenuItem, Me.ToolStripMenuItem2})
        Me.mnuMain.Location = New System.Drawing.Point(0, 0)
        Me.mnuMain.Name = "mnuMain"
        Me.mnuMain.Size = New System.Drawing.Size(1008, 24)
        Me.mnuMain.TabIndex = 0
        '
        'DateiToolStripMenuItem
        '
        Me.DateiToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpenFile, Me.mnuSaveXMLDoc, Me.mnuReload, Me.mnuLoadMapAustria, Me.ToolStripSeparator1, Me.mnuProfileSelect, Me.ProfilbackupLadenToolStripMenuItem, Me.mnuPlanDarstellung, Me.mnuLayerSettings, Me.ToolStripSeparator2, Me.ELDATIAViewToWEBStarten, Me.mnuShowPfadUserprofile, Me.mnuShowPfadTemp, Me.ToolStripSeparator9, Me.mnuCloseELDATIAView})
        Me.DateiToolStripMenuItem.Name = "DateiToolStripMenuItem"
        Me.DateiToolStripMenuItem.Text = "Datei"
        '
        'AnsichtToolStripMenuItem
        '
        Me.AnsichtToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewerDoc, Me.mnuProjectDoc, Me.mnuExplorerDoc, Me.mnuPropertyDoc, Me.mnuFileLinksDoc, Me.mnuThemeConfigDoc, Me.mnuDWFLayer, Me.mnuLayerDoc, Me.mnuConfigDoc, Me.mnuPluginDoc, Me.mnuProfilesDoc, Me.mnuTermineDoc, Me.mnuInfoPanel, Me.tssFirstSpliiter, Me.mnuDockFenster, Me.VollbildToolStripMenuItem, Me.ToolStripSeparator11, Me.mnuToolbars, Me.mnuSTSMain})
        Me.AnsichtToolStripMenuItem.Name = "AnsichtToolStripMenuItem"
        Me.AnsichtToolStripMenuItem.Text = "Ansicht"
        Me.AnsichtToolStripMenuItem.Visible = False
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmHelp, Me.unternehmensRichtlinien, Me.tsmSendLoggFile, Me.ToolStripSeparator10, Me.mnuAdmin})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "?"
        '
        'mnuOpenFile
        '
        Me.mnuOpenFile.Name = "mnuOpenFile"
        Me.mnuOpenFile.Text = "Datei öffnen..."
        Me.mnuOpenFile.Visible = False
        '
        'mnuSaveXMLDoc
        '
        Me.mnuSaveXMLDoc.Name = "mnuSaveXMLDoc"
        Me.mnuSaveXMLDoc.Text = "Speichern"
        '
        'mnuReload
        '
        Me.mnuReload.Name = "mnuReload"
        Me.mnuReload.Text = "Neu laden"
        '
        'mnuLoadMapAustria
        '
        Me.mnuLoadMapAustria.Name = "mnuLoadMapAustria"
        Me.mnuLoadMapAustria.Text = "Österreichkarte laden"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'mnuProfileSelect
        '
        Me.mnuProfileSelect.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuSaveProfile, Me.mnuLockProfile, Me.ToolStripSeparator3})
        Me.mnuProfileSelect.Name = "mnuProfileSelect"
        Me.mnuProfileSelect.Text = "Profil wählen"
        '
        'ProfilbackupLadenToolStripMenuItem
        '
        Me.ProfilbackupLadenToolStripMenuItem.Name = "ProfilbackupLadenToolStripMenuItem"
        Me.ProfilbackupLadenToolStripMenuItem.Text = "Profilsicherung laden"
        '
        'mnuPlanDarstellung
        '
        Me.mnuPlanDarstellung.Name = "mnuPlanDarstellung"
        Me.mnuPlanDarstellung.Text = "Plandarstellungen"
        '
        'mnuLayerSettings
        '
        Me.mnuLayerSettings.Name = "mnuLayerSettings"
        Me.mnuLayerSettings.Text = "Layerschaltungen"
        Me.mnuLayerSettings.Visible = False
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        '
        'ELDATIAViewToWEBStarten
        '
        Me.ELDATIAViewToWEBStarten.Name = "ELDATIAViewToWEBStarten"
        Me.ELDATIAViewToWEBStarten.Text = "Im Web öffnen"
        '
        'mnuShowPfadUserprofile
        '
        Me.mnuShowPfadUserprofile.Name = "mnuShowPfadUserprofile"
        Me.mnuShowPfadUserprofile.Text = "Benutzerprofil anzeigen"
        '
        'mnuShowPfadTemp
        '
        Me.mnuShowPfadTemp.Name = "mnuShowPfadTemp"
        Me.mnuShowPfadTemp.Text = "Temp-Ordner anzeigen"
        Me.mnuShowPfadTemp.Visible = False
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        '
        'mnuCloseELDATIAView
        '
        Me.mnuCloseELDATIAView.Name = "mnuCloseELDATIAView"
        Me.mnuCloseELDATIAView.Text = "Beenden"
        '
        'mnuSaveProfile
        '
        Me.mnuSaveProfile.Name = "mnuSaveProfile"
        Me.mnuSaveProfile.Text = "Profil speichern"
        Me.mnuSaveProfile.Visible = False
        '
        'mnuLockProfile
        '
        Me.mnuLockProfile.CheckOnClick = True
        Me.mnuLockProfile.Name = "mnuLockProfile"
        Me.mnuLockProfile.Text = "Profil sperren"
        Me.mnuLockProfile.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Visible = False
        '
        'mnuViewerDoc
        '
        Me.mnuViewerDoc.Name = "mnuViewerDoc"
        Me.mnuViewerDoc.Text = "Grafik"
        '
        'mnuProjectDoc
        '
        Me.mnuProjectDoc.Name = "mnuProjectDoc"
        Me.mnuProjectDoc.Text = "Projekte"
        '
        'mnuExplorerDoc
        '
        Me.mnuExplorerDoc.Name = "mnuExplorerDoc"
        Me.mnuExplorerDoc.Text = "Explorer"
        '
        'mnuPropertyDoc
        '
        Me.mnuPropertyDoc.Name = "mnuPropertyDoc"
        Me.mnuPropertyDoc.Text = "Eigenschaften"
        '
        'mnuFileLinksDoc
        '
        Me.mnuFileLinksDoc.Name = "mnuFileLinksDoc"
        Me.mnuFileLinksDoc.Text = "Dateiverknüpfungen"
        '
        'mnuThemeConfigDoc
        '
        Me.mnuThemeConfigDoc.Name = "mnuThemeConfigDoc"
        Me.mnuThemeConfigDoc.Text = "Themenverwaltung"
        '
        'mnuDWFLayer
        '
        Me.mnuDWFLayer.Name = "mnuDWFLayer"
        Me.mnuDWFLayer.Text = "DWF-Layer"
        '
        'mnuLayerDoc
        '
        Me.mnuLayerDoc.Name = "mnuLayerDoc"
        Me.mnuLayerDoc.Text = "Layer"
        '
        'mnuConfigDoc
        '
        Me.mnuConfigDoc.Name = "mnuConfigDoc"
        Me.mnuConfigDoc.Text = "Konfiguration"
        '
        'mnuPluginDoc
        '
        Me.mnuPluginDoc.Name = "mnuPluginDoc"
        Me.mnuPluginDoc.Text = "Erweiterungen"
        '
        'mnuProfilesDoc
        '
        Me.mnuProfilesDoc.Name = "mnuProfilesDoc"
        Me.mnuProfilesDoc.Text = "Profile"
        '
        'mnuTermineDoc
        '
        Me.mnuTermineDoc.Name = "mnuTermineDoc"
        Me.mnuTermineDoc.Text = "Termine"
        '
        'mnuInfoPanel
        '
        Me.mnuInfoPanel.Name = "mnuInfoPanel"
        Me.mnuInfoPanel.Text = "Info Bereich"
        '
        'tssFirstSpliiter
        '
        Me.tssFirstSpliiter.Name = "tssFirstSpliiter"
        '
        'mnuDockFenster
        '
        Me.mnuDockFenster.Name = "mnuDockFenster"
        Me.mnuDockFenster.Text = "Alle Fenster andocken"
        '
        'VollbildToolStripMenuItem
        '
        Me.VollbildToolStripMenuItem.Name = "VollbildToolStripMenuItem"
        Me.VollbildToolStripMenuItem.Text = "Vollbild"
        Me.VollbildToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F11
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        '
        'mnuToolbars
        '
        Me.mnuToolbars.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuToolStandard, Me.mnuToolWindows, Me.mnuToolNavigation, Me.mnuToolReports, Me.mnuToolTermine, Me.mnuToolPrint, Me.mnuToolProfiles, Me.ToolStripSeparator5, Me.mnuResetToolbarPos})
        Me.mnuToolbars.Name = "mnuToolbars"
        Me.mnuToolbars.Text = "Symbolleisten"
        '
        'mnuSTSMain
        '
        Me.mnuSTSMain.Name = "mnuSTSMain"
        Me.mnuSTSMain.Text = "Statusleiste"
        '
        'mnuToolStandard
        '
        Me.mnuToolStandard.Name = "mnuToolStandard"
        Me.mnuToolStandard.Text = "Standard"
        '
        'mnuToolWindows
        '
        Me.mnuToolWindows.Name = "mnuToolWindows"
        Me.mnuToolWindows.Text = "Fenster"
        '
        'mnuToolNavigation
        '
        Me.mnuToolNavigation.Name = "mnuToolNavigation"
        Me.mnuToolNavigation.Text = "Navigation"
        '
        'mnuToolReports
        '
        Me.mnuToolReports.Name = "mnuToolReports"
        Me.mnuToolReports.Text = "Berichte"
        '
        'mnuToolTermine
        '
        Me.mnuToolTermine.Name = "mnuToolTermine"
        Me.mnuToolTermine.Text = "Termine"
        '
        'mnuToolPrint
        '
        Me.mnuToolPrint.Name = "mnuToolPrint"
        Me.mnuToolPrint.Text = "Drucken"
        '
        'mnuToolProfiles
        '
        Me.mnuToolProfiles.Name = "mnuToolProfiles"
        Me.mnuToolProfiles.Text = "Profile"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        '
        'mnuResetToolbarPos
        '
        Me.mnuResetToolbarPos.Name = "mnuResetToolbarPos"
        Me.mnuResetToolbarPos.Text = "Symbolleisten zurücksetzen"
        '
        'tsmHelp
        '
        Me.tsmHelp.Name = "tsmHelp"
        Me.tsmHelp.Text = "Hilfe"
        '
        'unternehmensRichtlinien
        '
        Me.unternehmensRichtlinien.Name = "unternehmensRichtlinien"
        Me.unternehmensRichtlinien.Text = "Unternehmensrichtlinien"
        '
        'tsmSendLoggFile
        '
        Me.tsmSendLoggFile.Name = "tsmSendLoggFile"
        Me.tsmSendLoggFile.Text = "Protokolldatei senden"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        '
        'mnuAdmin
        '
        Me.mnuAdmin.Name = "mnuAdmin"
        Me.mnuAdmin.Text = "Administrator"
        '
        'toolContainerMain
        '
        '
        'toolContainerMain.ContentPanel
        '
        Me.toolContainerMain.ContentPanel.Controls.Add(Me.dockpanMain)
        Me.toolContainerMain.ContentPanel.Size = New System.Drawing.Size(1008, 659)
        Me.toolContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.toolContainerMain.Location = New System.Drawing.Point(0, 24)
        Me.toolContainerMain.Name = "toolContainerMain"
        Me.toolContainerMain.Size = New System.Drawing.Size(1008, 684)
        Me.toolContainerMain.TabIndex = 1
        Me.toolContainerMain.Text = "toolContainerMain"
        '
        'dockpanMain
        '
        Me.dockpanMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dockpanMain.DocumentStyle = WeifenLuo.WinFormsUI.Docking.DocumentStyle.DockingWindow
        Me.dockpanMain.Location = New System.Drawing.Point(0, 0)
        Me.dockpanMain.Name = "dockpanMain"
        Me.dockpanMain.Size = New System.Drawing.Size(1008, 659)
        Me.dockpanMain.TabIndex = 0
        '
        'stsMain
        '
        Me.stsMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tlblAppVersion, Me.tlblSpacer, Me.tlblcopyright, Me.tlblUserInfo, Me.tlblCustomerInfo})
        Me.stsMain.Location = New System.Drawing.Point(0, 708)
        Me.stsMain.Name = "stsMain"
        Me.stsMain.Size = New System.Drawing.Size(1008, 22)
        Me.stsMain.TabIndex = 2
        '
        'tlblAppVersion
        '
        Me.tlblAppVersion.Name = "tlblAppVersion"
        '
        'tlblSpacer
        '
        Me.tlblSpacer.AutoSize = False
        Me.tlblSpacer.Size = New System.Drawing.Size(500, 17)
        Me.tlblSpacer.Name = "tlblSpacer"
        '
        'tlblcopyright
        '
        Me.tlblcopyright.Name = "tlblcopyright"
        '
        'tlblUserInfo
        '
        Me.tlblUserInfo.Name = "tlblUserInfo"
        '
        'tlblCustomerInfo
        '
        Me.tlblCustomerInfo.Name = "tlblCustomerInfo"
        '
        'FMainMDI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1008, 730)
        Me.Controls.Add(Me.toolContainerMain)
        Me.Controls.Add(Me.stsMain)
        Me.Controls.Add(Me.mnuMain)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.mnuMain
        Me.Name = "FMainMDI"
        Me.Text = "TORTERIO"
        Me.mnuMain.ResumeLayout(False)
        Me.mnuMain.PerformLayout()
        Me.toolContainerMain.ContentPanel.ResumeLayout(False)
        Me.toolContainerMain.ResumeLayout(False)
        Me.toolContainerMain.PerformLayout()
        Me.stsMain.ResumeLayout(False)
        Me.stsMain.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ProfilbackupLadenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolTipMain As System.Windows.Forms.ToolTip
    Friend WithEvents ELDATIAViewToWEBStarten As System.Windows.Forms.ToolStripMenuItem
End Class
