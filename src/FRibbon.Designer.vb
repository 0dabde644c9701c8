<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class FRibbon
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRibbon))
        Me.ribMain = New System.Windows.Forms.Ribbon()
        Me.ribtabStart = New System.Windows.Forms.RibbonTab()
        Me.ribpanPlan = New System.Windows.Forms.RibbonPanel()
        Me.ribbtnOpen = New System.Windows.Forms.RibbonButton()
        Me.ribbtnSave = New System.Windows.Forms.RibbonButton()
        Me.ribbtnPlanReload = New System.Windows.Forms.RibbonButton()
        Me.ribpanSystem = New System.Windows.Forms.RibbonPanel()
        Me.RibbonButton10 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton11 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton12 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton13 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton14 = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel5 = New System.Windows.Forms.RibbonPanel()
        Me.RibbonButton1 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton2 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton3 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton4 = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel6 = New System.Windows.Forms.RibbonPanel()
        Me.RibbonButton15 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton16 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton17 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton18 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton19 = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel7 = New System.Windows.Forms.RibbonPanel()
        Me.ribtabGrafik = New System.Windows.Forms.RibbonTab()
        Me.RibbonPanel1 = New System.Windows.Forms.RibbonPanel()
        Me.RibbonButton20 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton21 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton22 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton23 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton24 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton25 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton26 = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel2 = New System.Windows.Forms.RibbonPanel()
        Me.RibbonButton27 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton28 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton29 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton30 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton31 = New System.Windows.Forms.RibbonButton()
        Me.RibbonPanel3 = New System.Windows.Forms.RibbonPanel()
        Me.RibbonButton32 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton33 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton34 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton35 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton36 = New System.Windows.Forms.RibbonButton()
        Me.cmbDisplayScale = New System.Windows.Forms.RibbonComboBox()
        Me.RibbonPanel4 = New System.Windows.Forms.RibbonPanel()
        Me.RibbonButton37 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton38 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton39 = New System.Windows.Forms.RibbonButton()
        Me.ribtabEbenen = New System.Windows.Forms.RibbonTab()
        Me.ribpanLayer = New System.Windows.Forms.RibbonPanel()
        Me.RibbonComboBox1 = New System.Windows.Forms.RibbonComboBox()
        Me.RibbonItemGroup1 = New System.Windows.Forms.RibbonItemGroup()
        Me.RibbonButton7 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton8 = New System.Windows.Forms.RibbonButton()
        Me.RibbonButton9 = New System.Windows.Forms.RibbonButton()
        Me.ribtabFLMAN = New System.Windows.Forms.RibbonTab()
        Me.SuspendLayout()
        '
        'ribMain
        '
        Me.ribMain.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.ribMain.Location = New System.Drawing.Point(0, 0)
        Me.ribMain.Minimized = False
        Me.ribMain.Name = "ribMain"
        '
        '
        '
        Me.ribMain.OrbDropDown.BorderRoundness = 8
        Me.ribMain.OrbDropDown.Location = New System.Drawing.Point(0, 0)
        Me.ribMain.OrbDropDown.Name = ""
        Me.ribMain.OrbDropDown.Size = New System.Drawing.Size(0, 72)
        Me.ribMain.OrbDropDown.TabIndex = 0
        Me.ribMain.OrbDropDown.Text = "Menü"
        Me.ribMain.OrbStyle = System.Windows.Forms.RibbonOrbStyle.Office_2013
        Me.ribMain.OrbText = "Menü"
        '
        '
        '
        Me.ribMain.QuickAccessToolbar.Visible = False
        Me.ribMain.RibbonTabFont = New System.Drawing.Font("Trebuchet MS", 9.0!)
        Me.ribMain.Size = New System.Drawing.Size(1259, 141)
        Me.ribMain.TabIndex = 0
        Me.ribMain.Tabs.Add(Me.ribtabStart)
        Me.ribMain.Tabs.Add(Me.ribtabGrafik)
        Me.ribMain.Tabs.Add(Me.ribtabEbenen)
        Me.ribMain.Tabs.Add(Me.ribtabFLMAN)
        Me.ribMain.TabsMargin = New System.Windows.Forms.Padding(5, 26, 20, 0)
        Me.ribMain.TabSpacing = 4
        Me.ribMain.Text = "Ribbon1"
        '
        'ribtabStart
        '
        Me.ribtabStart.Name = "ribtabStart"
        Me.ribtabStart.Panels.Add(Me.ribpanPlan)
        Me.ribtabStart.Panels.Add(Me.ribpanSystem)
        Me.ribtabStart.Panels.Add(Me.RibbonPanel5)
        Me.ribtabStart.Panels.Add(Me.RibbonPanel6)
        Me.ribtabStart.Panels.Add(Me.RibbonPanel7)
        Me.ribtabStart.Text = "Start"
        '
        'ribpanPlan
        '
        Me.ribpanPlan.Items.Add(Me.ribbtnOpen)
        Me.ribpanPlan.Items.Add(Me.ribbtnSave)
        Me.ribpanPlan.Items.Add(Me.ribbtnPlanReload)
        Me.ribpanPlan.Name = "ribpanPlan"
        Me.ribpanPlan.Text = "Plan"
        '
        'ribbtnOpen
        '
        Me.ribbtnOpen.Image = CType(resources.GetObject("ribbtnOpen.Image"), System.Drawing.Image)
        Me.ribbtnOpen.LargeImage = CType(resources.GetObject("ribbtnOpen.LargeImage"), System.Drawing.Image)
        Me.ribbtnOpen.Name = "ribbtnOpen"
        Me.ribbtnOpen.SmallImage = CType(resources.GetObject("ribbtnOpen.SmallImage"), System.Drawing.Image)
        Me.ribbtnOpen.Text = "Öffnen"
        '
        'ribbtnSave
        '
        Me.ribbtnSave.Image = CType(resources.GetObject("ribbtnSave.Image"), System.Drawing.Image)
        Me.ribbtnSave.LargeImage = CType(resources.GetObject("ribbtnSave.LargeImage"), System.Drawing.Image)
        Me.ribbtnSave.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribbtnSave.Name = "ribbtnSave"
        Me.ribbtnSave.SmallImage = CType(resources.GetObject("ribbtnSave.SmallImage"), System.Drawing.Image)
        Me.ribbtnSave.Text = "Speichern"
        '
        'ribbtnPlanReload
        '
        Me.ribbtnPlanReload.Image = CType(resources.GetObject("ribbtnPlanReload.Image"), System.Drawing.Image)
        Me.ribbtnPlanReload.LargeImage = CType(resources.GetObject("ribbtnPlanReload.LargeImage"), System.Drawing.Image)
        Me.ribbtnPlanReload.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.ribbtnPlanReload.Name = "ribbtnPlanReload"
        Me.ribbtnPlanReload.SmallImage = CType(resources.GetObject("ribbtnPlanReload.SmallImage"), System.Drawing.Image)
        Me.ribbtnPlanReload.Text = "Plan neu laden"
        '
        'ribpanSystem
        '
        Me.ribpanSystem.Items.Add(Me.RibbonButton10)
        Me.ribpanSystem.Items.Add(Me.RibbonButton11)
        Me.ribpanSystem.Items.Add(Me.RibbonButton12)
        Me.ribpanSystem.Items.Add(Me.RibbonButton13)
        Me.ribpanSystem.Items.Add(Me.RibbonButton14)
        Me.ribpanSystem.Name = "ribpanSystem"
        Me.ribpanSystem.Text = "System"
        '
        'RibbonButton10
        '
        Me.RibbonButton10.Image = CType(resources.GetObject("RibbonButton10.Image"), System.Drawing.Image)
        Me.RibbonButton10.LargeImage = CType(resources.GetObject("RibbonButton10.LargeImage"), System.Drawing.Image)
        Me.RibbonButton10.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton10.Name = "RibbonButton10"
        Me.RibbonButton10.SmallImage = CType(resources.GetObject("RibbonButton10.SmallImage"), System.Drawing.Image)
        Me.RibbonButton10.Text = "Projekte"
        '
        'RibbonButton11
        '
        Me.RibbonButton11.Image = CType(resources.GetObject("RibbonButton11.Image"), System.Drawing.Image)
        Me.RibbonButton11.LargeImage = CType(resources.GetObject("RibbonButton11.LargeImage"), System.Drawing.Image)
        Me.RibbonButton11.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton11.Name = "RibbonButton11"
        Me.RibbonButton11.SmallImage = CType(resources.GetObject("RibbonButton11.SmallImage"), System.Drawing.Image)
        Me.RibbonButton11.Text = "Themen"
        '
        'RibbonButton12
        '
        Me.RibbonButton12.Image = CType(resources.GetObject("RibbonButton12.Image"), System.Drawing.Image)
        Me.RibbonButton12.LargeImage = CType(resources.GetObject("RibbonButton12.LargeImage"), System.Drawing.Image)
        Me.RibbonButton12.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton12.Name = "RibbonButton12"
        Me.RibbonButton12.SmallImage = CType(resources.GetObject("RibbonButton12.SmallImage"), System.Drawing.Image)
        Me.RibbonButton12.Text = "Erweiterungen"
        '
        'RibbonButton13
        '
        Me.RibbonButton13.Image = CType(resources.GetObject("RibbonButton13.Image"), System.Drawing.Image)
        Me.RibbonButton13.LargeImage = CType(resources.GetObject("RibbonButton13.LargeImage"), System.Drawing.Image)
        Me.RibbonButton13.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton13.Name = "RibbonButton13"
        Me.RibbonButton13.SmallImage = CType(resources.GetObject("RibbonButton13.SmallImage"), System.Drawing.Image)
        Me.RibbonButton13.Text = "Einstellungen"
        '
        'RibbonButton14
        '
        Me.RibbonButton14.Image = My.Resources.Resources.In_den_Administrator_Modus_Wechseln
        Me.RibbonButton14.LargeImage = My.Resources.Resources.In_den_Administrator_Modus_Wechseln
        Me.RibbonButton14.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton14.Name = "RibbonButton14"
        Me.RibbonButton14.SmallImage = My.Resources.Resources.In_den_Administrator_Modus_Wechseln
        Me.RibbonButton14.Text = "Administrator"
        '
        'RibbonPanel5
        '
        Me.RibbonPanel5.Items.Add(Me.RibbonButton1)
        Me.RibbonPanel5.Items.Add(Me.RibbonButton2)
        Me.RibbonPanel5.Items.Add(Me.RibbonButton3)
        Me.RibbonPanel5.Items.Add(Me.RibbonButton4)
        Me.RibbonPanel5.Name = "RibbonPanel5"
        Me.RibbonPanel5.Text = "Drucken"
        '
        'RibbonButton1
        '
        Me.RibbonButton1.Image = My.Resources.Resources.Drucken
        Me.RibbonButton1.LargeImage = My.Resources.Resources.Drucken
        Me.RibbonButton1.Name = "RibbonButton1"
        Me.RibbonButton1.SmallImage = My.Resources.Resources.Drucken
        Me.RibbonButton1.Text = "Drucken Angepasst"
        '
        'RibbonButton2
        '
        Me.RibbonButton2.Image = My.Resources.Resources.Drucken
        Me.RibbonButton2.LargeImage = My.Resources.Resources.Drucken
        Me.RibbonButton2.Name = "RibbonButton2"
        Me.RibbonButton2.SmallImage = My.Resources.Resources.Drucken
        Me.RibbonButton2.Text = "Drucken Liste"
        '
        'RibbonButton3
        '
        Me.RibbonButton3.Image = CType(resources.GetObject("RibbonButton3.Image"), System.Drawing.Image)
        Me.RibbonButton3.LargeImage = CType(resources.GetObject("RibbonButton3.LargeImage"), System.Drawing.Image)
        Me.RibbonButton3.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton3.Name = "RibbonButton3"
        Me.RibbonButton3.SmallImage = My.Resources.Resources.Drucken
        Me.RibbonButton3.Text = "Drucken"
        '
        'RibbonButton4
        '
        Me.RibbonButton4.Image = CType(resources.GetObject("RibbonButton4.Image"), System.Drawing.Image)
        Me.RibbonButton4.LargeImage = CType(resources.GetObject("RibbonButton4.LargeImage"), System.Drawing.Image)
        Me.RibbonButton4.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton4.Name = "RibbonButton4"
        Me.RibbonButton4.SmallImage = My.Resources.Resources.Schnelldruck
        Me.RibbonButton4.Text = "Schnelldruck"
        '
        'RibbonPanel6
        '
        Me.RibbonPanel6.Items.Add(Me.RibbonButton15)
        Me.RibbonPanel6.Items.Add(Me.RibbonButton16)
        Me.RibbonPanel6.Name = "RibbonPanel6"
        Me.RibbonPanel6.Text = "Themenreport"
        '
        'RibbonButton15
        '
        Me.RibbonButton15.Image = My.Resources.Resources.Themenbericht
        Me.RibbonButton15.LargeImage = My.Resources.Resources.Themenbericht
        Me.RibbonButton15.Name = "RibbonButton15"
        Me.RibbonButton15.SmallImage = My.Resources.Resources.Themenbericht
        Me.RibbonButton15.Text = "Themenreport"
        '
        'RibbonButton16
        '
        Me.RibbonButton16.DropDownItems.Add(Me.RibbonButton17)
        Me.RibbonButton16.DropDownItems.Add(Me.RibbonButton18)
        Me.RibbonButton16.DropDownItems.Add(Me.RibbonButton19)
        Me.RibbonButton16.Image = My.Resources.Resources.Themenverwaltung
        Me.RibbonButton16.LargeImage = My.Resources.Resources.Themenverwaltung
        Me.RibbonButton16.Name = "RibbonButton16"
        Me.RibbonButton16.SmallImage = My.Resources.Resources.Themenverwaltung
        Me.RibbonButton16.Text = "Themenreports"
        '
        'RibbonButton17
        '
        Me.RibbonButton17.Image = CType(resources.GetObject("RibbonButton17.Image"), System.Drawing.Image)
        Me.RibbonButton17.LargeImage = CType(resources.GetObject("RibbonButton17.LargeImage"), System.Drawing.Image)
        Me.RibbonButton17.Name = "RibbonButton17"
        Me.RibbonButton17.SmallImage = CType(resources.GetObject("RibbonButton17.SmallImage"), System.Drawing.Image)
        Me.RibbonButton17.Text = "Themenreport 1"
        '
        'RibbonButton18
        '
        Me.RibbonButton18.Image = CType(resources.GetObject("RibbonButton18.Image"), System.Drawing.Image)
        Me.RibbonButton18.LargeImage = CType(resources.GetObject("RibbonButton18.LargeImage"), System.Drawing.Image)
        Me.RibbonButton18.Name = "RibbonButton18"
        Me.RibbonButton18.SmallImage = CType(resources.GetObject("RibbonButton18.SmallImage"), System.Drawing.Image)
        Me.RibbonButton18.Text = "Themenreport 2"
        '
        'RibbonButton19
        '
        Me.RibbonButton19.Image = CType(resources.GetObject("RibbonButton19.Image"), System.Drawing.Image)
        Me.RibbonButton19.LargeImage = CType(resources.GetObject("RibbonButton19.LargeImage"), System.Drawing.Image)
        Me.RibbonButton19.Name = "RibbonButton19"
        Me.RibbonButton19.SmallImage = CType(resources.GetObject("RibbonButton19.SmallImage"), System.Drawing.Image)
        Me.RibbonButton19.Text = "Themenreport 3"
        '
        'RibbonPanel7
        '
        Me.RibbonPanel7.Name = "RibbonPanel7"
        Me.RibbonPanel7.Text = "Plandarstellung"
        '
        'ribtabGrafik
        '
        Me.ribtabGrafik.Name = "ribtabGrafik"
        Me.ribtabGrafik.Panels.Add(Me.RibbonPanel1)
        Me.ribtabGrafik.Panels.Add(Me.RibbonPanel2)
        Me.ribtabGrafik.Panels.Add(Me.RibbonPanel3)
        Me.ribtabGrafik.Panels.Add(Me.RibbonPanel4)
        Me.ribtabGrafik.Text = "Grafik"
        '
        'RibbonPanel1
        '
        Me.RibbonPanel1.Items.Add(Me.RibbonButton20)
        Me.RibbonPanel1.Items.Add(Me.RibbonButton21)
        Me.RibbonPanel1.Items.Add(Me.RibbonButton22)
        Me.RibbonPanel1.Items.Add(Me.RibbonButton23)
        Me.RibbonPanel1.Items.Add(Me.RibbonButton24)
        Me.RibbonPanel1.Items.Add(Me.RibbonButton25)
        Me.RibbonPanel1.Items.Add(Me.RibbonButton26)
        Me.RibbonPanel1.Name = "RibbonPanel1"
        Me.RibbonPanel1.Text = "Zeichnen"
        '
        'RibbonButton20
        '
        Me.RibbonButton20.Image = My.Resources.Resources.Ein_Symbol_Zeichnen
        Me.RibbonButton20.LargeImage = My.Resources.Resources.Ein_Symbol_Zeichnen
        Me.RibbonButton20.Name = "RibbonButton20"
        Me.RibbonButton20.SmallImage = My.Resources.Resources.Ein_Symbol_Zeichnen
        Me.RibbonButton20.Text = "Punkt"
        '
        'RibbonButton21
        '
        Me.RibbonButton21.Image = My.Resources.Resources.Eine_Linie_Zeichnen
        Me.RibbonButton21.LargeImage = My.Resources.Resources.Eine_Linie_Zeichnen
        Me.RibbonButton21.Name = "RibbonButton21"
        Me.RibbonButton21.SmallImage = My.Resources.Resources.Eine_Linie_Zeichnen
        Me.RibbonButton21.Text = "Linen"
        '
        'RibbonButton22
        '
        Me.RibbonButton22.Image = My.Resources.Resources.Eine_Fläche_Zeichnen
        Me.RibbonButton22.LargeImage = My.Resources.Resources.Eine_Fläche_Zeichnen
        Me.RibbonButton22.Name = "RibbonButton22"
        Me.RibbonButton22.SmallImage = My.Resources.Resources.Eine_Fläche_Zeichnen
        Me.RibbonButton22.Text = "Fläche"
        '
        'RibbonButton23
        '
        Me.RibbonButton23.Image = My.Resources.Resources.Eine_gefüllte_Fläche_Zeichnen
        Me.RibbonButton23.LargeImage = My.Resources.Resources.Eine_gefüllte_Fläche_Zeichnen
        Me.RibbonButton23.Name = "RibbonButton23"
        Me.RibbonButton23.SmallImage = My.Resources.Resources.Eine_gefüllte_Fläche_Zeichnen
        Me.RibbonButton23.Text = "Fläche gefüllt"
        '
        'RibbonButton24
        '
        Me.RibbonButton24.Image = My.Resources.Resources.Ein_Symbol_Zeichnen
        Me.RibbonButton24.LargeImage = My.Resources.Resources.Ein_Symbol_Zeichnen
        Me.RibbonButton24.Name = "RibbonButton24"
        Me.RibbonButton24.SmallImage = CType(resources.GetObject("RibbonButton24.SmallImage"), System.Drawing.Image)
        Me.RibbonButton24.Text = "Kreis"
        '
        'RibbonButton25
        '
        Me.RibbonButton25.Image = My.Resources.Resources.Kreis
        Me.RibbonButton25.LargeImage = My.Resources.Resources.Kreis
        Me.RibbonButton25.Name = "RibbonButton25"
        Me.RibbonButton25.SmallImage = My.Resources.Resources.Kreis
        Me.RibbonButton25.Text = "Kreis gefüllt"
        '
        'RibbonButton26
        '
        Me.RibbonButton26.Image = My.Resources.Resources.Einen_Text_Zeichnen
        Me.RibbonButton26.LargeImage = My.Resources.Resources.Einen_Text_Zeichnen
        Me.RibbonButton26.Name = "RibbonButton26"
        Me.RibbonButton26.SmallImage = My.Resources.Resources.Einen_Text_Zeichnen
        Me.RibbonButton26.Text = "Text"
        '
        'RibbonPanel2
        '
        Me.RibbonPanel2.Items.Add(Me.RibbonButton27)
        Me.RibbonPanel2.Items.Add(Me.RibbonButton28)
        Me.RibbonPanel2.Items.Add(Me.RibbonButton29)
        Me.RibbonPanel2.Items.Add(Me.RibbonButton30)
        Me.RibbonPanel2.Items.Add(Me.RibbonButton31)
        Me.RibbonPanel2.Name = "RibbonPanel2"
        Me.RibbonPanel2.Text = "Ändern"
        '
        'RibbonButton27
        '
        Me.RibbonButton27.Image = My.Resources.Resources.icon_delete
        Me.RibbonButton27.LargeImage = My.Resources.Resources.icon_delete
        Me.RibbonButton27.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton27.Name = "RibbonButton27"
        Me.RibbonButton27.SmallImage = My.Resources.Resources.icon_delete
        Me.RibbonButton27.Text = "Löschen"
        '
        'RibbonButton28
        '
        Me.RibbonButton28.Image = My.Resources.Resources.GrafikKopieren
        Me.RibbonButton28.LargeImage = My.Resources.Resources.GrafikKopieren
        Me.RibbonButton28.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton28.Name = "RibbonButton28"
        Me.RibbonButton28.SmallImage = My.Resources.Resources.GrafikKopieren
        Me.RibbonButton28.Text = "Kopieren"
        '
        'RibbonButton29
        '
        Me.RibbonButton29.Image = My.Resources.Resources.Verschieben
        Me.RibbonButton29.LargeImage = My.Resources.Resources.Verschieben
        Me.RibbonButton29.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton29.Name = "RibbonButton29"
        Me.RibbonButton29.SmallImage = My.Resources.Resources.Verschieben
        Me.RibbonButton29.Text = "Verschieben"
        '
        'RibbonButton30
        '
        Me.RibbonButton30.Image = My.Resources.Resources.Befehl_bestätigen
        Me.RibbonButton30.LargeImage = My.Resources.Resources.Befehl_bestätigen
        Me.RibbonButton30.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton30.Name = "RibbonButton30"
        Me.RibbonButton30.SmallImage = My.Resources.Resources.Befehl_bestätigen
        Me.RibbonButton30.Text = "Bestätigen"
        '
        'RibbonButton31
        '
        Me.RibbonButton31.Image = My.Resources.Resources.icon_delete
        Me.RibbonButton31.LargeImage = My.Resources.Resources.icon_delete
        Me.RibbonButton31.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Medium
        Me.RibbonButton31.Name = "RibbonButton31"
        Me.RibbonButton31.SmallImage = My.Resources.Resources.icon_delete
        Me.RibbonButton31.Text = "Abbrechen"
        '
        'RibbonPanel3
        '
        Me.RibbonPanel3.Items.Add(Me.RibbonButton32)
        Me.RibbonPanel3.Items.Add(Me.RibbonButton33)
        Me.RibbonPanel3.Items.Add(Me.RibbonButton34)
        Me.RibbonPanel3.Items.Add(Me.RibbonButton35)
        Me.RibbonPanel3.Items.Add(Me.RibbonButton36)
        Me.RibbonPanel3.Items.Add(Me.cmbDisplayScale)
        Me.RibbonPanel3.Name = "RibbonPanel3"
        Me.RibbonPanel3.Text = "Ansicht"
        '
        'RibbonButton32
        '
        Me.RibbonButton32.Image = My.Resources.Resources.Auswahl_Modus
        Me.RibbonButton32.LargeImage = My.Resources.Resources.Auswahl_Modus
        Me.RibbonButton32.Name = "RibbonButton32"
        Me.RibbonButton32.SmallImage = My.Resources.Resources.Auswahl_Modus
        Me.RibbonButton32.Text = "Auswahl"
        '
        'RibbonButton33
        '
        Me.RibbonButton33.Image = My.Resources.Resources.Pan_Modus
        Me.RibbonButton33.LargeImage = My.Resources.Resources.Pan_Modus
        Me.RibbonButton33.Name = "RibbonButton33"
        Me.RibbonButton33.SmallImage = My.Resources.Resources.Pan_Modus
        Me.RibbonButton33.Text = "Pan"
        '
        'RibbonButton34
        '
        Me.RibbonButton34.Image = My.Resources.Resources.Echzeitzoom
        Me.RibbonButton34.LargeImage = My.Resources.Resources.Echzeitzoom
        Me.RibbonButton34.Name = "RibbonButton34"
        Me.RibbonButton34.SmallImage = My.Resources.Resources.Echzeitzoom
        Me.RibbonButton34.Text = "Zoom"
        '
        'RibbonButton35
        '
        Me.RibbonButton35.Image = My.Resources.Resources.Zoom_Fenster
        Me.RibbonButton35.LargeImage = My.Resources.Resources.Zoom_Fenster
        Me.RibbonButton35.Name = "RibbonButton35"
        Me.RibbonButton35.SmallImage = My.Resources.Resources.Zoom_Fenster
        Me.RibbonButton35.Text = "Zoom Fenster"
        '
        'RibbonButton36
        '
        Me.RibbonButton36.Image = My.Resources.Resources.Zoom_Grenzen
        Me.RibbonButton36.LargeImage = My.Resources.Resources.Zoom_Grenzen
        Me.RibbonButton36.Name = "RibbonButton36"
        Me.RibbonButton36.SmallImage = My.Resources.Resources.Zoom_Grenzen
        Me.RibbonButton36.Text = "Zoom Grenzen"
        '
        'cmbDisplayScale
        '
        Me.cmbDisplayScale.Name = "cmbDisplayScale"
        Me.cmbDisplayScale.TextBoxText = ""
        '
        'RibbonPanel4
        '
        Me.RibbonPanel4.Items.Add(Me.RibbonButton37)
        Me.RibbonPanel4.Items.Add(Me.RibbonButton38)
        Me.RibbonPanel4.Items.Add(Me.RibbonButton39)
        Me.RibbonPanel4.Name = "RibbonPanel4"
        Me.RibbonPanel4.Text = "Messen"
        '
        'RibbonButton37
        '
        Me.RibbonButton37.Image = My.Resources.Resources.Linienbemassung
        Me.RibbonButton37.LargeImage = My.Resources.Resources.Linienbemassung
        Me.RibbonButton37.Name = "RibbonButton37"
        Me.RibbonButton37.SmallImage = My.Resources.Resources.Linienbemassung
        Me.RibbonButton37.Text = "Länge"
        '
        'RibbonButton38
        '
        Me.RibbonButton38.Image = My.Resources.Resources.Flächenbemassung
        Me.RibbonButton38.LargeImage = My.Resources.Resources.Flächenbemassung
        Me.RibbonButton38.Name = "RibbonButton38"
        Me.RibbonButton38.SmallImage = My.Resources.Resources.Flächenbemassung
        Me.RibbonButton38.Text = "Fläche"
        '
        'RibbonButton39
        '
        Me.RibbonButton39.Image = My.Resources.Resources.Flächenbemassung_gefüllt_
        Me.RibbonButton39.LargeImage = My.Resources.Resources.Flächenbemassung_gefüllt_
        Me.RibbonButton39.Name = "RibbonButton39"
        Me.RibbonButton39.SmallImage = My.Resources.Resources.Flächenbemassung_gefüllt_
        Me.RibbonButton39.Text = "Fläche gefüllt"
        '
        'ribtabEbenen
        '
        Me.ribtabEbenen.Name = "ribtabEbenen"
        Me.ribtabEbenen.Panels.Add(Me.ribpanLayer)
        Me.ribtabEbenen.Text = "Ebenen"
        '
        'ribpanLayer
        '
        Me.ribpanLayer.FlowsTo = System.Windows.Forms.RibbonPanelFlowDirection.Right
        Me.ribpanLayer.Items.Add(Me.RibbonComboBox1)
        Me.ribpanLayer.Items.Add(Me.RibbonItemGroup1)
        Me.ribpanLayer.Name = "ribpanLayer"
        Me.ribpanLayer.Text = "Ebenen und Layer"
        '
        'RibbonComboBox1
        '
        Me.RibbonComboBox1.Name = "RibbonComboBox1"
        Me.RibbonComboBox1.Text = "Aktuelle Ebene"
        Me.RibbonComboBox1.TextBoxText = Nothing
        Me.RibbonComboBox1.TextBoxWidth = 220
        '
        'RibbonItemGroup1
        '
        Me.RibbonItemGroup1.Items.Add(Me.RibbonButton7)
        Me.RibbonItemGroup1.Items.Add(Me.RibbonButton8)
        Me.RibbonItemGroup1.Items.Add(Me.RibbonButton9)
        Me.RibbonItemGroup1.Name = "RibbonItemGroup1"
        Me.RibbonItemGroup1.Text = "RibbonItemGroup1"
        '
        'RibbonButton7
        '
        Me.RibbonButton7.Image = CType(resources.GetObject("RibbonButton7.Image"), System.Drawing.Image)
        Me.RibbonButton7.LargeImage = CType(resources.GetObject("RibbonButton7.LargeImage"), System.Drawing.Image)
        Me.RibbonButton7.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.RibbonButton7.Name = "RibbonButton7"
        Me.RibbonButton7.SmallImage = CType(resources.GetObject("RibbonButton7.SmallImage"), System.Drawing.Image)
        Me.RibbonButton7.Text = "RibbonButton7"
        '
        'RibbonButton8
        '
        Me.RibbonButton8.Image = CType(resources.GetObject("RibbonButton8.Image"), System.Drawing.Image)
        Me.RibbonButton8.LargeImage = CType(resources.GetObject("RibbonButton8.LargeImage"), System.Drawing.Image)
        Me.RibbonButton8.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.RibbonButton8.Name = "RibbonButton8"
        Me.RibbonButton8.SmallImage = CType(resources.GetObject("RibbonButton8.SmallImage"), System.Drawing.Image)
        Me.RibbonButton8.Text = "RibbonButton8"
        '
        'RibbonButton9
        '
        Me.RibbonButton9.Image = CType(resources.GetObject("RibbonButton9.Image"), System.Drawing.Image)
        Me.RibbonButton9.LargeImage = CType(resources.GetObject("RibbonButton9.LargeImage"), System.Drawing.Image)
        Me.RibbonButton9.MaxSizeMode = System.Windows.Forms.RibbonElementSizeMode.Compact
        Me.RibbonButton9.Name = "RibbonButton9"
        Me.RibbonButton9.SmallImage = CType(resources.GetObject("RibbonButton9.SmallImage"), System.Drawing.Image)
        Me.RibbonButton9.Text = "RibbonButton9"
        '
        'ribtabFLMAN
        '
        Me.ribtabFLMAN.Name = "ribtabFLMAN"
        Me.ribtabFLMAN.Text = "Flächenmanagement"
        '
        'FRibbon
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1259, 382)
        Me.Controls.Add(Me.ribMain)
        Me.KeyPreview = True
        Me.Name = "FRibbon"
        Me.Text = "FRibbon"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ribMain As Ribbon
    Friend WithEvents ribtabStart As RibbonTab
    Friend WithEvents ribpanPlan As RibbonPanel
    Friend WithEvents ribbtnOpen As RibbonButton
    Friend WithEvents ribbtnSave As RibbonButton
    Friend WithEvents ribbtnPlanReload As RibbonButton
    Friend WithEvents ribpanLayer As RibbonPanel
    Friend WithEvents ribpanSystem As RibbonPanel
    Friend WithEvents RibbonButton5 As RibbonButton
    Friend WithEvents RibbonButton6 As RibbonButton
    Friend WithEvents RibbonComboBox1 As RibbonComboBox
    Friend WithEvents RibbonItemGroup1 As RibbonItemGroup
    Friend WithEvents RibbonButton7 As RibbonButton
    Friend WithEvents RibbonButton8 As RibbonButton
    Friend WithEvents RibbonButton9 As RibbonButton
    Friend WithEvents RibbonButton10 As RibbonButton
    Friend WithEvents RibbonButton11 As RibbonButton
    Friend WithEvents RibbonButton12 As RibbonButton
    Friend WithEvents RibbonButton13 As RibbonButton
    Friend WithEvents RibbonButton14 As RibbonButton
    Friend WithEvents ribtabFLMAN As RibbonTab
    Friend WithEvents ribtabGrafik As RibbonTab
    Friend WithEvents RibbonPanel1 As RibbonPanel
    Friend WithEvents RibbonPanel2 As RibbonPanel
    Friend WithEvents RibbonPanel3 As RibbonPanel
    Friend WithEvents RibbonPanel4 As RibbonPanel
    Friend WithEvents RibbonPanel5 As RibbonPanel
    Friend WithEvents RibbonButton1 As RibbonButton
    Friend WithEvents RibbonButton2 As RibbonButton
    Friend WithEvents RibbonButton3 As RibbonButton
    Friend WithEvents RibbonButton4 As RibbonButton
    Friend WithEvents RibbonPanel6 As RibbonPanel
    Friend WithEvents RibbonButton15 As RibbonButton
    Friend WithEvents RibbonButton16 As RibbonButton
    Friend WithEvents RibbonButton17 As RibbonButton
    Friend WithEvents RibbonButton18 As RibbonButton
    Friend WithEvents RibbonButton19 As RibbonButton
    Friend WithEvents RibbonPanel7 As RibbonPanel
    Friend WithEvents ribtabEbenen As RibbonTab
    Friend WithEvents RibbonButton20 As RibbonButton
    Friend WithEvents RibbonButton21 As RibbonButton
    Friend WithEvents RibbonButton22 As RibbonButton
    Friend WithEvents RibbonButton23 As RibbonButton
    Friend WithEvents RibbonButton24 As RibbonButton
    Friend WithEvents RibbonButton25 As RibbonButton
    Friend WithEvents RibbonButton26 As RibbonButton
    Friend WithEvents RibbonButton27 As RibbonButton
    Friend WithEvents RibbonButton28 As RibbonButton
    Friend WithEvents RibbonButton29 As RibbonButton
    Friend WithEvents RibbonButton30 As RibbonButton
    Friend WithEvents RibbonButton31 As RibbonButton
    Friend WithEvents RibbonButton32 As RibbonButton
    Friend WithEvents RibbonButton33 As RibbonButton
    Friend WithEvents RibbonButton34 As RibbonButton
    Friend WithEvents RibbonButton35 As RibbonButton
    Friend WithEvents RibbonButton36 As RibbonButton
    Friend WithEvents cmbDisplayScale As RibbonComboBox
    Friend WithEvents RibbonButton37 As RibbonButton
    Friend WithEvents RibbonButton38 As RibbonButton
    Friend WithEvents RibbonButton39 As RibbonButton
End Class
