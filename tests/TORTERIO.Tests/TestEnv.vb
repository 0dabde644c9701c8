Imports System.Reflection
Imports TORTERIO.PlugInLib

''' <summary>
''' Prepares the program's environment as Sub Main does (AppData from the template, properties,
''' logging, localization) and writes a demo project: a plan for the viewer stand-in with its XML
''' data file, registered in AppData\Projects\Projects.xml with a SQLite stand-in database.
''' </summary>
Public Module TestEnv

  Private m_Prepared As Boolean

  Public ReadOnly Property BaseDir As String = AppDomain.CurrentDomain.BaseDirectory

  Public Sub CallMainStep(name As String, ParamArray args As Object())
    GetType(FMainMDI).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, args)
  End Sub

  Public Sub PrepareLikeMain()
    If m_Prepared Then Return
    m_Prepared = True
    ' A dialog left open by a failing step would hang the run: a modal form still open 20 s after
    ' it was first seen is closed, so the test fails instead.
    Dim seen As New Dictionary(Of Form, Date)
    Dim watchdog As New Timer With {.Interval = 1000}
    AddHandler watchdog.Tick, Sub()
                                For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                  If Not seen.ContainsKey(f) Then seen(f) = Now
                                  If Now - seen(f) > TimeSpan.FromSeconds(20) Then f.Close()
                                Next
                              End Sub
    watchdog.Start()
    CallMainStep("InitAppDataTempFolder", PlugInManager.AppDataTemplatePath)
    CallMainStep("SyncAppDataFolder")
    CallMainStep("InitializeProperties", "ELDATIAView")
    CallMainStep("InitLogging")
    Localization.ResourceManager.Initialize(New Localization.DataProviderJson(Path.Combine(BaseDir, "Localization.json")), "de-AT", Nothing)
  End Sub

  Public Const DemoData As String =
    "<TORTERIOData Version=""1"" DrawingUnitsFactor=""1""><Themes><Theme Name=""Raum"">" &
    "<Field Name=""Nummer"" Description=""Raumnummer"" Type=""0"" StdValue="""" Format="""" ReadOnly=""False"" ToolTip=""True"" />" &
    "<Field Name=""Flaeche"" Description=""Fläche"" Type=""2"" StdValue="""" Format="""" ReadOnly=""False"" ToolTip=""True"" />" &
    "</Theme></Themes><Layers><Layer Name=""Räume"" Parent=""TORTERIO"" Color=""Blue"" Alpha=""255"" LineWidth=""1"" DrawOrder=""0"" Frozen=""False"" SelectAble=""True"" Locked=""False"" PrintAble=""True"" InheritFromParent=""False"" OutLineFullAlpha=""False"" /></Layers>" &
    "<Elements><Element Type=""POLYLINE"" Name=""G1"" Layer=""Räume"" X=""0"" Y=""0"" Closed=""True"" Filled=""False"" Points=""20 20;120 20;120 80;20 80"" ELDATIAId=""E1"" HID=""H1"">" &
    "<Node Theme=""Raum"" AutoLinkDir=""""><Value Name=""Nummer"">1.01</Value><Value Name=""Flaeche"">6000</Value></Node></Element>" &
    "<Element Type=""POLYLINE"" Name=""G2"" Layer=""Räume"" X=""0"" Y=""0"" Closed=""True"" Filled=""True"" Points=""150 20;250 20;250 80;150 80"" ELDATIAId=""E2"" HID=""H2"">" &
    "<Node Theme=""Raum"" AutoLinkDir=""""><Value Name=""Nummer"">1.02</Value></Node></Element>" &
    "<Element Type=""TEXT"" Name=""G3"" Layer=""Räume"" X=""30"" Y=""50"" Text=""R 1.01"" Height=""5"" /></Elements></TORTERIOData>"

  ''' <summary>
  ''' Writes a plan folder with demo.dwf and second.dwf (each with its XML data file) and makes a
  ''' project on it the active one in AppData\Projects\Projects.xml. Returns the plan folder.
  ''' </summary>
  Public Function CreateDemoProject(Optional name As String = "Demo") As String
    PrepareLikeMain()
    Dim dir As String = Path.Combine(Path.GetTempPath(), "torterio-tests", name & "-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(dir)
    For Each plan In {"demo", "second"}
      File.WriteAllText(Path.Combine(dir, plan & ".dwf"), "plan " & plan)
      File.WriteAllText(Path.Combine(dir, plan & ".xml"), DemoData)
    Next
    Dim projects As String = Path.Combine(PlugInManager.AppDataPath, "Projects", "Projects.xml")
    Directory.CreateDirectory(Path.GetDirectoryName(projects))
    File.WriteAllText(projects,
      "<?xml version=""1.0"" encoding=""utf-8""?><Projects ActiveGroup=""Tests""><Group Name=""Tests""/>" &
      "<Project Name=""" & name & """ Group=""Tests"" Active=""True"" RootDWF=""" & Path.Combine(dir, "demo.dwf") & """ StartFolder=""" & dir & """>" &
      "<DataSource Name=""" & name & "-DB"" Provider=""SqlServerStandIn.SqlServerStandInFactory, Stubs"" ConnectionString=""Data Source=" & Path.Combine(dir, "demo.db") & """ Default=""True""/>" &
      "</Project></Projects>")
    Return dir
  End Function

  ''' <summary>
  ''' Creates and shows the main window the way ELDATIAViewApplicationBase does (its Load starts
  ''' projects, plug-ins and the start plan), then pumps until the plan's 2D engine runs.
  ''' </summary>
  Public Function ShowMainWindow() As FMainMDI
    PrepareLikeMain()
    Dim app As New ELDATIAViewApplicationBase(False, False)
    GetType(FMainMDI).GetField("m_Application", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, app)
    ' New builds the window only for the process's first main window; each test gets a whole one.
    GetType(FMainMDI).GetField("FirstInstance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, True)
    ' The plug-ins of an earlier test's window went with it, as with the end of a process.
    DropHandlersOfClosedWindows()
    If PlugInManager.Instance IsNot Nothing Then
      PlugInManager.Instance.LoadedPlugIns.Clear()
      PlugInManager.Instance.LoadedPlugInContainers.Clear()
    End If
    Dim main As New FMainMDI()
    main.Show()
    Pump(1500)
    Return main
  End Function

  ''' <summary>Drops the handlers that windows of earlier tests left on shared events, as the end of their process would.</summary>
  Private Sub DropHandlersOfClosedWindows()
    Dim types As Type()
    Try
      types = GetType(FMainMDI).Assembly.GetTypes()
    Catch ex As ReflectionTypeLoadException
      types = ex.Types ' The WPF types can't load under Mono; the rest can.
    End Try
    For Each t In types.Where(Function(x) x IsNot Nothing AndAlso Not x.ContainsGenericParameters)
      For Each f In t.GetFields(BindingFlags.Static Or BindingFlags.NonPublic Or BindingFlags.Public).Where(Function(x) GetType([Delegate]).IsAssignableFrom(x.FieldType))
        Dim d = CType(f.GetValue(Nothing), [Delegate])
        If d Is Nothing Then Continue For
        For Each h In d.GetInvocationList().Where(Function(x) TypeOf x.Target Is Control AndAlso CType(x.Target, Control).IsDisposed)
          d = [Delegate].Remove(d, h)
        Next
        f.SetValue(Nothing, d)
      Next
    Next
  End Sub

  ''' <summary>Writes a demo project, starts the main window on it, runs test with the window and the plan folder, then closes it.</summary>
  Public Sub WithMain(name As String, test As Action(Of FMainMDI, String))
    Dim dir = CreateDemoProject(name)
    Dim main As FMainMDI = ShowMainWindow()
    Try
      test(main, dir)
    Finally
      CloseMain(main)
    End Try
  End Sub

  ''' <summary>Clicks a menu item or tool strip button of a window, then pumps.</summary>
  Public Sub Menu(owner As Object, name As String)
    CType(Member(owner, name), ToolStripItem).PerformClick()
    Pump(300)
  End Sub

  ''' <summary>Raises a mouse event of the graphics window's viewer control at a screen point.</summary>
  Public Sub Mouse(viewer As ViewerDoc, name As String, x As Single, y As Single, Optional button As MouseButtons = MouseButtons.Left)
    Dim ctrl As Control = CType(Member(viewer, "dwfMain"), Control)
    GetType(Control).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, {New MouseEventArgs(button, If(button = MouseButtons.None, 0, 1), CInt(x), CInt(y), 0)})
  End Sub

  ''' <summary>A left click on the graphics window at a drawing point.</summary>
  Public Sub ClickAt(viewer As ViewerDoc, x As Double, y As Double)
    Dim s = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.TransformPoint(New TORTERIOGeometrics.TORTERIOPoint(x, y))
    Mouse(viewer, "OnMouseDown", s.X, s.Y)
    Mouse(viewer, "OnMouseUp", s.X, s.Y)
    Pump(200)
  End Sub

  ''' <summary>A private member of the main window (its dock windows are private properties).</summary>
  Public Function Member(main As Object, name As String) As Object
    Dim t As Type = main.GetType()
    Dim p = t.GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance)
    If p IsNot Nothing Then Return p.GetValue(main)
    Return t.GetField(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(main)
  End Function

  ''' <summary>Pumps the message loop for the given time, so posted work (plan loads) runs.</summary>
  Public Sub Pump(milliseconds As Integer)
    Dim until As Date = Now.AddMilliseconds(milliseconds)
    While Now < until
      Application.DoEvents()
      Threading.Thread.Sleep(10)
    End While
  End Sub

  ''' <summary>Runs act once on the last visible modal form of type T (a dialog or message box the code under test opens); gives up after timeoutMs.</summary>
  Public Sub WhenShown(Of T As Form)(act As Action(Of T), Optional timeoutMs As Integer = 15000)
    Dim until As Date = Now.AddMilliseconds(timeoutMs)
    Dim tm As New Timer With {.Interval = 50}
    AddHandler tm.Tick, Sub()
                          Dim f As T = Application.OpenForms.OfType(Of T)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
                          If f Is Nothing AndAlso Now < until Then Return
                          tm.Stop()
                          tm.Dispose()
                          If f IsNot Nothing Then act(f)
                        End Sub
    tm.Start()
  End Sub

  ''' <summary>Closes the main window, answering its questions about unsaved data with No.</summary>
  Public Sub CloseMain(main As FMainMDI)
    Using tm As New Timer With {.Interval = 100}
      AddHandler tm.Tick, Sub(s, e) AnswerNo()
      tm.Start()
      ' Plug-in windows go first, so the layout saved on close brings none back in a later test.
      For Each f In PlugInManager.Instance.LoadedPlugInContainers.Values.ToList()
        f.Close()
      Next
      ' A document window a test opened (settings, profiles, themes) would stay in front of the graphics window in that layout.
      CType(Member(main, "ViewerDocWnd"), WeifenLuo.WinFormsUI.Docking.DockContent).Activate()
      main.Close()
      Pump(300)
    End Using
  End Sub

  Private Sub AnswerNo()
    Dim f = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(x) x.Modal AndAlso x.Visible)
    If f Is Nothing Then Return
    Dim answers = New String() {"No", "Nein", "OK"}
    Dim b = Controls(f).OfType(Of Button)().FirstOrDefault(Function(x) answers.Contains(x.Text.Replace("&", "")))
    If b Is Nothing Then
      f.Close()
    Else
      b.PerformClick()
    End If
  End Sub

  ''' <summary>A control and all controls inside it, at any depth.</summary>
  Public Function Controls(c As Control) As IEnumerable(Of Control)
    Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(Controls(x)))
  End Function

  Public Sub Press(f As Form, text As String)
    Controls(f).OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = text).PerformClick()
  End Sub

  ''' <summary>Calls a private method (an event handler the program joins to a menu item or button).</summary>
  Public Function CallPrivate(obj As Object, name As String, ParamArray args As Object()) As Object
    Return obj.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).Invoke(obj, args)
  End Function

End Module
