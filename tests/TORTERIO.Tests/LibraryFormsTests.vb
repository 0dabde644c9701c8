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

End Class
