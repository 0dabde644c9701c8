Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

''' <summary>The data model: the project list, the plan's data document, layer settings.</summary>
Public Class LibraryXMLStructureTests

  Private Shared Function TempDir() As String
    Dim dir = Path.Combine(Path.GetTempPath(), "torterio-tests", "xml-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(dir)
    Return dir
  End Function

  <Fact>
  Public Sub ProjectsAreSavedAndLoadedBackAndChangesAreTracked()
    Dim dir = TempDir()
    Dim file = Path.Combine(dir, "Projects", "Projects.xml")
    XMLProject.LoadProjects(file)
    XMLProject.AddProjectGroup("G1")
    Assert.True(XMLProject.AddProject("P1"))
    Assert.False(XMLProject.AddProject("P1"))
    Dim p As XMLProject = XMLProject.XMLProjects("P1")
    p.GroupName = "G1"
    p.RootDWF = Path.Combine(dir, "plan.dwf")
    p.DataSources.Add(TORTERIODataSource.Create("DS", "System.Data.SqlClient", "Server=x", True))
    p.Active = True
    XMLProject.ActiveProjectGroup = "G1"
    XMLProject.SaveProjects(file)
    Assert.False(XMLProject.Changed)
    p.Name = "P1neu"
    Assert.True(XMLProject.Changed)
    Assert.Equal("P1neu", XMLProject.ActiveProjectGroupClass.Projects(0))
    XMLProject.SaveProjects(file)
    XMLProject.LoadProjects(file)
    Dim back = XMLProject.ActiveProject
    Assert.False(XMLProject.Changed)
    Assert.Equal("P1neu", back.Name)
    Assert.Equal("G1", back.GroupName)
    Assert.Equal(dir, back.StartFolder)
    Assert.Equal("Server=x", back.DefaultDataSource.ConnStr)
    Assert.Equal("G1", XMLProject.ActiveProjectGroup)
  End Sub

  ''' <summary>The demo plan's data file, loaded as the viewer loads it, given a file link and appointments, saved and read back in every storage variant.</summary>
  <Fact>
  Public Sub DataDocumentRoundTripsInEveryStorageVariant()
    Dim dir = TestEnv.CreateDemoProject("XmlDoc")
    Dim xmlPath = Path.Combine(dir, "demo.xml")
    Dim doc = XMLDoc.LoadFromXML(xmlPath, False, False, False)
    Dim node As TORTERIOGraphNode = CType(doc.GraphDoc.GraphObjects("G1"), ISHGBase).AttachedObjects
    Assert.Equal("1.01", CStr(node.ThemeFieldValColl("Nummer")))
    Assert.False(doc.Changed)
    node.ThemeFieldValues("Nummer") = "1.01a"
    node.AddFileLink(New TORTERIOFileLink With {.Link = Path.Combine(dir, "doc.pdf"), .Termine = New Collection})
    node.FileLinks(0).Termine.Add(New TORTERIOTermin With {.Name = "T1", .Type = "Anruf"}, "T1")
    node.Termine = New Collection
    node.Termine.Add(New TORTERIOTermin With {.Name = "T2"}, "T2")
    Assert.True(doc.Changed)
    Dim expected = doc.ToXml().ToString()
    File.Delete(xmlPath)
    For Each binary In {False, True}
      For Each compress In {False, True}
        doc.Binary = binary : doc.Compress = compress
        Assert.True(doc.Save(False))
        Assert.False(doc.Changed)
        Dim stored = XMLDoc.StoragePath(xmlPath, compress, binary)
        Dim bytes = File.ReadAllBytes(stored)
        Assert.Equal(compress, bytes(0) = &H1F AndAlso bytes(1) = &H8B)
        Assert.Equal(Not compress AndAlso Not binary, File.ReadAllText(stored).TrimStart(ChrW(&HFEFF)).StartsWith("<"))
        Dim back = XMLDoc.LoadFromXML(xmlPath, compress, False, binary)
        Assert.Equal(expected, back.ToXml().ToString())
        Dim el As ISHGBase = back.GraphDoc.GraphObjects("G1")
        Dim n2 As TORTERIOGraphNode = el.AttachedObjects
        Assert.Same(el, n2.GElement)
        Assert.Equal("Raum", n2.Theme.ThemeName)
        Assert.Equal("1.01a", CStr(n2.ThemeFieldValColl("Nummer")))
        Assert.Equal("Anruf", CType(n2.FileLinks(0).Termine("T1"), TORTERIOTermin).Type)
        Assert.Equal("T2", CType(n2.Termine("T2"), TORTERIOTermin).Name)
        File.Delete(stored)
      Next
    Next
  End Sub

  ''' <summary>Selecting an element in the viewer (its theme fields shown, one without a value) leaves the plan's data unchanged; an edit in the grid marks it changed.</summary>
  <Fact>
  Public Sub SelectingAnElementDoesNotMarkTheDataChangedAnEditDoes()
    TestEnv.CreateDemoProject("Select")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim doc = XMLDoc.CurrentXMLDoc
      Dim g2 As ISHGBase = doc.GraphDoc.GraphObjects("G2")
      g2.SelectMe()
      TestEnv.Pump(200)
      Dim shown = TryCast(CType(TestEnv.Member(main, "PlugInDocWnd"), PlugInDoc).PManager.PropertyGrid.SelectedObject, TORTERIOTypeDescriptor)
      Assert.NotNull(shown)
      Assert.False(doc.Changed)
      shown("Flaeche") = 12.5
      Assert.True(doc.Changed)
      Assert.Equal(12.5, CType(g2.AttachedObjects, TORTERIOGraphNode).ThemeFieldValColl("Flaeche"))
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>A layer setting stored in the LayerSettings folder and read back switches the current plan's engine layers, and its tool strip button switches them back.</summary>
  <Fact>
  Public Sub LayerSettingSwitchesTheEnginesLayers()
    Dim dir = TestEnv.CreateDemoProject("LayerSetting")
    Dim doc = XMLDoc.LoadFromXML(Path.Combine(dir, "demo.xml"), False, False, False)
    Dim previous = XMLDoc.CurrentXMLDoc
    XMLDoc.CurrentXMLDoc = doc
    Try
      Dim strip As New ToolStrip
      Dim folder = Path.Combine(dir, "LayerSettings")
      LayerSettingsManager.InitLayerSettings(strip, Nothing, folder, Nothing)
      Dim s = LayerSettingsManager.AddSetting("Räume aus")
      s.RKVVLayerNames.Add("Räume")
      s.Status = LayerSettingStatusEnum.Hide
      LayerSettingsManager.SaveSettings()
      LayerSettingsManager.InitLayerSettings(strip, Nothing, folder, Nothing)
      LayerSettingsManager.ApplyLayerSettings(True)
      Dim layer = doc.GraphDoc.LayerManager.GetLayer("Räume")
      Assert.True(layer.Frozen)
      Assert.Equal(1, strip.Items.Count)
      strip.Items(0).PerformClick()
      Assert.False(layer.Frozen)
      LayerSettingsManager.LayerSettings.Values.First().DisplayScaleUpper = "1:100"
      LayerSettingsManager.DisplayScaleChanged(500)
      Assert.True(layer.Frozen)
    Finally
      LayerSettingsManager.LayerSettings.Clear()
      LayerSettingsManager.DisplayScaleChanged(0)
      XMLDoc.CurrentXMLDoc = previous
    End Try
  End Sub

End Class
