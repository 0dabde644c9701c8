Imports System.Reflection
Imports System.Resources
Imports System.Text.RegularExpressions
Imports TORTERIO.PlugInLib

''' <summary>Base services (properties, session, localization, theme) and the designers' resources.</summary>
Public Class LibraryBaseTests

  ''' <summary>The program's types that load here (under Mono the WPF types and those using them don't).</summary>
  Private Shared Function ProgramTypes() As IEnumerable(Of Type)
    Dim types As IEnumerable(Of Type)
    Try
      types = GetType(FMainMDI).Assembly.GetTypes()
    Catch ex As ReflectionTypeLoadException
      types = ex.Types.Where(Function(t) t IsNot Nothing)
    End Try
    Return types.Where(Function(t)
                         Try
                           Const all = BindingFlags.DeclaredOnly Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static
                           Return t.GetFields(all).Length + t.GetMethods(all).Length >= 0 AndAlso GetType(Object).IsAssignableFrom(t)
                         Catch
                           Return False
                         End Try
                       End Function).ToList()
  End Function

  <Fact>
  Public Sub PropertySavedIsReadBackByANewInitialisationOfItsConfigOnly()
    TestEnv.PrepareLikeMain()
    Try
      PropertyService.Set("ELDATIAView.Quickinfo.Delay", 1200)
      PropertyService.Set("ELDATIAView.Core.ShowToolbar", False)
      PropertyService.Save()
      PropertyService.Set("ELDATIAView.Quickinfo.Delay", 5)
      TestEnv.CallMainStep("InitializeProperties", "Other")
      Assert.Equal(7, PropertyService.Get(Of Integer)("ELDATIAView.Quickinfo.Delay", 7))
      TestEnv.CallMainStep("InitializeProperties", "ELDATIAView")
      Assert.Equal(1200, PropertyService.Get(Of Integer)("ELDATIAView.Quickinfo.Delay", 0))
      Assert.False(PropertyService.Get(Of Boolean)("ELDATIAView.Core.ShowToolbar", True))
    Finally
      ' The later tests' main windows start with their tool bars.
      TestEnv.CallMainStep("InitializeProperties", "ELDATIAView")
      PropertyService.Set("ELDATIAView.Core.ShowToolbar", True)
      PropertyService.Save()
    End Try
  End Sub

  ''' <summary>Every key the program looks up (a string literal "TORTERIO.x.y$z" in its code) has a text in the shipped Localization.json.</summary>
  <Fact>
  Public Sub EveryKeyTheProgramLooksUpHasATextAndAMissingKeyShowsItself()
    TestEnv.PrepareLikeMain()
    Dim rm = Localization.ResourceManager.Instance
    Assert.Equal("Fehler", rm.GetResource(LocalizationCommon.TORTERIO_Common_MessageTextError__ERROR_TITLE))
    Assert.Equal("X.Y$Missing", rm.GetResource("X.Y$Missing"))
    Dim keyPattern As New Regex("^(TORTERIO|Forms)\.[\w.]+\$\w+$")
    Dim missing As New SortedSet(Of String)
    For Each t In ProgramTypes()
      For Each m As MethodBase In t.GetMethods(BindingFlags.DeclaredOnly Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Static).Cast(Of MethodBase).Concat(t.GetConstructors(BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance))
        Dim il As Byte() = Nothing
        Try
          il = m.GetMethodBody()?.GetILAsByteArray()
        Catch ex As IOException
        End Try
        If il Is Nothing Then Continue For
        For i = 0 To il.Length - 5
          If il(i) <> &H72 OrElse il(i + 4) <> &H70 Then Continue For
          Dim s As String = Nothing
          Try
            s = t.Module.ResolveString(BitConverter.ToInt32(il, i + 1))
          Catch
          End Try
          If s IsNot Nothing AndAlso keyPattern.IsMatch(s) AndAlso rm.GetResource(s) = s Then missing.Add(s)
        Next
      Next
      For Each f In t.GetFields(BindingFlags.Public Or BindingFlags.Static).Where(Function(x) x.IsLiteral AndAlso x.FieldType Is GetType(String))
        Dim s = CStr(f.GetRawConstantValue())
        If keyPattern.IsMatch(s) AndAlso rm.GetResource(s) = s Then missing.Add(s)
      Next
    Next
    Assert.True(missing.Count = 0, String.Join(" ", missing))
  End Sub

  <Fact>
  Public Sub ThemeFileIsReadAtStartAndColoursTheWindows()
    TestEnv.CreateDemoProject("Theme")
    Dim folder = Path.Combine(PlugInManager.AppDataPath, "Theme")
    Directory.CreateDirectory(folder)
    File.WriteAllText(Path.Combine(folder, "torterio.theme"), "{""BackColorDark"":""Red"",""TextColor"":""10, 20, 30""}")
    Dim app As New ELDATIAViewApplicationBase(False, False)
    GetType(FMainMDI).GetField("m_Application", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, app)
    GetType(FMainMDI).GetField("FirstInstance", BindingFlags.NonPublic Or BindingFlags.Static).SetValue(Nothing, True)
    Try
      GetType(ELDATIAViewApplicationBase).GetMethod("OnCreateMainForm", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app, Nothing)
      TestEnv.Pump(1000)
      Dim theme = TORTERIO_Theming.Theming.CurrentTheme
      Assert.Equal(Color.Red.ToArgb(), theme.BackColorDark.ToArgb())
      Assert.Equal(Color.FromArgb(10, 20, 30), theme.TextColor)
      Assert.Equal(New TORTERIO_Theming.TORTERIO_Theme().BackColorLight, theme.BackColorLight)
      Dim plugInDoc As Control = TestEnv.Member(TestEnv.Member(app, "MainForm"), "PlugInDocWnd")
      Assert.Equal(Color.Red.ToArgb(), plugInDoc.BackColor.ToArgb())
    Finally
      File.Delete(Path.Combine(folder, "torterio.theme"))
      TORTERIO_Theming.Theming.CurrentTheme = New TORTERIO_Theming.TORTERIO_Theme()
      CType(TestEnv.Member(app, "MainForm"), Form)?.Close()
    End Try
  End Sub

End Class
