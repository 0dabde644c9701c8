Imports System.Reflection
Imports System.Xml.Linq
Imports TORTERIO.PlugInLib
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports WeifenLuo.WinFormsUI.Docking

''' <summary>The dock windows as the main window creates and joins them.</summary>
Public Class DockTests

  ''' <summary>Answers an input box (or a file dialog's name box) with text, then, if given, the message that follows with answer.</summary>
  Private Shared Sub Enter(text As String, Optional button As String = Nothing, Optional answer As String = Nothing)
    WhenShown(Of Form)(Sub(f)
                If answer IsNot Nothing Then WhenShown(Of Form)(Sub(m) Press(m, answer))
                Dim box As Control = If(CType(Controls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown), Control),
                                        Controls(f).OfType(Of TextBox)().First(Function(t) Not t.Multiline))
                box.Text = text
                If button Is Nothing Then f.AcceptButton.PerformClick() Else Press(f, button)
              End Sub)
  End Sub

  Private Shared ReadOnly Property Settings As Object
    Get
      Return GetType(FMainMDI).Assembly.GetType("TORTERIO.Settings").GetProperty("Default", BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Get
  End Property


  ''' <summary>
  ''' Projects.xml with two projects in group Tests (Alpha active on a.dwf, Beta on b\second.dwf) and
  ''' group G2 with Gamma on its own folder.
  ''' </summary>
  Private Shared Function WriteProjects() As String()
    Dim dirs = {TestEnv.CreateDemoProject("Alpha"), TestEnv.CreateDemoProject("Beta"), TestEnv.CreateDemoProject("Gamma")}
    Dim file = Path.Combine(PlugInManager.AppDataPath, "Projects", "Projects.xml")
    Dim projects = XDocument.Load(file)
    Dim gamma = projects.Root.Element("Project")
    Dim alpha As New XElement(gamma) : alpha.SetAttributeValue("Name", "Alpha") : alpha.SetAttributeValue("RootDWF", Path.Combine(dirs(0), "demo.dwf")) : alpha.SetAttributeValue("StartFolder", dirs(0))
    Dim beta As New XElement(gamma) : beta.SetAttributeValue("Name", "Beta") : beta.SetAttributeValue("Active", "False") : beta.SetAttributeValue("RootDWF", Path.Combine(dirs(1), "second.dwf")) : beta.SetAttributeValue("StartFolder", dirs(1))
    gamma.SetAttributeValue("Group", "G2") : gamma.SetAttributeValue("Active", "False")
    projects.Root.Add(New XElement("Group", New XAttribute("Name", "G2")))
    gamma.AddBeforeSelf(alpha, beta)
    projects.Save(file)
    Return dirs
  End Function

  <Fact>
  Public Sub AProjectSwitchLoadsItsStartPlanAndTheExplorerShowsItsFolder()
    Dim dirs = WriteProjects()
    ' No project is flagged active, so the window starts without a plan, as a new process would.
    Dim file = Path.Combine(PlugInManager.AppDataPath, "Projects", "Projects.xml")
    Dim list = XDocument.Load(file)
    list.Root.Element("Project").SetAttributeValue("Active", "False")
    list.Save(file)
    XMLDoc.CurrentXMLDoc = Nothing
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim doc As ProjectDoc = CType(TestEnv.Member(main, "ProjectDocWnd"), ProjectDoc)
      Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
      ' Right-click, double-click and keys in the graphics window do nothing without a plan.
      TestEnv.Mouse(viewer, "OnMouseDown", 10, 10, MouseButtons.Right)
      TestEnv.Mouse(viewer, "OnMouseDoubleClick", 10, 10)
      For Each key In {Keys.D, Keys.ControlKey}
        For Each name In {"OnKeyDown", "OnKeyUp"}
          GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(TestEnv.Member(viewer, "dwfMain"), {New KeyEventArgs(key)})
        Next
      Next
      Dim projects = CType(TestEnv.Member(doc, "cmbProjects"), ComboBox)
      projects.SelectedIndex = projects.Items.IndexOf("Beta")
      TestEnv.Pump(1500)
      Assert.Equal("Beta", XMLProject.ActiveProject.Name)
      Assert.Equal(Path.Combine(dirs(1), "second.dwf"), viewer.DWFPath)
      Menu(main, "mnuExplorerDoc")
      Dim tree = CType(TestEnv.Member(TestEnv.Member(main, "ProjectFileTreeDocWnd"), "trvDirTree"), AsyncTreeView)
      Assert.Equal(dirs(1), tree.BaseDir)
      ' A group chosen in the group combo loads its first project (Mono raises no TextChanged for it).
      Dim groups = CType(TestEnv.Member(doc, "cmbProjGroups"), ComboBox)
      groups.SelectedIndex = groups.Items.IndexOf("G2")
      TestEnv.Pump(1500)
      Assert.Equal("Gamma", XMLProject.ActiveProject.Name)
      Assert.Equal(Path.Combine(dirs(2), "demo.dwf"), viewer.DWFPath)
      Assert.Equal(dirs(2), tree.BaseDir)
      ' A project of another group whose plan is missing fails to load, and the previous group stays.
      IO.File.Delete(Path.Combine(dirs(0), "demo.dwf"))
      Dim projectTree = CType(TestEnv.Member(doc, "trvProjects"), TreeView)
      Dim alpha = projectTree.Nodes("Tests").Nodes("Alpha")
      alpha.Checked = True
      WhenShown(Of Form)(Sub(f)
                           WhenShown(Of Form)(Sub(m) Press(m, "OK"))
                           Press(f, "Yes")
                         End Sub)
      TestEnv.CallPrivate(doc, "trvProjects_NodeMouseClick", projectTree, New TreeNodeMouseClickEventArgs(alpha, MouseButtons.Left, 1, 0, 0))
      Assert.Equal("G2", XMLProject.ActiveProjectGroup)
      Assert.Equal("G2", groups.Text)
      Assert.Equal("Gamma", projects.Text)
    Finally
      CloseMain(main)
    End Try
  End Sub

  ''' <summary>Switching project asks about the changed plan first; Ja saves it.</summary>
  <Fact>
  Public Sub AProjectSwitchAsksToSaveTheChangedPlan()
    WriteProjects()
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim doc = XMLDoc.CurrentXMLDoc
      doc.GraphDoc.GraphObjects.Cast(Of ISHGBase).First().Name = "Umbenannt"
      Dim question As String = Nothing
      WhenShown(Of Form)(Sub(f)
                           question = f.Text
                           Press(f, "Yes")
                         End Sub)
      Dim projects = CType(TestEnv.Member(TestEnv.Member(main, "ProjectDocWnd"), "cmbProjects"), ComboBox)
      projects.SelectedIndex = projects.Items.IndexOf("Beta")
      TestEnv.Pump(1500)
      Assert.Equal("Plan speichern", question)
      Assert.Equal("Beta", XMLProject.ActiveProject.Name)
      Assert.False(doc.Changed)
      Assert.Contains("Umbenannt", XMLDoc.LoadFromXML(doc.XMLPath, doc.Compress, False, doc.Binary).ToXml().ToString())
    Finally
      CloseMain(main)
    End Try
  End Sub

  ''' <summary>A new group and project are saved to Projects.xml; deleting a project that is not active keeps the active one.</summary>
  <Fact>
  Public Sub NewGroupAndProjectAreSavedAndAnInactiveProjectIsDeleted()
    WriteProjects()
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim doc As ProjectDoc = CType(TestEnv.Member(main, "ProjectDocWnd"), ProjectDoc)
      Dim tree = CType(TestEnv.Member(doc, "trvProjects"), TreeView)
      Dim menuClick = Sub(name As String) TestEnv.CallPrivate(doc, "cmnuProjectTree_ItemClicked", TestEnv.Member(doc, "cmnuProjectTree"), New ToolStripItemClickedEventArgs(CType(TestEnv.Member(doc, name), ToolStripItem)))
      Enter("Neu")
      menuClick("mnuNewProjectGroup")
      tree.SelectedNode = tree.Nodes("Neu")
      Enter("Delta")
      menuClick("mnuNewProject")
      tree.SelectedNode = tree.Nodes("Tests").Nodes("Beta")
      WhenShown(Of Form)(Sub(f) Press(f, "Yes"))
      menuClick("mnuDeleteProject")
      ' Reload with no node selected does nothing.
      tree.SelectedNode = Nothing
      menuClick("mnuReload")
      menuClick("mnuSaveProjects")
      Dim saved = XDocument.Load(Path.Combine(PlugInManager.AppDataPath, "Projects", "Projects.xml")).Root
      Assert.Contains("Neu", saved.Elements("Group").Select(Function(g) CStr(g.Attribute("Name"))))
      Assert.Equal({"Alpha", "Gamma", "Delta"}, saved.Elements("Project").Select(Function(p) CStr(p.Attribute("Name"))).ToArray())
      Assert.Equal("Neu", CStr(saved.Elements("Project").Last().Attribute("Group")))
      Assert.Equal("Alpha", XMLProject.ActiveProject.Name)
    Finally
      CloseMain(main)
    End Try
  End Sub

  ''' <summary>The include/exclude filters from the settings and the name filter; dialog mode lists the checked files.</summary>
  <Fact>
  Public Sub TheExplorerFiltersAndItsDialogModeReturnsTheCheckedFiles()
    WithMain("Dock", Sub(main, dir)
               File.WriteAllText(Path.Combine(dir, "notes.pdf"), "pdf")
               Menu(main, "mnuExplorerDoc")
               Dim explorer As ProjectFileTreeDoc = CType(TestEnv.Member(main, "ProjectFileTreeDocWnd"), ProjectFileTreeDoc)
               Dim tree = CType(TestEnv.Member(explorer, "trvDirTree"), AsyncTreeView)
               Dim names = Function() tree.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
               CType(TestEnv.Member(explorer, "cmdRefreshFileTree"), Button).PerformClick()
               TestEnv.Pump(500)
               Assert.Equal({"demo.dwf", "notes.pdf", "second.dwf"}, names())
               Dim filter = CType(TestEnv.Member(explorer, "txtFileTreeFilter"), TextBox)
               filter.Text = "sec"
               TestEnv.CallPrivate(explorer, "txtFileTreeFilter_KeyDown", filter, New KeyEventArgs(Keys.Enter))
               TestEnv.Pump(500)
               Assert.Equal({"second.dwf"}, names())
               filter.Text = ""

               Dim dlg As New ProjectFileTreeDoc With {.ShowAsDialog = True}
               dlg.InitProjectFileTree("*.dwf", "")
               dlg.TreeCheckBoxes = True
               WhenShown(Of Form)(Sub(f)
                           TestEnv.Pump(500)
                           CType(TestEnv.Member(f, "trvDirTree"), TreeView).Nodes(1).Checked = True
                           CType(TestEnv.Member(f, "cmdOK"), Button).PerformClick()
                         End Sub)
               Assert.Equal(DialogResult.OK, dlg.ShowDialog())
               Assert.Equal({Path.Combine(dir, "second.dwf")}, dlg.CheckedNodes.Select(Function(n) CType(n.Tag, AsyncTreeView.NodeInfo).FileName).ToArray())
             End Sub)
  End Sub

  <Fact>
  Public Sub APropertyEditedInThePropertyWindowIsPublishedForAnElementWithoutId()
    WithMain("Dock", Sub(main, dir)
               ClickAt(CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc), 200, 50)
               Dim element = CType(XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0), ISHGBase)
               Assert.Equal("G2", element.Name)
               element.ELDATIAId = ""
               Dim doc As PropertyDoc = CType(TestEnv.Member(main, "PropertyDocWnd"), PropertyDoc)
               Dim grid = CType(TestEnv.Member(doc, "prgObject"), PropertyGrid)
               Dim prop = ComponentModel.TypeDescriptor.GetProperties(grid.SelectedObject)("Flaeche")
               prop.SetValue(grid.SelectedObject, "42")
               TestEnv.CallPrivate(doc, "prgObject_PropertyValueChanged", grid, Nothing)
               Assert.Equal("42", CStr(CType(element.AttachedObjects, TORTERIOGraphNode).ThemeFieldValColl("Flaeche")))
               Dim published = CType(TestEnv.Member(PlugInManager.Instance.ElementsDataProviders("BaseObjectData"), "m_Published"), Dictionary(Of String, String()))
               Assert.True(published.ContainsKey("G2"))
             End Sub)
  End Sub

  ''' <summary>A file dropped on the links list becomes a link of the node and opens in its program; a new appointment of the link is listed in the appointments window.</summary>
  <Fact>
  Public Sub AFileLinkIsAddedAndOpenedAndAnAppointmentReachesTheAppointmentsWindow()
    WithMain("Dock", Sub(main, dir)
               Dim marker = Path.Combine(dir, "opened.txt")
               Dim script = Path.Combine(dir, "open.sh")
               File.WriteAllText(script, "#!/bin/sh" & vbLf & "echo ok > '" & marker & "'" & vbLf)
               Process.Start("chmod", "+x " & script).WaitForExit()
               ClickAt(CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc), 200, 50)
               Menu(main, "mnuFileLinksDoc")
               Dim links As FileLinksDoc = CType(TestEnv.Member(main, "FileLinksDocWnd"), FileLinksDoc)
               Dim list = CType(TestEnv.Member(links, "lstDocuments"), ListView)
               Dim data As New DataObject(DataFormats.FileDrop, New String() {script})
               TestEnv.CallPrivate(links, "lstDocuments_DragDrop", list, New DragEventArgs(data, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
               Assert.Equal(script, links.SelectedGraphNode.FileLinks.Single().Link)
               list.Items(0).Selected = True
               TestEnv.CallPrivate(links, "cmnuDocumentList_ItemClicked", TestEnv.Member(links, "cmnuDocumentList"), New ToolStripItemClickedEventArgs(CType(TestEnv.Member(links, "mnuLinkOpen"), ToolStripItem)))
               Dim until = Now.AddSeconds(5)
               While Not File.Exists(marker) AndAlso Now < until
                 TestEnv.Pump(100)
               End While
               Assert.True(File.Exists(marker))

               WhenShown(Of Form)(Sub(f)
                           Controls(f).OfType(Of TextBox)().First(Function(t) Not t.Multiline).Text = "Begehung"
                           f.AcceptButton.PerformClick()
                         End Sub)
               Menu(links, "tsbNewTermin")
               ' The appointment list follows the selected link, so the appointment is the link's.
               Assert.Equal("G2", CType(links.SelectedGraphNode.FileLinks.Single().Termine(1), TORTERIOTermin).ParObject)
               Menu(main, "mnuTermineDoc")
               Dim termine = CType(TestEnv.Member(TestEnv.Member(main, "TermineDocWnd"), "lstTermine"), ListView)
               ' A layout saved earlier may have left the window open: its list is read again by its button.
               Menu(TestEnv.Member(main, "TermineDocWnd"), "tsbRefresh")
               Assert.Equal({"Begehung", "G2"}, {termine.Items(0).SubItems(1).Text, termine.Items(0).SubItems(3).Text})
             End Sub)
  End Sub

  ''' <summary>A link whose program cannot be started reports it instead of failing in the menu handler.</summary>
  <Fact>
  Public Sub ALinkThatCannotBeStartedIsReported()
    Dim file = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".pdf")
    IO.File.WriteAllText(file, "pdf")
    Dim shown As String = Nothing
    WhenShown(Of Form)(Sub(f)
                shown = f.Text
                f.Close()
              End Sub)
    Dim link As New TORTERIOFileLink With {.Link = file}
    link.OpenLink()
    Assert.Equal("Fehler", shown)
  End Sub

  <Fact>
  Public Sub PlugInTabsShowInTheInfoPanel()
    WithMain("Dock", Sub(main, dir)
               PlugInManager.Instance.InfoPanel.TabPages.Add(New TabPage("Plug-in"))
               Menu(main, "mnuInfoPanel")
               Dim panel As InfoPanelDoc = CType(TestEnv.Member(main, "InfoPanelDocWnd"), InfoPanelDoc)
               Dim tabs = CType(TestEnv.Member(panel, "tabMain"), TabControl)
               Assert.Equal("Plug-in", tabs.TabPages(tabs.TabPages.Count - 1).Text)
               Assert.Same(TestEnv.Member(panel, "cmnuTabControl"), panel.TabPageContextMenuStrip)
             End Sub)
  End Sub

  ''' <summary>The stand-in plug-in is listed, opens from the list, and its "load at start" mark is kept and shown again.</summary>
  <Fact>
  Public Sub APlugInIsFoundAndOpenedFromThePlugInWindowAndMarkedForTheStart()
    WithMain("Dock", Sub(main, dir)
               Dim startup = Settings.ss_PlugInStartUp
               Try
                 Menu(main, "mnuPluginDoc")
                 Dim doc As PlugInDoc = CType(TestEnv.Member(main, "PlugInDocWnd"), PlugInDoc)
                 Dim tree = CType(TestEnv.Member(doc, "trvPlugIns"), TreeView)
                 Dim search = CType(TestEnv.Member(doc, "tbSearch"), TextBox)
                 search.Text = "FMS"
                 Dim node = tree.Nodes.Cast(Of TreeNode)().Single()
                 Assert.Equal("FMS Baum", node.Text)
                 tree.SelectedNode = node
                 Dim check = CType(TestEnv.Member(doc, "chkLoadPlugIn"), CheckBox)
                 check.Checked = True
                 tree.SelectedNode = Nothing
                 tree.SelectedNode = node
                 Assert.True(check.Checked)
                 ' A new filter rebuilds the tree without a selection; the checkbox then changes no setting.
                 Dim marked As String = Settings.ss_PlugInStartUp
                 search.Text = "FM"
                 check.Checked = False
                 Assert.Equal(marked, Settings.ss_PlugInStartUp)
                 ' A matching folder keeps its plug-ins once.
                 Dim folder As New TreeNode("Tools")
                 folder.Nodes.Add("FMS Baum")
                 Assert.Equal(1, CType(TestEnv.CallPrivate(doc, "FilterNode", folder, ""), TreeNode).Nodes.Count)
                 TestEnv.CallPrivate(doc, "trvPlugIns_NodeMouseDoubleClick", tree, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 2, 0, 0))
                 TestEnv.Pump(300)
                 Assert.True(doc.PManager.LoadedPlugIns.ContainsKey("FMS Baum"))
                 Assert.Contains(Application.OpenForms.OfType(Of FDockContentTemplate)(), Function(f) f.Text = "FMS Baum")
               Finally
                 Settings.ss_PlugInStartUp = startup
               End Try
             End Sub)
  End Sub

  ''' <summary>A PropertyService value edited in the settings grid is saved to the config file, and saving applies the Explorer filters.</summary>
  <Fact>
  Public Sub ASettingChangedInTheConfigWindowIsSavedAndApplied()
    WithMain("Dock", Sub(main, dir)
               Dim filter = Settings.us_TreeFilter_Pos
               Try
                 Menu(main, "mnuConfigDoc")
                 Dim doc As ConfigDoc = CType(TestEnv.Member(main, "ConfigDocWnd"), ConfigDoc)
                 Dim tree = CType(TestEnv.Member(doc, "trvConfig"), TreeView)
                 Dim node = tree.Nodes.Find("tnProgSettings", True)(0)
                 tree.SelectedNode = node
                 TestEnv.CallPrivate(doc, "trvConfig_NodeMouseClick", tree, New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
                 Dim grid = CType(TestEnv.Member(doc, "prgConfig"), PropertyGrid)
                 Dim props = ComponentModel.TypeDescriptor.GetProperties(grid.SelectedObject)
                 props("ELDATIAView__Quickinfo__Delay").SetValue(grid.SelectedObject, 1234)
                 props("us_TreeFilter_Pos").SetValue(grid.SelectedObject, "*.xml")
                 CType(TestEnv.Member(doc, "cmdSaveSettings"), Button).PerformClick()
                 Dim config = XDocument.Load(Path.Combine(PlugInManager.AppDataPath, "Config", "ELDATIAView.xml"))
                 Assert.Equal("1234", config.Root.Elements("Property").Single(Function(p) CStr(p.Attribute("key")) = "ELDATIAView.Quickinfo.Delay").Attribute("value").Value)
                 Dim explorer = CType(TestEnv.Member(TestEnv.Member(main, "ProjectFileTreeDocWnd"), "trvDirTree"), AsyncTreeView)
                 Assert.Equal("*.xml", explorer.FilesInclude)
               Finally
                 Settings.us_TreeFilter_Pos = filter
                 Settings.Save()
               End Try
             End Sub)
  End Sub

  ''' <summary>A new profile keeps the layout it was saved with and brings it back when made current; a save keeps a backup.</summary>
  <Fact>
  Public Sub AProfileIsSavedAndRestoredWithItsLayout()
    WithMain("Dock", Sub(main, dir)
               Dim current = Settings.ss_CurrentProfile
               Try
                 Menu(main, "mnuExplorerDoc")
                 Menu(main, "mnuProfilesDoc")
                 Dim doc As ProfilesDoc = CType(TestEnv.Member(main, "ProfilesDocWnd"), ProfilesDoc)
                 Dim name = "P" & Guid.NewGuid().ToString("N").Substring(0, 6)
                 Enter(name)
                 CType(TestEnv.Member(doc, "cmdNew"), Button).PerformClick()
                 Dim file = Path.Combine(PlugInManager.AppDataPath, "Profile", name & ".profile")
                 Assert.True(IO.File.Exists(file))
                 Dim explorer = CType(TestEnv.Member(main, "ProjectFileTreeDocWnd"), DockContent)
                 explorer.Hide()
                 doc.SetCurrentProfile(name.ToLower(), doc.DeserDockContent)
                 TestEnv.Pump(500)
                 Assert.Equal(name.ToLower(), Settings.ss_CurrentProfile)
                 Assert.False(CType(TestEnv.Member(main, "ProjectFileTreeDocWnd"), DockContent).IsHidden)
                 doc.SaveProfileFunc(name.ToLower())
                 Assert.Single(Directory.GetFiles(Path.GetDirectoryName(file), name & ".profile.bak_*"))
               Finally
                 Settings.ss_CurrentProfile = current
                 Settings.Save()
               End Try
             End Sub)
  End Sub

  ''' <summary>Twenty profile backups in the folder: a save removes the oldest ones, not the newest backup of a profile whose name sorts first.</summary>
  <Fact>
  Public Sub ASaveRemovesTheOldestProfileBackupsWhateverProfileTheyBelongTo()
    WithMain("Dock", Sub(main, dir)
               Menu(main, "mnuProfilesDoc")
               Dim doc As ProfilesDoc = CType(TestEnv.Member(main, "ProfilesDocWnd"), ProfilesDoc)
               Dim name = "P" & Guid.NewGuid().ToString("N").Substring(0, 6)
               Enter(name)
               CType(TestEnv.Member(doc, "cmdNew"), Button).PerformClick()
               Dim folder = Path.Combine(PlugInManager.AppDataPath, "Profile")
               Dim old = Enumerable.Range(10, 20).Select(Function(i) Path.Combine(folder, "z.profile.bak_20000101000000" & i)).ToList()
               Dim newest = Path.Combine(folder, "0.profile.bak_2099010100000000")
               For Each f In old.Concat({newest})
                 IO.File.WriteAllText(f, "")
               Next
               doc.SaveProfileFunc(name.ToLower())
               Assert.True(IO.File.Exists(newest))
               Assert.False(IO.File.Exists(old(0)))
               For Each f In old.Concat({newest}).Where(AddressOf IO.File.Exists)
                 IO.File.Delete(f)
               Next
             End Sub)
  End Sub

  ''' <summary>The layer window shows the plan's layers from the start; a layer copied under a chosen parent takes copies of its objects.</summary>
  <Fact>
  Public Sub TheLayerWindowShowsThePlansLayersAndCopiesALayerWithItsObjects()
    WithMain("Dock", Sub(main, dir)
               Dim doc As LayerDoc = CType(TestEnv.Member(main, "LayerDocWnd"), LayerDoc)
               Dim tree = CType(TestEnv.Member(doc, "trvLayer"), TreeView)
               Assert.Equal("Räume", tree.Nodes(0).Nodes(0).Text)
               WhenShown(Of Form)(Sub(f) Press(f, "OK"))
               doc.CopyEbene(XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.GetLayer("Räume"))
               Assert.Equal(6, XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Count)
               Assert.Equal({"Räume", "Räume_Kopie"}, tree.Nodes(0).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).OrderBy(Function(t) t))
             End Sub)
  End Sub

  ''' <summary>Signs in as admin (? > Administrator) and shows Ansicht > Themenverwaltung.</summary>
  Private Shared Function ThemeConfigAsAdmin(main As FMainMDI) As ThemeConfigDoc
    PropertyService.Set("ELDATIAView.Security.AdminUser", "admin")
    PropertyService.Set("ELDATIAView.Security.AdminPasswordHash", PlugInLib.Security.SecurityProvider.HashPassword("geheim"))
    WhenShown(Of Form)(Sub(f)
                         CType(TestEnv.Member(f, "txtUser"), TextBox).Text = "admin"
                         CType(TestEnv.Member(f, "txtPassword"), TextBox).Text = "geheim"
                         CType(TestEnv.Member(f, "cmdOK"), Button).PerformClick()
                       End Sub)
    Menu(main, "mnuAdmin")
    Menu(main, "mnuThemeConfigDoc")
    Return CType(TestEnv.Member(main, "ThemeConfigDocWnd"), ThemeConfigDoc)
  End Function

  ''' <summary>An exported theme comes back by import after it was deleted (admin window, SOAP file).</summary>
  <Fact>
  Public Sub AThemeIsExportedDeletedAndImportedAgain()
    WithMain("Dock", Sub(main, dir)
               Dim doc As ThemeConfigDoc = ThemeConfigAsAdmin(main)
               Dim list = CType(TestEnv.Member(doc, "lstThemes"), ListView)
               Dim export = Path.Combine(dir, "themes.xml")
               list.Items("Raum").Selected = True
               Enter(export, "Save")
               CType(TestEnv.Member(doc, "cmdThemeExport"), Button).PerformClick()
               Assert.True(File.Exists(export))
               WhenShown(Of Form)(Sub(f) Press(f, "Yes"))
               CType(TestEnv.Member(doc, "cmdRemoveTheme"), Button).PerformClick()
               Assert.Null(XMLDoc.MainXMLDoc.Themes("Raum"))
               Enter(export, "Open")
               CType(TestEnv.Member(doc, "cmdThemeImport"), Button).PerformClick()
               Assert.Equal(2, CType(XMLDoc.MainXMLDoc.Themes("Raum"), TORTERIOTheme).FieldTable.Rows.Count)
               Assert.Contains("Raum", list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
               ' A file that holds another type is refused before that type is created.
               Dim other = Path.Combine(dir, "other.xml")
               Using s As New FileStream(other, FileMode.Create)
                 Call New Runtime.Serialization.Formatters.Soap.SoapFormatter().Serialize(s, New NotATheme())
               End Using
               Enter(other, "Open", "OK")
               CType(TestEnv.Member(doc, "cmdThemeImport"), Button).PerformClick()
               Assert.False(NotATheme.Created)
             End Sub)
  End Sub

  ''' <summary>A serializable type that is no theme list; notes when a deserializer creates it.</summary>
  <Serializable>
  Public Class NotATheme
    Implements Runtime.Serialization.ISerializable
    Public Shared Created As Boolean

    Public Sub New()
    End Sub

    Protected Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
      Created = True
    End Sub

    Public Sub GetObjectData(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext) Implements Runtime.Serialization.ISerializable.GetObjectData
    End Sub
  End Class

  ''' <summary>A field added in a theme's fields editor (admin window) is saved with the plan's data.</summary>
  <Fact>
  Public Sub AFieldAddedInTheThemeFieldsEditorIsSavedWithThePlan()
    WithMain("Dock", Sub(main, dir)
               Dim doc As ThemeConfigDoc = ThemeConfigAsAdmin(main)
               CType(TestEnv.Member(doc, "lstThemes"), ListView).Items("Raum").Selected = True
               Dim theme = CType(CType(TestEnv.Member(doc, "prgThemes"), PropertyGrid).SelectedObject, TORTERIOTheme)
               Dim fields = ComponentModel.TypeDescriptor.GetProperties(theme)("FieldTable")
               WhenShown(Of Form)(Sub(f)
                           Press(f, "Neu")
                           Dim field = Controls(f).OfType(Of PropertyGrid)().First().SelectedObject
                           ComponentModel.TypeDescriptor.GetProperties(field)("Name").SetValue(field, "Nutzung")
                           ComponentModel.TypeDescriptor.GetProperties(field)("Type").SetValue(field, TORTERIOTheme.ThemeFieldDataTyp.SuggestionField)
                           ComponentModel.TypeDescriptor.GetProperties(field)("StdValue").SetValue(field, "Buero;Lager")
                           Press(f, "OK")
                         End Sub)
               fields.SetValue(theme, CType(fields.GetEditor(GetType(Drawing.Design.UITypeEditor)), Drawing.Design.UITypeEditor).EditValue(Nothing, Nothing, theme.FieldTable))
               Menu(main, "mnuSaveXMLDoc")
               Dim saved = XMLDoc.LoadFromXML(Path.Combine(dir, "demo.xml"), XMLDoc.CurrentXMLDoc.Compress, False, XMLDoc.CurrentXMLDoc.Binary)
               Dim row = CType(saved.Themes("Raum"), TORTERIOTheme).GetField("Nutzung")
               Assert.Equal({"5", "Buero;Lager"}, {row(TORTERIOTheme.ThemeFieldCols.TypeInt).ToString(), row(TORTERIOTheme.ThemeFieldCols.StdValue).ToString()})
             End Sub)
  End Sub

  ''' <summary>An appointment given to a file of the node's auto-link folder is saved with the plan's data and read back.</summary>
  <Fact>
  Public Sub AnAppointmentOfAnAutoLinkedFileSurvivesSaveAndReload()
    WithMain("Dock", Sub(main, dir)
               Dim file = Path.Combine(Directory.CreateDirectory(Path.Combine(dir, "auto")).FullName, "bericht.txt")
               IO.File.WriteAllText(file, "Bericht")
               Dim g2 = XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.Cast(Of ISHGBase).Single(Function(o) o.Name = "G2")
               CType(g2.AttachedObjects, TORTERIOGraphNode).AutoLinkDir = Path.GetDirectoryName(file)
               ClickAt(CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc), 200, 50)
               Menu(main, "mnuFileLinksDoc")
               Dim links As FileLinksDoc = CType(TestEnv.Member(main, "FileLinksDocWnd"), FileLinksDoc)
               CType(TestEnv.Member(links, "lstDocuments"), ListView).Items(0).Selected = True
               WhenShown(Of Form)(Sub(f)
                           Controls(f).OfType(Of TextBox)().First(Function(t) Not t.Multiline).Text = "Wartung"
                           f.AcceptButton.PerformClick()
                         End Sub)
               Menu(links, "tsbNewTermin")
               Menu(main, "mnuSaveXMLDoc")
               Dim cur = XMLDoc.CurrentXMLDoc
               Dim loaded = XMLDoc.LoadFromXML(cur.XMLPath, cur.Compress, False, cur.Binary).GraphDoc.GraphObjects.Cast(Of ISHGBase).Single(Function(o) o.Name = "G2")
               Dim link = CType(loaded.AttachedObjects, TORTERIOGraphNode).GetFileLinkP(file)
               Assert.Equal("G2", CType(link.Termine("Wartung"), TORTERIOTermin).ParObject)
             End Sub)
  End Sub

  ''' <summary>The DWF layer window lists the layers the viewer reports for an opened plan; switching one off reaches the viewer.</summary>
  <Fact>
  Public Sub TheDWFLayerWindowListsThePlansLayersAndSwitchesThemInTheViewer()
    WithMain("Dock", Sub(main, dir)
               Dim plan = Path.Combine(dir, "second.dwf")
               IO.File.WriteAllText(plan, "LAYER;Wände" & vbLf & "LINE;0;0;100;100" & vbLf & "LAYER;Möbel;OFF" & vbLf)
               Menu(main, "mnuDWFLayer")
               TestEnv.CallPrivate(main, "OpenDrawing", plan, True)
               TestEnv.Pump(1500)
               Dim doc As DWFLayerDoc = CType(TestEnv.Member(main, "DWFLayerDocWnd"), DWFLayerDoc)
               Dim list = CType(TestEnv.Member(doc, "lstDWFLayers"), ListView)
               Assert.Equal({"Möbel Aus", "Wände Ein"}, list.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text & " " & i.SubItems(1).Text))
               list.Items("Wände").Selected = True
               TestEnv.CallPrivate(doc, "lstDWFLayers_ItemActivate", list, EventArgs.Empty)
               Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
               Assert.False(CType(viewer.DWFLayers, IEnumerable).Cast(Of Object)().Single(Function(l) l.Name = "Wände").Visible)
             End Sub)
  End Sub

  ''' <summary>After another plan is loaded the property window shows that plan's document, not the element selected before.</summary>
  <Fact>
  Public Sub AfterAnotherPlanIsLoadedThePropertyWindowShowsThatPlansDocument()
    WithMain("Dock", Sub(main, dir)
               ClickAt(CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc), 200, 50)
               Dim grid = CType(TestEnv.Member(main, "PlugInDocWnd"), PlugInDoc).PManager.PropertyGrid
               Assert.IsType(Of TORTERIOTypeDescriptor)(grid.SelectedObject)
               TestEnv.CallPrivate(main, "OpenDrawing", Path.Combine(dir, "second.dwf"), True)
               TestEnv.Pump(1500)
               Assert.Equal("second.xml", Path.GetFileName(XMLDoc.CurrentXMLDoc.XMLPath))
               Assert.Same(XMLDoc.CurrentXMLDoc, grid.SelectedObject)
             End Sub)
  End Sub

  ''' <summary>A layer setting that is off stays off on the next plan: its DWF layer is hidden there and listed as Aus.</summary>
  <Fact>
  Public Sub ALayerSettingThatIsOffStaysOffOnTheNextPlan()
    WithMain("Dock", Sub(main, dir)
               Dim s As LayerSetting = LayerSettingsManager.AddSetting("Waende")
               Try
                 s.DWFLayerNames.Add("Wände")
                 s.Status = LayerSettingStatusEnum.OFF
                 LayerSettingsManager.ApplyLayerSettings(True)
                 Dim plan = Path.Combine(dir, "second.dwf")
                 IO.File.WriteAllText(plan, "LAYER;Wände" & vbLf & "LINE;0;0;100;100" & vbLf)
                 TestEnv.CallPrivate(main, "OpenDrawing", plan, True)
                 TestEnv.Pump(1500)
                 Dim viewer As ViewerDoc = CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)
                 Assert.False(CType(viewer.DWFLayers, IEnumerable).Cast(Of Object)().Single(Function(l) l.Name = "Wände").Visible)
                 Dim list = CType(TestEnv.Member(TestEnv.Member(main, "DWFLayerDocWnd"), "lstDWFLayers"), ListView)
                 Assert.Equal("Aus", list.Items("Wände").SubItems(1).Text)
               Finally
                 LayerSettingsManager.RemoveSetting(s)
               End Try
             End Sub)
  End Sub

End Class
