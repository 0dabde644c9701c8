Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure.XMLDocument

''' <summary>The plug-in host with the stand-in plug-ins of the test output's plugins folder.</summary>
Public Class LibraryPlugInTests

  ''' <summary>The main window finds the plug-ins, opens one in a dock window; the plug-in's request to open a plan reaches the viewer, and the plug-in is initialised again with the new plan and reads the session's user.</summary>
  <Fact>
  Public Sub PlugInsAreFoundAndOpenedAndTheirRequestsReachTheHost()
    Dim dir = TestEnv.CreateDemoProject("PlugIns")
    Dim main = TestEnv.ShowMainWindow()
    Try
      Dim plugInDoc As PlugInDoc = TestEnv.Member(main, "PlugInDocWnd")
      Dim mgr = plugInDoc.PManager
      Assert.Same(mgr, PlugInManager.Instance)
      Dim tree = mgr.PlugIn("FMS Baum")
      Assert.NotNull(tree)
      Assert.NotNull(mgr.PlugIn("Dynamic Data Object Extension Service Loader").PlugIn)
      Assert.True(mgr.ElementsDataProviders.ContainsKey("BaseObjectData"))
      plugInDoc.OpenPlugIn(tree)
      Assert.True(mgr.LoadedPlugIns.ContainsKey("FMS Baum"))
      Assert.Contains("demo.xml", CStr(CObj(tree.PlugIn).StatusText))
      SessionService.Set("UID", 7)
      mgr.OpenDrawingWaitForNew(Path.Combine(dir, "second.dwf"))
      TestEnv.Pump(500)
      Dim viewer As ViewerDoc = TestEnv.Member(main, "ViewerDocWnd")
      Assert.Equal(Path.Combine(dir, "second.dwf"), viewer.DWFPath)
      Dim status = CStr(CObj(tree.PlugIn).StatusText)
      Assert.StartsWith("UID 7 ", status)
      Assert.EndsWith("second.xml", status)
    Finally
      SessionService.Set("UID", 0)
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>A query goes to the plug-in it names, which answers from the data file named by its property.</summary>
  <Fact>
  Public Sub QueryInformationIsAnsweredByTheNamedPlugInFromItsPropertyFile()
    TestEnv.PrepareLikeMain()
    Dim dir = Path.Combine(Path.GetTempPath(), "torterio-tests", "query-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(dir)
    Dim data = Path.Combine(dir, "data.xml")
    File.WriteAllText(data, "<StandInData><Plan name=""P"" rkvid=""R1"" path=""plans/p.dwf""><Element hid=""H9""/></Plan></StandInData>")
    Dim mgr As New PlugInManager(Application.StartupPath & "\plugins\", Nothing, Nothing, Nothing)
    mgr.LoadPlugIns()
    PropertyService.Set("StandInPlugIn.DataFile", data)
    Try
      Dim expected = Path.Combine(dir, "plans", "p.dwf")
      Assert.Equal(expected, mgr.QueryInformation("rkvid:R1", "FMS Baum", Nothing))
      Assert.Equal(expected, mgr.QueryInformation("dwffromhid:H9", "Dynamic Data Object Extension Service Loader", Nothing))
      Assert.Null(mgr.QueryInformation("rkvid:R1", "Dynamic Data Object Extension Service Loader", Nothing))
      Assert.Null(mgr.QueryInformation("rkvid:R1", "No such plug-in", Nothing))
    Finally
      PropertyService.Set("StandInPlugIn.DataFile", Nothing)
    End Try
  End Sub

End Class
