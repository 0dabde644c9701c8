Imports TORTERIO.XMLStructure.XMLDocument

Public Class StartTests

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
      main.Close()
    End Try
  End Sub

End Class
