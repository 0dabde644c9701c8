' Starts the application and prepares its main MDI window. Main registers global error handlers
' and reads the startup flags, then sets DPI awareness. It loads properties, logging, app data
' folders, the embedded browser engine and localization, in that order, before handing control to
' ELDATIAViewApplicationBase. The instance methods serve the form once it exists: they read the
' remaining command-line pairs into pCmdLineArgs, set menu and status texts, show or hide bars
' from stored properties, forward splash progress and pull the window back onto the primary
' screen. Errors are logged or shown without stopping startup. Every error path reports through
' the same error-reporting service, falling back to the clipboard and an error dialog.
Option Explicit On
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Runtime.Serialization.Formatters.Binary
Imports WeifenLuo.WinFormsUI.Docking
Imports WindowsFormsIntegration
Imports TORTERIO.PlugInLib
Imports TORTERIO.Win32
Imports TORTERIO.Localization
Imports System.Threading

Partial Public Class FMainMDI
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Texts come from ResourceManager.Instance, which Main initializes from Localization.json only
  ''' when that file exists. The language is taken from the "ELDATIAView.Core.Language" property,
  ''' "de-AT" by default.
  ''' </summary>
  Private Sub ApplyLocalization()

    ' Each key is "TORTERIO.FMainMDI.<control type>$<control name>", so renaming a control also
    ' needs the matching key in the localization data.
    Me.mnuMain.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MenuStrip$mnuMain")
    Me.mnuAdmin.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuAdmin")
    Me.mnuCloseELDATIAView.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuCloseELDATIAView")
    Me.mnuConfigDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuConfigDoc")
    Me.mnuDockFenster.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuDockFenster")
    Me.mnuDWFLayer.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuDWFLayer")
    Me.mnuExplorerDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuExplorerDoc")
    Me.mnuFileLinksDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuFileLinksDoc")
    Me.mnuInfoPanel.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuInfoPanel")
    Me.mnuLayerDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuLayerDoc")
    Me.mnuLayerSettings.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuLayerSettings")
    Me.mnuLoadMapAustria.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuLoadMapAustria")
    Me.mnuLockProfile.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuLockProfile")
    Me.mnuOpenFile.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuOpenFile")
    Me.mnuPlanDarstellung.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuPlanDarstellung")
    Me.mnuPluginDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuPluginDoc")
    Me.mnuProfilesDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuProfilesDoc")
    Me.mnuProfileSelect.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuProfileSelect")
    Me.mnuProjectDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuProjectDoc")
    Me.mnuPropertyDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuPropertyDoc")
    Me.mnuReload.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuReload")
    Me.mnuResetToolbarPos.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuResetToolbarPos")
    Me.mnuSaveProfile.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuSaveProfile")
    Me.mnuSaveXMLDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuSaveXMLDoc")
    Me.mnuShowPfadTemp.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuShowPfadTemp")
    Me.mnuShowPfadUserprofile.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuShowPfadUserprofile")
    Me.mnuSTSMain.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuSTSMain")
    Me.mnuTermineDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuTermineDoc")
    Me.mnuThemeConfigDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuThemeConfigDoc")
    Me.mnuToolbars.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolbars")
    Me.mnuToolNavigation.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolNavigation")
    Me.mnuToolPrint.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolPrint")
    Me.mnuToolProfiles.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolProfiles")
    Me.mnuToolReports.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolReports")
    Me.mnuToolStandard.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolStandard")
    Me.mnuToolTermine.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolTermine")
    Me.mnuToolWindows.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolWindows")
    Me.mnuViewerDoc.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuViewerDoc")
    Me.AnsichtToolStripMenuItem.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$AnsichtToolStripMenuItem")
    Me.DateiToolStripMenuItem.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$DateiToolStripMenuItem")
    Me.ProfilbackupLadenToolStripMenuItem.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$ProfilbackupLadenToolStripMenuItem")
    Me.ELDATIAViewToWEBStarten.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$ELDATIAViewToWEBStarten")
    Me.ToolStripMenuItem2.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$ToolStripMenuItem2")
    Me.tsmHelp.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$tsmHelp")
    Me.tsmSendLoggFile.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$tsmSendLoggFile")
    Me.unternehmensRichtlinien.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$unternehmensRichtlinien")
    Me.VollbildToolStripMenuItem.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$VollbildToolStripMenuItem")
    Me.toolContainerMain.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripContainer$toolContainerMain")
    Me.tlblAppVersion.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripStatusLabel$tlblAppVersion")
    Me.tlblcopyright.Text = ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripStatusLabel$tlblcopyright")

  End Sub

  ''' <summary>
  ''' When m_Application has no splash form, the call does nothing, so callers need not check for
  ''' one first.
  ''' </summary>
  Private Sub UpdateSplashInfo(ByVal InfoText As String, ByVal Progress As Integer)
    If m_Application.SplashForm IsNot Nothing Then
      m_Application.SplashForm.UpdateInfo(InfoText, Progress)
    End If
  End Sub

  Private Sub ReadCmdLineArgs()
    Try
      ' The single flags Main reads are skipped. An odd count of the rest leaves the table empty.
      ' Arguments are read as key/value pairs: "a 1 b 2" gives a=1 and b=2, and the first value
      ' wins for a repeated key.
      Dim pArgs As List(Of String) = My.Application.CommandLineArgs.Where(Function(a) Not {"-nosplash", "-multiinstance", "-console", "-dpiaware"}.Contains(a.ToLower)).ToList()
      ' "-config" and its value are not in the filter list, so they stay in pArgs and become the
      ' pair "-config" = name, counting toward the even total. Example: "-nosplash -config X a 1"
      ' leaves four items, giving -config=X and a=1.
      If pArgs.Count Mod 2 = 0 Then
        For i As Integer = 0 To pArgs.Count - 1 Step 2
          If Not pCmdLineArgs.ContainsKey(pArgs(i)) Then
            pCmdLineArgs.Add(pArgs(i), pArgs(i + 1))
          End If
        Next
      End If
    Catch ex As Exception
      ' Failures here are only logged; the table keeps whatever pairs were added before the error.
      LogHandler.LogError(GetType(FMainMDI), "ReadCmdLineArgs", ex)
    End Try
  End Sub

  ''' <summary>
  ''' Reads the stored properties, both True by default, and can only hide. ShowToolbar False hides
  ''' the status bar, menu and both tool panels through the overload, while ShowMenubar False alone
  ''' hides just the menu. Nothing here makes a hidden bar visible again.
  ''' </summary>
  Private Sub EinAusblendenMenusToolbars()
    Try
      If PropertyService.Get("ELDATIAView.Core.ShowToolbar", True) = False Then
        EinAusblendenMenusToolbars(False)
      End If

      If PropertyService.Get("ELDATIAView.Core.ShowMenubar", True) = False Then
        Me.mnuMain.Visible = False
      End If
    Catch ex As Exception
      LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$EinAusblendenMenusToolbars"), ex)
    End Try
  End Sub

  ''' <summary>
  ''' Shows or hides the status strip, main menu and top and bottom tool panels together. Dock is
  ''' set back to Fill on every call, so the container keeps filling the form whether or not the
  ''' bars around it are shown.
  ''' </summary>
  Private Sub EinAusblendenMenusToolbars(ByVal einblenden As Boolean)
    Try
      Me.stsMain.Visible = einblenden
      Me.mnuMain.Visible = einblenden
      Me.toolContainerMain.TopToolStripPanel.Visible = einblenden
      Me.toolContainerMain.BottomToolStripPanel.Visible = einblenden
      Me.toolContainerMain.Dock = DockStyle.Fill
      If einblenden = True AndAlso Me.toolContainerMain.TopToolStripPanel.Rows.Length > 0 Then
        ' Rows(0) exists only when the top panel holds tool bars. The 23-pixel top
        ' margin keeps the first toolbar row clear of the space above it.
        Me.toolContainerMain.TopToolStripPanel.Rows(0).Margin = New Padding(0, 23, 0, 0)
        Me.toolContainerMain.TopToolStripPanel.Rows(0).Margin = New Padding(0, 23, 0, 0)
      End If
    Catch ex As Exception
      LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$EinAusblendenMenusToolbars_1"), ex)
    End Try
  End Sub

  ''' <summary>
  ''' Registered in Main for exceptions on any thread of the AppDomain. ExceptionObject need not be
  ''' an Exception, and TryCast then passes Nothing to the report. If sending the report throws, the
  ''' full exception text goes to the clipboard before the error dialog opens, so the user can paste
  ''' it elsewhere.
  ''' </summary>
  Private Shared Sub ApplicationUnhandledException(ByVal sender As Object, ByVal e As System.UnhandledExceptionEventArgs)
    Try
      RegUpdate.ErrorReporting.ErrorReporting.SendErrorMessage(True, TryCast(e.ExceptionObject, Exception), PropertyService.Get("ELDATIAView.Costumer", ""), Nothing, "", True)
    Catch ex As Exception
      Utilites.Clipboard.SetText(e.ExceptionObject.ToString())
      LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$ApplicationThreadException"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
    End Try
  End Sub

  ''' <summary>
  ''' Registered in Main for exceptions raised through Application.ThreadException on Windows Forms
  ''' threads. It uses the same report call and fallback as ApplicationUnhandledException, but here
  ''' a failing clipboard write is only logged, so the dialog still appears.
  ''' </summary>
  Private Shared Sub ApplicationThreadException(ByVal sender As Object, ByVal e As System.Threading.ThreadExceptionEventArgs)
    Try
      RegUpdate.ErrorReporting.ErrorReporting.SendErrorMessage(True, e.Exception, PropertyService.Get("ELDATIAView.Costumer", ""), Nothing, "", True)
    Catch ex As Exception
      ' The error dialog appears whenever the report fails, after the error text is put on the clipboard.
      Try
        Utilites.Clipboard.SetText(e.Exception.ToString())
      Catch ex2 As Exception
        LogHandler.LogError(GetType(FMainMDI), "ApplicationThreadException", ex2)
      End Try
      LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$ApplicationThreadException_1"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)

    End Try
  End Sub


  ''' <summary>
  ''' Counts the screens whose working area wholly contains the form bounds and the screens that
  ''' don't. The form moves only when no single screen holds it and at most one screen fails to. On
  ''' one monitor, a form partly off screen gives 0 inside and 1 outside, so it moves. On two
  ''' monitors, a form straddling both gives 0 inside and 2 outside, so it stays.
  ''' </summary>
  Private Sub CheckScreenLocation()
    Dim formRectangle As New System.Drawing.Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)
    Dim ScreensInside As Integer = System.Windows.Forms.Screen.AllScreens.Where(Function(x) x.WorkingArea.Contains(formRectangle)).Count
    Dim ScreensOutside As Integer = System.Windows.Forms.Screen.AllScreens.Where(Function(x) Not x.WorkingArea.Contains(formRectangle)).Count

    If ScreensInside <> 1 AndAlso ScreensOutside <= 1 Then
      ' The form is placed 50 pixels in from each edge of the primary working area. Example: a
      ' working area of 0,0,1920,1040 gives Left 50, Top 50, Width 1820, Height 940.
      Dim KorrekturWert As Integer = 50

      Me.Left = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Left + KorrekturWert
      Me.Top = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Top + KorrekturWert
      Me.Width = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - KorrekturWert * 2
      Me.Height = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - KorrekturWert * 2
    End If
  End Sub


