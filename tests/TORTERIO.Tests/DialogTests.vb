Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.PlugInLib

Public Class DialogTests

  Private Shared Function Ctl(Of T)(owner As Object, name As String) As T
    Return CType(TestEnv.Member(owner, name), T)
  End Function

  Private Shared Function EngineLayerFrozen(name As String) As Boolean
    Return CType(XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.GetLayer(name), TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).Frozen
  End Function

  ''' <summary>Admin login, Datei > Layer settings: new, edit (engine layer), switch off, save; read back, applied, toggled from the viewer's toolbar.</summary>
  <Fact>
  Public Sub LayerSettingCreatedEditedSwitchedSavedThenReadBackAndApplied()
    TestEnv.CreateDemoProject("Layers")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    LayerSettingsManager.LayerSettings.Remove("RAEUME")
    PropertyService.Set("ELDATIAView.Security.AdminUser", "admin")
    PropertyService.Set("ELDATIAView.Security.AdminPasswordHash", Security.SecurityProvider.HashPassword("pw"))
    Try
      TestEnv.WhenShown(Of FLoginForm)(Sub(f)
                                         Ctl(Of TextBox)(f, "txtUser").Text = "admin"
                                         Ctl(Of TextBox)(f, "txtPassword").Text = "pw"
                                         Ctl(Of Button)(f, "cmdOK").PerformClick()
                                       End Sub)
      TestEnv.CallPrivate(main, "tsbAdmin_Click", Nothing, EventArgs.Empty)
      Assert.True(Ctl(Of ToolStripMenuItem)(main, "mnuLayerSettings").Available)

      TestEnv.WhenShown(Of FLayerSettings)(
        Sub(f)
          TestEnv.WhenShown(Of FLayerSettingNew)(Sub(n)
                                                   Ctl(Of TextBox)(n, "txtLaySetName").Text = "Raeume"
                                                   Ctl(Of TextBox)(n, "txtKurzText").Text = "R"
                                                   Ctl(Of Button)(n, "cmdOK").PerformClick()
                                                 End Sub)
          Ctl(Of Button)(f, "cmdNew").PerformClick()
          Dim lst = Ctl(Of ListView)(f, "lstLayerSettings")
          lst.Items(0).Selected = True
          TestEnv.WhenShown(Of FLayerSettingEdit)(Sub(ed)
                                                    Ctl(Of ListView)(ed, "lstRLayerOff").Items.Add("Räume", "Räume", "")
                                                    Ctl(Of TextBox)(ed, "txtBeschreibung").Text = "Alle Räume"
                                                    Ctl(Of Button)(ed, "cmdClose").PerformClick()
                                                  End Sub)
          Ctl(Of Button)(f, "cmdEdit").PerformClick()
          Ctl(Of Button)(f, "cmdOnOff").PerformClick()
          Ctl(Of Button)(f, "cmdSave").PerformClick()
          Ctl(Of Button)(f, "cmdClose").PerformClick()
        End Sub)
      TestEnv.CallPrivate(main, "tsbLayerSettings_Click", Nothing, EventArgs.Empty)
      Assert.True(EngineLayerFrozen("Räume"))

      Dim folder As String = Path.Combine(PlugInManager.AppDataPath, "LayerSettings")
      Dim saved = XDocument.Load(Path.Combine(folder, "LayerSettings.xml")).Root.Elements("LayerSetting").Single(Function(x) CStr(x.@Name) = "Raeume")
      Assert.Equal("OFF", saved.@Status)
      Assert.Equal("Alle Räume", saved.@Description)
      Assert.Equal("Räume", saved.Element("Layer").@Name)

      Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
      Dim ts = Ctl(Of ToolStrip)(viewer, "tsLayersetting")
      LayerSettingsManager.LayerSettings.Clear()
      LayerSettingsManager.InitLayerSettings(ts, CType(TestEnv.Member(main, "DWFLayerDocWnd"), DWFLayerDoc), folder, Nothing)
      Assert.Equal(LayerSettingStatusEnum.OFF, LayerSettingsManager.LayerSettings("RAEUME").Status)
      ts.Items.Cast(Of ToolStripItem).Single(Function(i) i.Text = "R").PerformClick()
      Assert.False(EngineLayerFrozen("Räume"))
      Assert.Equal(LayerSettingStatusEnum.ON, LayerSettingsManager.LayerSettings("RAEUME").Status)
    Finally
      ' The saved setting would switch the layer off in every later window's plan.
      LayerSettingsManager.LayerSettings.Remove("RAEUME")
      LayerSettingsManager.SaveSettings()
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>One icon given to two layer settings; deleting it from one leaves the other's icon drawable.</summary>
  <Fact>
  Public Sub SharedLayerSettingIconStaysWhenDeletedFromOneSetting()
    TestEnv.CreateDemoProject("LayerIcon")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Dim a As LayerSetting = LayerSettingsManager.AddSetting("IconA"), b As LayerSetting = LayerSettingsManager.AddSetting("IconB")
    Try
      a.Icon = New Bitmap(16, 16)
      b.Icon = a.Icon
      TestEnv.WhenShown(Of FLayerSettings)(Sub(f)
                                             Ctl(Of ListView)(f, "lstLayerSettings").Items.Cast(Of ListViewItem).Single(Function(i) i.Tag Is a).Selected = True
                                             Ctl(Of Button)(f, "cmdDeleteIcon").PerformClick()
                                             Ctl(Of Button)(f, "cmdClose").PerformClick()
                                           End Sub)
      TestEnv.CallPrivate(main, "tsbLayerSettings_Click", Nothing, EventArgs.Empty)
      Assert.Null(a.Icon)
      Assert.Equal(16, b.Icon.Width)
    Finally
      LayerSettingsManager.RemoveSetting(a)
      LayerSettingsManager.RemoveSetting(b)
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>The view's state captured into a plan display, changed, then the display applied again from the viewer's split button.</summary>
  <Fact>
  Public Sub PlanDisplayCapturedFromTheViewIsAppliedAgainFromTheSplitButton()
    TestEnv.CreateDemoProject("PlanView")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim s As LayerSetting = If(LayerSettingsManager.LayerSettings.Values.FirstOrDefault(Function(x) x.Name = "Raeume"), LayerSettingsManager.AddSetting("Raeume"))
      s.RKVVLayerNames.Clear()
      s.RKVVLayerNames.Add("Räume")
      s.Status = LayerSettingStatusEnum.OFF
      LayerSettingsManager.ApplyLayerSettings(True)
      Assert.True(EngineLayerFrozen("Räume"))

      Dim pd As New PlanDarstellung(Guid.NewGuid) With {.Name = "Aus", .DisplayText = "Aus"}
      PlanDarstellungsManager.SetCurrentDarstellung(pd)
      Assert.Empty(pd.ActiveLayerSettings)
      s.Status = LayerSettingStatusEnum.ON
      Dim pdOn As New PlanDarstellung(Guid.NewGuid) With {.Name = "An", .DisplayText = "An"}
      PlanDarstellungsManager.SetCurrentDarstellung(pdOn)
      Assert.Equal({"Raeume"}, pdOn.ActiveLayerSettings)

      PlanDarstellungsManager.PlanDarstellungen(pd.Key) = pd
      PlanDarstellungsManager.PlanDarstellungen(pdOn.Key) = pdOn
      PlanDarstellungsManager.RefreshToolBar()
      Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
      Dim split = CType(Ctl(Of ToolStrip)(viewer, "tsPlanDarstellung").Items("toolsbPlandarstellung"), ToolStripSplitButton)
      split.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "Aus").PerformClick()
      Assert.True(EngineLayerFrozen("Räume"))
      split.DropDownItems.Cast(Of ToolStripItem).Single(Function(i) i.Text = "An").PerformClick()
      Assert.False(EngineLayerFrozen("Räume"))
      Assert.Same(pdOn, PlanDarstellungsManager.CurrentPlanDarstellung)
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>Theme report over both plans (FThemeReportFiles), hide empty columns, go to an element of the other plan.</summary>
  <Fact>
  Public Sub ThemeReportOverTwoPlansHidesEmptyColumnsAndGoesToElement()
    Dim dir As String = TestEnv.CreateDemoProject("Report")
    For Each plan In {"demo", "second"}
      File.WriteAllText(Path.Combine(dir, plan & ".xml"), TestEnv.DemoData.Replace("</Theme>", "<Field Name=""Notiz"" Description=""Notiz"" Type=""0"" StdValue="""" Format="""" ReadOnly=""False"" ToolTip=""True"" /></Theme>"))
    Next
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim report As FMultiThemeReport = CType(TestEnv.CallPrivate(main, "OpenThemeReportForm", False), FMultiThemeReport)
      TestEnv.Pump(300)
      TestEnv.WhenShown(Of FThemeReportFiles)(Sub(f)
                                                Ctl(Of TreeView)(f, "trvFiles").Nodes(0).Checked = True
                                                Ctl(Of Button)(f, "cmdOK").PerformClick()
                                              End Sub)
      TestEnv.CallPrivate(report, "mnuSelectFiles_Click", Nothing, EventArgs.Empty)
      Dim tables = Ctl(Of ComboBox)(report, "cmbTables")
      tables.SelectedItem = tables.Items.Cast(Of Object).First(Function(i) TypeOf i Is KeyValuePair(Of String, DataTable) AndAlso CType(i, KeyValuePair(Of String, DataTable)).Key = "Raum")
      TestEnv.Pump(300)
      Dim grid As DataGridView = Ctl(Of DataVisualizer)(report, "dvReport").MainGrid
      Assert.Equal(4, grid.Rows.Cast(Of DataGridViewRow).Count(Function(r) Not r.IsNewRow))
      Dim hide = Ctl(Of ToolStripMenuItem)(report, "mnuHideEmptyColumns")
      Assert.False(grid.Columns("Notiz").Visible)
      hide.Checked = False
      TestEnv.CallPrivate(report, "mnuHideEmptyColumns_Click", Nothing, EventArgs.Empty)
      Assert.True(grid.Columns("Notiz").Visible)
      hide.Checked = True
      TestEnv.CallPrivate(report, "mnuHideEmptyColumns_Click", Nothing, EventArgs.Empty)
      Assert.False(grid.Columns("Notiz").Visible)
      Assert.True(grid.Columns("Flaeche").Visible)

      Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).Last(Function(r) Not r.IsNewRow AndAlso CStr(r.Cells("Nummer").Value) = "1.02")
      grid.ClearSelection()
      row.Cells("Nummer").Selected = True
      Dim go = Ctl(Of DataVisualizer)(report, "dvReport").MainGridMenu.Items("mnuSelectElement")
      TestEnv.CallPrivate(report, "SelectElement", go, EventArgs.Empty)
      Assert.Equal("second.xml", Path.GetFileName(XMLDoc.CurrentXMLDoc.XMLPath))
      Assert.Equal({"G2"}, XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Cast(Of Object).Select(Function(o) CStr(CallByName(o, "Name", CallType.Get))).ToArray())
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>The host forwards a change for a column the shown theme lacks; the user's next edit still reaches the host.</summary>
  <Fact>
  Public Sub ThemeReportPassesEditsOnAfterAFailedHostChange()
    TestEnv.CreateDemoProject("ReportHost")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim report As FMultiThemeReport = CType(TestEnv.CallPrivate(main, "OpenThemeReportForm", True), FMultiThemeReport)
      Assert.True(report.ShowOnlySelected)
      TestEnv.Pump(300)
      Dim shown As New DataTable("Raum")
      shown.Columns.Add("op_elementname")
      shown.Rows.Add("G1")
      Dim changed As DataTable = shown.Clone()
      changed.Columns.Add("Notiz")
      changed.Rows.Add("G1", "neu")
      report.DataSource = shown
      Assert.ThrowsAny(Of Exception)(Sub() report.OnThemeReportValueChanged(main, New ThemeReportValueChangedEventArgs("Notiz", {changed.Rows(0)})))
      Dim raised As Integer = 0
      AddHandler report.ThemeReportValueChanged, Sub(s, e) raised += 1
      Ctl(Of DataVisualizer)(report, "dvReport").MainGrid.Rows(0).Cells("op_elementname").Value = "G2"
      TestEnv.Pump(300)
      Assert.Equal(1, raised)
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>Classes nothing in the program opens, each opened by a caller and its main action run.</summary>
  <Fact>
  Public Sub ClassesOfferedToCallersOpenAndRunTheirMainAction()
    Dim dir As String = TestEnv.CreateDemoProject("Callers")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Using rep As New FThemeReport With {.CurrentXMLDoc = XMLDoc.CurrentXMLDoc}
        rep.Show()
        TestEnv.Pump(300)
        Dim themes = Ctl(Of ComboBox)(rep, "cmbThemes")
        themes.SelectedIndex = themes.FindStringExact("Raum")
        TestEnv.Pump(300)
        Dim grid = Ctl(Of DataGridView)(rep, "dgTheme")
        Assert.Equal(2, grid.Rows.Count)
        ' Filter "equal" from a right-click on another cell than the selected one, then on an empty cell.
        For Each col In {"Nummer", "Flaeche"}
          grid.ClearSelection()
          grid.Rows(0).Cells("Flaeche").Selected = True
          TestEnv.CallPrivate(rep, "dgTheme_CellContextMenuStripNeeded", grid, New DataGridViewCellContextMenuStripNeededEventArgs(grid.Columns(col).Index, 1))
          TestEnv.CallPrivate(rep, "cmnuFilter_ItemClicked", Nothing, New ToolStripItemClickedEventArgs(Ctl(Of ToolStripItem)(rep, "tsbSelectFilter")))
          Assert.Equal({"1.02"}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Nummer").Value)))
          TestEnv.CallPrivate(rep, "cmnuFilter_ItemClicked", Nothing, New ToolStripItemClickedEventArgs(Ctl(Of ToolStripItem)(rep, "tsbRemoveFilter")))
        Next
      End Using

      ' The wizard lists the themes of the plan shown, also when the project's start plan has none.
      Dim startPlan = XMLDoc.MainXMLDoc
      XMLDoc.MainXMLDoc = New XMLDoc
      Using wiz As New FRepWiz
        wiz.Show()
        XMLDoc.MainXMLDoc = startPlan
        Assert.Contains("Raum", Ctl(Of ComboBox)(wiz, "cmbThemes").Items.Cast(Of String))
        Ctl(Of CheckBox)(wiz, "chkAutoDir").Checked = True
        Ctl(Of Button)(wiz, "cmdDotIt").PerformClick()
        Assert.True(wiz.DoReport)
      End Using

      Dim host As New Form
      Dim strip As New ToolStrip With {.Name = "tsHost", .Text = "Host"}
      strip.Items.Add(New ToolStripButton("A"))
      host.Controls.Add(strip)
      Dim tbm As New ToolBoxManager
      tbm.ToolBoxes = tbm.EnumToolBars(host)
      Using man As New FToolBoxMan With {.MainForm = host, .ToolBoxManager = tbm}
        man.Show()
        TestEnv.Pump(100)
        Assert.Equal(1, Ctl(Of ComboBox)(man, "cmbToolBoxes").Items.Count)
      End Using

      Using sel As New FFileSelector
        sel.Show()
        TestEnv.Pump(300)
        Dim files = Ctl(Of AsyncTreeView)(sel, "AsyncTreeView1")
        Assert.True(files.CheckBoxes)
        Assert.Contains(Path.Combine(dir, "demo.dwf"), files.Nodes.Cast(Of TreeNode).Select(Function(n) CType(n.Tag, AsyncTreeView.NodeInfo).FileName))
      End Using

      Using dbg As New FDebug2
        dbg.Show()
        Dim mem = Ctl(Of Button)(dbg, "cmdShowMemoryConsum")
        mem.PerformClick()
        Assert.StartsWith("Memory ", mem.Text)
      End Using

      Dim updDir As String = Path.Combine(Application.StartupPath, "TORTERIOUpdate")
      Directory.CreateDirectory(updDir)
      For Each name In {"a", "b"}
        File.WriteAllText(Path.Combine(updDir, name & "_TORTERIOUpdateParam.txt"), "%APPNAME% %VERSION%")
      Next
      Assert.Equal(2, New TORTERIOUpdate().ConfigCount)
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

End Class
