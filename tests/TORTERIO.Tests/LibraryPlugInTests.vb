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
      Dim status = CType(TestEnv.Member(tree.PlugIn, "m_Status"), Label)
      Assert.Contains("demo.xml", status.Text)
      SessionService.Set("UID", 7)
      mgr.OpenDrawingWaitForNew(Path.Combine(dir, "second.dwf"))
      TestEnv.Pump(500)
      Dim viewer As ViewerDoc = TestEnv.Member(main, "ViewerDocWnd")
      Assert.Equal(Path.Combine(dir, "second.dwf"), viewer.DWFPath)
      Assert.StartsWith("UID 7 ", status.Text)
      Assert.EndsWith("second.xml", status.Text)
    Finally
      SessionService.Set("UID", 0)
      TestEnv.CloseMain(main)
    End Try
  End Sub

End Class
