Imports System.Collections.ObjectModel
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure.XMLDocument
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>The start (Sub Main's steps, arguments, second instance, saved state) and the main window's menus.</summary>
Public Class StartTests
  Private Shared Sub SetCommandLine(ParamArray args As String())
    Dim app = GetType(FMainMDI).Assembly.GetType("TORTERIO.My.MyProject").GetProperty("Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    GetType(ConsoleApplicationBase).GetProperty("InternalCommandLine", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, New ReadOnlyCollection(Of String)(args))
  End Sub

  Private Shared Sub Invoke(main As FMainMDI, name As String)
    GetType(FMainMDI).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, Type.EmptyTypes, Nothing).Invoke(main, Nothing)
  End Sub

  <Fact>
  Public Sub StartOpensTheActiveProjectsStartPlanWithItsDataAndEngine()
    Dim dir As String = TestEnv.CreateDemoProject("Start")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
      Assert.Equal(Path.Combine(dir, "demo.dwf"), viewer.DWFPath)
      Assert.NotNull(XMLDoc.CurrentXMLDoc)
      Assert.Equal(3, XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Count)
      Assert.False(XMLDoc.CurrentXMLDoc.GraphDoc.Suspended)
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>Main's flags mixed into the key/value pairs are skipped; the pairs reach the window, the session and the plug-ins; an odd rest gives no pairs.</summary>
  <Fact>
  Public Sub KeyValueArgumentsSkipTheFlagsAndReachThePlugIns()
    TestEnv.CreateDemoProject("Args")
    SetCommandLine("-nosplash", "-project", "Tests\Args", "-multiinstance", "-showToolbars", "False", "-mobile", "True")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim args = CType(TestEnv.Member(main, "pCmdLineArgs"), Dictionary(Of String, String))
      Assert.Equal({"-project", "-showToolbars", "-mobile"}, args.Keys.ToArray())
      Assert.Same(args, PlugInManager.Instance.CommandLineArgs)
      Assert.Equal(1, SessionService.Get(Of Integer)("ELDATIAView_MobileDevice", 0))
      Assert.False(CType(TestEnv.Member(main, "mnuMain"), MenuStrip).Visible)
      args.Clear()
      SetCommandLine("-console", "-project", "Tests\Args", "-mobile")
      Invoke(main, "ReadCmdLineArgs")
      Assert.Empty(args)
    Finally
      SetCommandLine()
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>An rkvview:// URL handed to the running instance asks the plug-ins for the plan, opens it and selects the element; a too short rkvid changes nothing.</summary>
  <Fact>
  Public Sub RkvviewUrlOfASecondInstanceOpensThePlanThePlugInNames()
    Dim dir = TestEnv.CreateDemoProject("Url")
    Dim data = Path.Combine(dir, "standin.xml")
    File.WriteAllText(data, "<StandInData><Plan name=""Zweiter"" rkvid=""AT0001B01G00EG"" path=""second.dwf""><Element hid=""H2""/></Plan></StandInData>")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    PropertyService.Set("StandInPlugIn.DataFile", data)
    Try
      Dim app As ELDATIAViewApplicationBase = GetType(FMainMDI).GetField("m_Application", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
      GetType(WindowsFormsApplicationBase).GetProperty("MainForm", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, main)
      GetType(ELDATIAViewApplicationBase).GetField("m_Loaded", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(app, True)
      Dim open = Sub(url As String)
                   GetType(ELDATIAViewApplicationBase).GetMethod("OnStartupNextInstance", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, {New StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)({url}), True)})
                   TestEnv.Pump(500)
                 End Sub
      Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
      open("rkvview://system/openplanbyrkvid/AT0001B01G")
      Assert.Equal(Path.Combine(dir, "demo.dwf"), viewer.DWFPath)
      open("rkvview://system/openplanandselectbyhid/H2")
      Assert.Equal(Path.Combine(dir, "second.dwf"), viewer.DWFPath)
      Assert.Equal("G2", XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Cast(Of Object).Single().Name)
      open("rkvview://system/openplanbyrkvid/AT0001B01G00EGE1")
      Assert.Equal(Path.Combine(dir, "second.dwf"), viewer.DWFPath)
    Finally
      PropertyService.Set("StandInPlugIn.DataFile", Nothing)
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>Bounds, tool strip places and the dock layout are saved on close and come back at the next start, which also lists the profile backup the save wrote.</summary>
  <Fact>
  Public Sub WindowStateToolStripsAndDockLayoutComeBackAndTheBackupIsListed()
    TestEnv.CreateDemoProject("State")
    For Each f In Directory.GetFiles(Path.Combine(PlugInManager.AppDataPath, "Profile"), "*.bak_*")
      File.Delete(f)
    Next
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
    main.Bounds = New Rectangle(40, 30, 900, 650)
    CType(TestEnv.Member(viewer, "toolContainer"), ToolStripContainer).RightToolStripPanel.Join(TestEnv.Member(viewer, "toolMeasure"), 0)
    CType(TestEnv.Member(main, "InfoPanelDocWnd"), DockContent).Hide()
    TestEnv.Pump(200)
    TestEnv.CloseMain(main)
    main = TestEnv.ShowMainWindow()
    Try
      viewer = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
      Assert.Equal(New Rectangle(40, 30, 900, 650), main.Bounds)
      Assert.Same(CType(TestEnv.Member(viewer, "toolContainer"), ToolStripContainer).RightToolStripPanel, CType(TestEnv.Member(viewer, "toolMeasure"), ToolStrip).Parent)
      Assert.True(CType(TestEnv.Member(main, "InfoPanelDocWnd"), DockContent).IsHidden)
      Dim backups = CType(TestEnv.Member(main, "ProfilbackupLadenToolStripMenuItem"), ToolStripMenuItem).DropDownItems
      Assert.Equal(1, backups.Count)
      Assert.StartsWith(Now.ToString("d"), backups(0).Text)
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>Session values set by others open the print values, bring a plug-in to the front (opening it); the window's own values are ignored.</summary>
  <Fact>
  Public Sub SessionValuesFromOutsideDriveTheMainWindow()
    TestEnv.CreateDemoProject("Session")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      SessionService.Set("ELDATIAView_Main", "ELDATIAView_Plugin_Foreground", "FMS Baum")
      Assert.False(PlugInManager.Instance.LoadedPlugIns.ContainsKey("FMS Baum"))
      SessionService.Set("Leitstand", "ELDATIAView_Print_PlkCurrent_Plannummer", "P-17")
      SessionService.Set("Leitstand", "ELDATIAView_Plugin_Foreground", "fms baum")
      TestEnv.Pump(200)
      Assert.Equal("P-17", FSimplePrint.SessionValues("Plannummer"))
      Assert.True(PlugInManager.Instance.LoadedPlugIns.ContainsKey("FMS Baum"))
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>Admin login shows the Ansicht menu; each entry shows its dock window, floating windows dock back, full screen hides menu and status strip and brings them back.</summary>
  <Fact>
  Public Sub AnsichtShowsEachDockWindowDocksFloatingOnesAndTogglesFullScreen()
    TestEnv.CreateDemoProject("Ansicht")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Invoke(main, "MakeAdmin")
      Assert.True(CType(TestEnv.Member(main, "AnsichtToolStripMenuItem"), ToolStripMenuItem).Visible)
      Dim entries = {"mnuViewerDoc:ViewerDocWnd", "mnuProjectDoc:ProjectDocWnd", "mnuExplorerDoc:ProjectFileTreeDocWnd", "mnuPropertyDoc:PropertyDocWnd",
                     "mnuFileLinksDoc:FileLinksDocWnd", "mnuThemeConfigDoc:ThemeConfigDocWnd", "mnuDWFLayer:DWFLayerDocWnd", "mnuLayerDoc:LayerDocWnd",
                     "mnuConfigDoc:ConfigDocWnd", "mnuPluginDoc:PlugInDocWnd", "mnuProfilesDoc:ProfilesDocWnd", "mnuTermineDoc:TermineDocWnd", "mnuInfoPanel:InfoPanelDocWnd"}
      For Each entry In entries
        Dim wnd = CType(TestEnv.Member(main, entry.Split(":"c)(1)), DockContent)
        wnd.Hide()
        Menu(main, entry.Split(":"c)(0))
        Assert.False(wnd.IsHidden, entry)
        Assert.Same(TestEnv.Member(main, "dockpanMain"), wnd.DockPanel)
      Next
      Dim props = CType(TestEnv.Member(main, "PropertyDocWnd"), DockContent)
      Dim docked = props.DockState
      props.DockState = DockState.Float
      Menu(main, "mnuDockFenster")
      Assert.Equal(docked, props.DockState)
      Dim status = CType(TestEnv.Member(main, "stsMain"), StatusStrip)
      Menu(main, "VollbildToolStripMenuItem")
      Assert.False(status.Visible)
      Menu(main, "VollbildToolStripMenuItem")
      Assert.True(status.Visible)
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>Datei: save writes the changed XML data; the Austria map entry opens the plan the setting names.</summary>
  <Fact>
  Public Sub DateiSavesTheXmlDataAndOpensTheAustriaMap()
    Dim dir = TestEnv.CreateDemoProject("Datei")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Dim settings As Object = GetType(FMainMDI).Assembly.GetType("TORTERIO.Settings").GetProperty("Default").GetValue(Nothing)
    Dim oldMap = settings("us_MapAustria")
    Try
      Dim doc = XMLDoc.CurrentXMLDoc
      doc.GraphDoc.GraphObjects.Cast(Of Object).First().Name = "Umbenannt"
      Assert.True(doc.Changed)
      Menu(main, "mnuSaveXMLDoc")
      Assert.False(doc.Changed)
      Assert.True(File.Exists(XMLDoc.StoragePath(doc.XMLPath, doc.Compress, doc.Binary)))
      settings("us_MapAustria") = Path.Combine(dir, "second.dwf")
      Menu(main, "mnuLoadMapAustria")
      TestEnv.Pump(800)
      Assert.Equal(Path.Combine(dir, "second.dwf"), CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc).DWFPath)
    Finally
      settings("us_MapAustria") = oldMap
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>The log file goes zipped into a mail of the Outlook stand-in, reached through the program's own CreateObject line.</summary>
  <Fact>
  Public Sub SendLogFileZipsTheLogIntoAMail()
    TestEnv.CreateDemoProject("Log")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim before = Directory.GetDirectories(Path.GetTempPath(), "Mail_*")
      Menu(main, "tsmSendLoggFile")
      Dim mail = Directory.GetDirectories(Path.GetTempPath(), "Mail_*").Except(before).Single()
      Assert.True(File.Exists(Path.Combine(mail, "Log.zip")))
      Assert.Contains("support@mail.example", File.ReadAllText(Path.Combine(mail, "message.txt")))
      Assert.False(File.Exists(Path.Combine(PlugInManager.AppDataPath, "Log", "CopyLog.txt")))
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

End Class