#Region " Main "

  ''' <summary>
  ''' Windows Forms needs the single-threaded apartment that STAThread sets for the clipboard, drag
  ''' and drop and COM-based controls used later.
  ''' </summary>
  <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining Or System.Runtime.CompilerServices.MethodImplOptions.NoOptimization)>
  <System.STAThreadAttribute()> _
  Public Shared Sub Main(args As String())

    LogHandler.CreatePerfCounter("EldatiaView_Main")
    ' Logging is not set up until InitLogging, so startup timestamps are collected here and
    ' written to the log right after it.
    Dim preLogInitstring As New List(Of String)
    preLogInitstring.Add("Program startup: " & Now.ToString("yyyy.MM.dd HH:mm:ss") & vbNewLine)
    ' Thread name for debugger
    Threading.Thread.CurrentThread.Name = "MainThreadUI"
    ' Both handlers are registered before anything else that can fail, so errors while parsing
    ' flags, outside the Try below, are reported too.
    AddHandler AppDomain.CurrentDomain.UnhandledException, New UnhandledExceptionEventHandler(AddressOf ApplicationUnhandledException)
    AddHandler Application.ThreadException, New ThreadExceptionEventHandler(AddressOf ApplicationThreadException)

    Dim xConfigName As String = "ELDATIAView"
    Dim xMultiInstance As Boolean = True
    Dim xShowSplash As Boolean = True
    Dim xpenableDPIAware As Boolean = False

    ' Only these flags change startup here. All arguments are passed on unchanged to
    ' m_Application.Run, and ReadCmdLineArgs reads the rest as pairs.
    If args IsNot Nothing AndAlso args.Length > 0 Then
      Dim tmpArgs As List(Of String) = args.ToList()
      For Each x In tmpArgs
        ' Flags are matched without regard to case. -multiinstance passes xMultiInstance = False
        ' to ELDATIAViewApplicationBase.
        If x.ToLower = "-multiinstance" Then
          xMultiInstance = False
        ElseIf x.ToLower = "-console" Then
          AllocConsole.ShowConsole()
        ElseIf x.ToLower = "-nosplash" Then
          xShowSplash = False
        ElseIf x.ToLower = "-dpiaware" Then
          xpenableDPIAware = True
        ElseIf x.ToLower = "-config".ToLower Then
          ' If -config is the last argument, the config name stays "ELDATIAView".
          If tmpArgs.IndexOf(x) + 1 < tmpArgs.Count Then
            xConfigName = tmpArgs(tmpArgs.IndexOf(x) + 1)
          End If
        End If
      Next
    End If

    Try
      preLogInitstring.Add("Init Windows user: " & Now.ToString("yyyy.MM.dd HH:mm:ss"))
      ' Version 6.3 is Windows 8.1, the first with SetProcessDpiAwareness. Older systems only get
      ' SetProcessDPIAware, which has no unaware setting, so without -dpiaware they keep the
      ' system default. Awareness is set here, before any window is created, because it has to be
      ' fixed before the first window exists.
      Dim PerVerWin81 As New Version(6, 3)

      If Not xpenableDPIAware Then
        'Default
        If Environment.OSVersion.Version >= PerVerWin81 Then
          Win32API.DPIAware.SetProcessDpiAwareness(Win32API.DPIAware.PROCESS_DPI_AWARENESS.Process_DPI_Unaware)
        End If
      Else
        If Environment.OSVersion.Version >= PerVerWin81 Then
          Win32API.DPIAware.SetProcessDpiAwareness(Win32API.DPIAware.PROCESS_DPI_AWARENESS.Process_System_DPI_Aware)
        Else
          Win32API.DPIAware.SetProcessDPIAware()
        End If

      End If

      My.User.InitializeWithWindowsUser()

      ' EnableVisualStyles has to run before any control is created for the styles to apply. The
      ' wait cursor is switched on while the rest of loading continues.
      Windows.Forms.Application.EnableVisualStyles()
      Windows.Forms.Application.UseWaitCursor = True
      Windows.Forms.Application.DoEvents()
      preLogInitstring.Add("Init Properties: " & Now.ToString("yyyy.MM.dd HH:mm:ss"))
      ' Properties are loaded for the configuration name given with -config. The later
      ' PropertyService reads for the customer name and language rely on this step.
      InitializeProperties(xConfigName)

      preLogInitstring.Add("RegisterUriSchemeHandler: " & Now.ToString("yyyy.MM.dd HH:mm:ss"))
      RegisterUriSchemeHandler()

      preLogInitstring.Add("Init Logging: " & Now.ToString("yyyy.MM.dd HH:mm:ss"))
      InitLogging()
      ' Writes the timestamps collected before logging existed, now that InitLogging has run.
      For Each x As String In preLogInitstring
        LogHandler.LogInfo(GetType(FMainMDI), "Write PreLogInit string: " & x)

      Next
      LogHandler.LogPerfInfo(GetType(FMainMDI), "EldatiaView_Main", "InitAppDataTempFolder")

      InitAppDataTempFolder(PlugInManager.AppDataTemplatePath)
      LogHandler.LogPerfInfo(GetType(FMainMDI), "EldatiaView_Main", "SyncAppDataFolder")

      SyncAppDataFolder()

      LogHandler.LogPerfInfo(GetType(FMainMDI), "EldatiaView_Main", "InitializeCefSharp")
      InitializeCefSharpPrivatePath()
      InitializeCefSharp()

      LogHandler.LogPerfInfo(GetType(FMainMDI), "EldatiaView_Main", "Appstart Loggen")
      ' The registration call runs on a thread-pool task that is not awaited, so startup does not
      ' wait for it, and an exception inside it never reaches the Catch below. It sends the
      ' application version and the exe's last write time formatted as yyyyMMddHHmm.
      Task.Run(
      Sub()
        RegUpdate.Registration.Registration.AppStartEncrypted(4001, "ELDATIAView", My.Application.Info.Version.ToString(), PropertyService.Get("ELDATIAView.Costumer", ""), "", New IO.FileInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory(), My.Application.Info.AssemblyName & ".exe")).LastWriteTime.ToString("yyyyMMddHHmm"))
      End Sub)

      LogHandler.LogPerfInfo(GetType(FMainMDI), "EldatiaView_Main", "Before ELDATIAViewApplicationBase run")
      LogHandler.DestroyPerfCounter("EldatiaView_Main")

      LogHandler.LogPerfInfo(GetType(FMainMDI), "EldatiaView_Main", "LoadLocalization")
      Dim Lang As String = PropertyService.Get(Of String)("ELDATIAView.Core.Language", "de-AT")
      Dim SpracheDB As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Localization.json")
      ' Without Localization.json next to the executable, the resource manager is not initialized
      ' here.
      If File.Exists(SpracheDB) Then
        Localization.ResourceManager.Initialize(New Localization.DataProviderJson(SpracheDB), Lang, Nothing)
      End If


      m_Application = New ELDATIAViewApplicationBase(xMultiInstance, xShowSplash)


      ' Settings are saved and the exit is logged only when Run returns without throwing.
      m_Application.Run(args)

      My.Settings.Save()

      LogHandler.LogInfo(GetType(FMainMDI), "ELDATIAView Application exit.")
    Catch ex As Exception
      ' Any exception out of startup or Run is reported as in the global handlers. If the report
      ' itself fails, the text goes to the clipboard and an error dialog is shown.
      Try
        RegUpdate.ErrorReporting.ErrorReporting.SendErrorMessage(True, ex, PropertyService.Get("ELDATIAView.Costumer", ""), Nothing, "", True)
      Catch ex2 As Exception
        Utilites.Clipboard.SetText(ex.ToString())
        LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$Main"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
      End Try

    End Try
  End Sub

#End Region

End Class
