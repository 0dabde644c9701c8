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
    ' A question box left open by a failing step would hang the run: any modal form still open at a
    ' tick is closed, so the test fails instead.
    Dim closer As New Timer With {.Interval = 3000}
    AddHandler closer.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
    closer.Start()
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
    Dim main As New FMainMDI()
    main.Show()
    Pump(1500)
    Return main
  End Function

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

  ''' <summary>
  ''' Runs act once on the first visible form of type T (a modal dialog the code under test opens).
  ''' Gives up after timeoutMs, then closes every open modal form, so a test never hangs on one.
  ''' </summary>
  Public Sub WhenShown(Of T As Form)(act As Action(Of T), Optional timeoutMs As Integer = 20000)
    Dim until As Date = Now.AddMilliseconds(timeoutMs)
    Dim tm As New Timer With {.Interval = 50}
    AddHandler tm.Tick, Sub()
                          Dim f As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(x) x.Visible)
                          If f Is Nothing AndAlso Now < until Then Return
                          tm.Stop()
                          tm.Dispose()
                          If f IsNot Nothing Then
                            act(f)
                          Else
                            For Each m As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                              m.Close()
                            Next
                          End If
                        End Sub
    tm.Start()
  End Sub

  ''' <summary>Calls a private method (an event handler the program joins to a menu item or button).</summary>
  Public Function CallPrivate(obj As Object, name As String, ParamArray args As Object()) As Object
    Return obj.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.Static).Invoke(obj, args)
  End Function

End Module
