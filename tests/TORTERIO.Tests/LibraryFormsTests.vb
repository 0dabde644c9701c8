Imports System.Xml
Imports TORTERIO.PlugInLib
Imports TORTERIO.PlugInLib.Security
Imports TORTERIO.XMLStructure

''' <summary>The program's own dialogs and helper classes that hold a rule.</summary>
Public Class LibraryFormsTests

  <Fact>
  Public Sub LoginSucceedsOnlyWithTheAdminSetOnThisMachine()
    TestEnv.PrepareLikeMain()
    Dim mgr As New PlugInManager(Path.Combine(TestEnv.BaseDir, "plugins"), Nothing, Nothing, Nothing)
    Using login As New FLoginForm
      login.Show()
      Dim user As TextBox = TestEnv.Member(login, "txtUser"), password As TextBox = TestEnv.Member(login, "txtPassword")
      Dim ok As Button = TestEnv.Member(login, "cmdOK")
      Try
        user.Text = "admin"
        password.Text = "geheim"
        ok.PerformClick()
        Assert.False(login.Authenticated)
        PropertyService.Set("ELDATIAView.Security.AdminUser", "Admin")
        PropertyService.Set("ELDATIAView.Security.AdminPasswordHash", SecurityProvider.HashPassword("geheim"))
        password.Text = "falsch"
        ok.PerformClick()
        Assert.False(login.Authenticated)
        Assert.NotEqual(SecurityProvider.AdminGroupLevel, mgr.SecurityProvider.CurrentUser.GroupLevel)
        password.Text = "geheim"
        ok.PerformClick()
        Assert.True(login.Authenticated)
        Assert.Equal(SecurityProvider.AdminGroupLevel, mgr.SecurityProvider.GetInheritedSecPolicy("Anything").GroupLevel)
      Finally
        PropertyService.Set("ELDATIAView.Security.AdminUser", Nothing)
        PropertyService.Set("ELDATIAView.Security.AdminPasswordHash", Nothing)
      End Try
    End Using
  End Sub

  <Fact>
  Public Sub CopyWizardBuildsTheCopyInTheNewFolderWithTheSourcesDataSources()
    Dim dir = TestEnv.CreateDemoProject("CopySource")
    XMLProject.LoadProjects(Path.Combine(PlugInManager.AppDataPath, "Projects", "Projects.xml"))
    Dim source = XMLProject.ActiveProject
    Dim target = Path.Combine(dir, "copy")
    Using wizard As New CopyProjectWizard(source)
      Assert.Equal("CopySource_Kopie", wizard.ProjectName)
      wizard.TargetFolder = target
      Dim copy = wizard.GetCopyProject()
      Assert.True(XMLProject.AddProject(copy))
      Assert.Same(copy, XMLProject.XMLProjects("CopySource_Kopie"))
      Assert.Equal(Path.Combine(target, "demo.dwf"), copy.RootDWF)
      Assert.Equal(target, copy.StartFolder)
      Assert.Equal("Tests", copy.GroupName)
      Assert.Contains("CopySource_Kopie", XMLProject.ActiveProjectGroupClass.Projects.Cast(Of String))
      Assert.Equal(source.DefaultDataSource.ConnStr, copy.DefaultDataSource.ConnStr)
      Assert.NotSame(source.DefaultDataSource, copy.DefaultDataSource)
      Assert.False(copy.Active)
    End Using
  End Sub

  ''' <summary>A theme table exported into the shipped template as FThemeReport.Export2XML does (header row inserted, filled, removed).</summary>
  <Fact>
  Public Sub ThemeReportTableIsExportedAsExcelXml()
    TestEnv.PrepareLikeMain()
    Dim dt As New DataTable
    For Each c In {"GID", "Nummer", "Flaeche"}
      dt.Columns.Add(c, GetType(String))
    Next
    dt.Rows.Add("E1", "1.01", "12.5")
    dt.Rows.Add("E2", "1.02", Nothing)
    Dim header = dt.NewRow()
    header(1) = "Raumnummer" : header(2) = "Fläche"
    dt.Rows.InsertAt(header, 0)
    Dim excel As New XLMLDocument(Path.Combine(PlugInManager.AppDataPath, "Templates\Themenreport_template.xml"))
    excel.FillXML(dt)
    dt.Rows.RemoveAt(0)
    excel.Worksheets(0).Table.ExpandedRowCount = dt.Rows.Count + 2
    Dim file = Path.Combine(Path.GetTempPath(), "torterio-tests", Guid.NewGuid().ToString("N") & ".xml")
    Directory.CreateDirectory(Path.GetDirectoryName(file))
    excel.XMLDoc.Save(file)
    Dim back As New XmlDocument
    back.Load(file)
    Dim ns As New XmlNamespaceManager(back.NameTable)
    ns.AddNamespace("ss", XLMLDocument.SpreadsheetNS)
    Dim rows = back.SelectNodes("//ss:Worksheet/ss:Table/ss:Row", ns)
    Assert.Equal(3, rows.Count)
    Assert.Equal("Header", rows(0).Attributes("ss:StyleID").Value)
    Assert.Null(rows(0).SelectSingleNode("ss:Cell[1]/ss:Data", ns))
    Assert.Equal("Fläche", rows(0).SelectSingleNode("ss:Cell[3]/ss:Data", ns).InnerText)
    Assert.Equal("12.5", rows(1).SelectSingleNode("ss:Cell[3]/ss:Data", ns).InnerText)
    Assert.Equal("String", rows(1).SelectSingleNode("ss:Cell[3]/ss:Data", ns).Attributes("ss:Type").Value)
    Assert.Null(rows(2).SelectSingleNode("ss:Cell[3]/ss:Data", ns))
    Assert.Equal("3", back.SelectSingleNode("//ss:Table", ns).Attributes("ss:ExpandedColumnCount").Value)
    Assert.Equal("4", back.SelectSingleNode("//ss:Table", ns).Attributes("ss:ExpandedRowCount").Value)
    Assert.Equal(2, dt.Rows.Count)
  End Sub

  ''' <summary>Paper chosen in the printer panel reaches the print document (no printer here, so its page settings object is compared), and the plot frame lines take the session values, overridden by the dialog's own.</summary>
  <Fact>
  Public Sub PrintSettingsAndPlotValuesAreCarriedIntoThePrint()
    TestEnv.PrepareLikeMain()
    Using frm As New FSimplePrint(Nothing)
      Dim panel As PrinterSettingsControl = TestEnv.Member(frm, "ucPrinterSettings")
      panel.PrinterSettings.DefaultPageSettings.PaperSize = New Printing.PaperSize("Custom", 1169, 827)
      panel.OnPrinterSettingsChanged(Me, EventArgs.Empty)
      Assert.Same(panel.PrinterSettings, frm.Document.PrinterSettings)
      Assert.Same(panel.PrinterSettings.DefaultPageSettings, frm.Document.DefaultPageSettings)
      FSimplePrint.SessionValues.Clear()
      FSimplePrint.SessionValues("Plan") = "EG"
      FSimplePrint.SessionValues("Masstab") = "1:50"
      frm.PlkProperties("Masstab") = "1:100"
      Assert.Equal({"Masstab: 1:100", "Plan: EG"}, frm.GetPlkLines())
    End Using
  End Sub

End Class
