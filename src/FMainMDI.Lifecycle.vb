' Runs the main window's lifetime: one-time construction, a long ordered start-up in Load,
' reactions to activation, focus and resize, and saving state on close. Load reads command-line
' switches first. It then upgrades user settings, sets up properties and the session service, and
' applies window geometry. After that it loads projects and XML data, starts plugins and registers
' extension points, and builds the project tree, start plan, profiles and window state. Layer
' settings and event hooks come last, with splash progress reported at 1, 20, 40, 60, 80 and 100.
' When a saved dock layout is read, GetContentFromPersistString maps each stored name back to an
' existing tool window or to plugin content. Closing lets plugins veto first, then checks for
' unsaved changes, stores the profile and geometry in My.Settings, and disposes the dock panel
' before exiting.
Imports TORTERIO.XMLStructure.LayerSettingsManager
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports TORTERIO.TORTERIO2DEngine.TORTERIOLayers
Imports TORTERIO.XMLStructure
Imports System.Xml
Imports System.IO
Imports TORTERIO.PlugInLib.ErrorInfo
Imports TORTERIO.PlugInLib
Imports TORTERIO.TORTERIO_Theming

Partial Public Class FMainMDI
	Inherits System.Windows.Forms.Form

	Private pThemeReportWnds As New List(Of FMultiThemeReport)

	Private pAEDocTimes As TimeAEValues = New TimeAEValues
	''' <summary>
	''' Command-line switches keyed by name, such as "-profile" and "-showToolbars". ReadCmdLineArgs
	''' fills it at the start of Load, before anything reads it, and the same dictionary is handed
	''' to the plugins.
	''' </summary>
	Private pCmdLineArgs As New Dictionary(Of String, String)

	Private pDropEvents As Boolean = False
	''' <summary>
	''' When False, FormClosing skips SaveWindowState, so the current profile's window layout is not
	''' written on exit.
	''' </summary>
	Private pSaveProfileOnExit As Boolean = True

	Private IsFullScreen As Boolean = False

	''' <summary>
	''' The FirstInstance guard makes component setup, localization, the dock deserializer and the
	''' session handler subscription run only once. Any later construction only writes the log line.
	''' </summary>
	Public Sub New()
		If FirstInstance Then
			FirstInstance = False
			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before initialize Component.")
			InitializeComponent()
			ApplyLocalization()
			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After initialize Component.")
			' Docked controls are laid out from the back of the z-order forward, so these two
			' calls keep the main menu at the outer top edge and the toolbar container just below
			' it.
			MainMenuStrip.SendToBack()
			toolContainerMain.BringToFront()
			' Delegate the docking library calls for each pane named in a saved layout, so the
			' layout can be rebuilt from existing windows.
			m_deserializeDockContent = New WeifenLuo.WinFormsUI.Docking.DeserializeDockContent(AddressOf GetContentFromPersistString)
			AddHandler SessionService.SessionValueChanged, AddressOf OnSessionValueChanged
		End If
		LogHandler.LogInfo(GetType(FMainMDI), "Mainform created.")
	End Sub

	''' <summary>
	''' Matches the stored name against each tool window's full type name and returns that same
	''' instance, so restoring a layout reuses the existing windows instead of creating new ones.
	''' For example, a string equal to PropertyDocWnd.GetType().ToString() returns PropertyDocWnd
	''' itself.
	''' </summary>
	Private Function GetContentFromPersistString(ByVal persistString As String) As WeifenLuo.WinFormsUI.Docking.IDockContent
		Select Case persistString
			Case ViewerDocWnd.GetType().ToString()
				Return ViewerDocWnd
			Case ProjectDocWnd.GetType().ToString()
				Return ProjectDocWnd
			Case ProjectFileTreeDocWnd.GetType().ToString()
				Return ProjectFileTreeDocWnd
			Case PropertyDocWnd.GetType().ToString()
				Return PropertyDocWnd
			Case FileLinksDocWnd.GetType().ToString()
				Return FileLinksDocWnd
			Case ThemeConfigDocWnd.GetType().ToString()
				Return ThemeConfigDocWnd
			Case DWFLayerDocWnd.GetType().ToString()
				Return DWFLayerDocWnd
			Case LayerDocWnd.GetType().ToString()
				Return LayerDocWnd
            Case ConfigDocWnd.GetType().ToString()
                Return ConfigDocWnd
            Case PlugInDocWnd.GetType().ToString()
                Return PlugInDocWnd
            Case ProfilesDocWnd.GetType().ToString()
                Return ProfilesDocWnd
			Case TermineDocWnd.GetType().ToString()
                Return TermineDocWnd
			Case InfoPanelDocWnd.GetType().ToString()
                Return InfoPanelDocWnd
			Case Else
                ' PlugIns?
                Try
                    ' Like with "ishplugin.*" gives a case-insensitive prefix test because of
                    ' ToLower, but the dictionary lookup uses the string as stored.
                    If persistString.ToLower Like "ishplugin.*" AndAlso PlugInDocWnd.PManager.PlugIns.ContainsKey(persistString) Then
                        Dim plugin As PlugInContainer = PlugInDocWnd.PManager.PlugIns(persistString)

                        Dim obj As Object

                        obj = PlugInDocWnd.OpenPlugIn(plugin, True)
                        ' The Form check runs before the Nothing check; TypeOf on Nothing is
                        ' False, so an empty result skips ResumeLayout safely.
                        If TypeOf obj Is Form Then CType(obj, Form).ResumeLayout()
                        ' If OpenPlugIn returns nothing, an empty FDockContentTemplate is put in
                        ' its place so the saved slot still receives content.
                        If obj Is Nothing Then obj = New FDockContentTemplate

                        Return CType(obj, WeifenLuo.WinFormsUI.Docking.IDockContent)
                    Else
                        ' Names that are not known plugin containers are passed to the plugin
                        ' manager. If it has nothing, control falls through to Return Nothing.
                        Dim dc As WeifenLuo.WinFormsUI.Docking.IDockContent = PlugInDocWnd.PManager.GetDockContent(persistString)
                        If dc IsNot Nothing Then
                            Return CType(dc, WeifenLuo.WinFormsUI.Docking.IDockContent)
                        End If
                    End If
                Catch ex As Exception
                    LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$GetContentFromPersistString"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
                End Try

                ' Nothing tells the docking library there is no content for this name; this is
                ' also the result after a shown error.
                Return Nothing
		End Select

	End Function

    ''' <summary>
    ''' Restores a minimized window through the native ShowWindow call. The two DoEvents calls let
    ''' the restore messages run, and reading WindowState back and assigning it brings the Form
    ''' property in line with the native state.
    ''' </summary>
    Private Sub FMainMDI_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Activated
        If WindowState = FormWindowState.Minimized Then
            SuspendLayout()
            Application.DoEvents()
            ShowWindow(Handle, ShowWindowCommands.Restore)
            Dim tmSt As FormWindowState = WindowState
            Application.DoEvents()
            WindowState = tmSt
            ResumeLayout()
        End If
    End Sub

    Private Sub FMainMDI_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        Try
            ' Redraws the current graphic document when the main window regains focus. Any
            ' exception is swallowed, so a focus change never raises.
            If XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ForceRedraw()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FMainMDI_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If WindowState = 0 Then tlblSpacer.Width = stsMain.Width - (tlblAppVersion.Width + tlblcopyright.Width) - 15
    End Sub

    Private Sub FMainMDI_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            SaveToolStripPositions()
            ' Plugins may set e.Cancel here. All saving below runs only if no plugin cancelled the
            ' close.
            If PlugInManager.Instance IsNot Nothing Then PlugInManager.Instance.RequestApplicationExit(sender, e)

            If e.Cancel = False Then
                'XMLDoc auf Geänderten Doc Abprüfen
                CheckXMLDocChanged()
                CheckProjectChanged()

                ' Runs before the dock panel is disposed further down, so the layout is captured
                ' while the panes still exist.
                If pSaveProfileOnExit Then SaveWindowState()

                ' Position and size are stored only in Normal state, so maximized bounds never
                ' overwrite the restore geometry. The state itself is always stored, and Load
                ' turns a saved Minimized back into Normal.
                If WindowState = 0 Then
                    My.Settings.ss_WndPos = Me.Location
                    My.Settings.ss_WndSize = Me.Size
                End If
                My.Settings.ss_WndState = Me.WindowState

                Me.dockpanMain.Dispose()

                ShutDownCefSharp()

                LogHandler.LogInfo(GetType(FMainMDI), "Mainform closing - " & e.CloseReason.ToString)
            Else
                LogHandler.LogInfo(GetType(FMainMDI), "Mainform closing canceled - " & e.CloseReason.ToString)
            End If
        Catch ex As Exception
            ' The error is shown, but e.Cancel is left unchanged, so the window still closes.
            LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$FMainMDI_FormClosing"), ex)
        End Try

    End Sub

    Private Sub FMainMDI_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        LogHandler.LogInfo(GetType(FMainMDI), "Mainform closed - " & e.CloseReason.ToString)

        ' Ends the application's message loop once the main window has closed.
        Application.Exit()

    End Sub


	Private Sub InitializeFormLayout()
		'Read Properties
		' DockPanelSuite 3.1.1 has no DockPanel.ShowOnlyActiveDocumentCaption, so the setting is read but not applied.
		Dim showOnlyActiveDocumentCaption As Boolean = PropertyService.Get("ELDATIAView.DockPanel.ShowOnlyActiveDocumentCaption", False)
		Dim theme As New WeifenLuo.WinFormsUI.Docking.VS2015TORTERIOTheme
		dockpanMain.Theme = theme
		dockpanMain.ShowDocumentIcon = True

		tlblcopyright.Text = "(c) 2005-" & Date.Now.ToString("yyyy") & " by Example Software Ltd."
        mnuMain.BackColor = Theming.CurrentTheme.BackColorDark2
        Me.BackColor = Theming.CurrentTheme.BackColorDark
    End Sub


	''' <summary>
	''' Form geladen... Gleich Benutzereinstellungen laden
	''' </summary>
	''' <param name="sender"></param>
	''' <param name="e"></param>
	''' <remarks></remarks>
	Private Sub FMainMDI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Icon = My.Resources.alsavex_32


		Me.UpdateSplashInfo(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.UpdateSplashInfoText$ProgramStart"), 1)

		'Commandline Args Auswerten
		ReadCmdLineArgs()

		'Settings laden
		LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Load Usersettings.")

		Try
            ' An empty stored version is treated as a first run of this settings store. Upgrade
            ' copies values from a previous version's store, and the running version is then
            ' recorded.
            If My.Settings.ss_CurrentVersion = String.Empty Then
                My.Settings.Upgrade()
                My.Settings.ss_CurrentVersion = My.Application.Info.Version.ToString()
                My.Settings.Save()
            End If
			Dim storedVersion As Version = Nothing
			If Version.TryParse(My.Settings.ss_CurrentVersion, storedVersion) AndAlso My.Application.Info.Version > storedVersion Then
				My.Settings.Upgrade()
				My.Settings.ss_CurrentVersion = My.Application.Info.Version.ToString()
				My.Settings.Save()
			End If
		Catch ex As Exception
			LogHandler.LogError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$FMainMDI_Load_1"), ex)
		End Try

        ' The profile switch is lowercased and set before properties and the session service are
        ' initialized.
        If pCmdLineArgs.ContainsKey("-profile") Then My.Settings.ss_CurrentProfile = pCmdLineArgs("-profile").ToLower

        LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "InitializeProperties.")
        InitializeProperties(GetELDATIAViewConfig())
		LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "InitializeSessionService.")
		InitializeSessionService()

		Try
			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before set MainWindows state.")

            Me.Visible = True
            SuspendLayout()
            Location = My.Settings.ss_WndPos
            Size = My.Settings.ss_WndSize
			Dim SetStartNormal As Boolean = PropertyService.Get("ELDATIAView.Core.StartupWindowStateNormal", False)
            ' IIf returns Object, and the result is converted to the state. A saved Minimized
            ' state or the StartupWindowStateNormal property forces Normal, so the window never
            ' opens minimized.
            WindowState = IIf(SetStartNormal OrElse My.Settings.ss_WndState = FormWindowState.Minimized, FormWindowState.Normal, My.Settings.ss_WndState)

			Text = My.Settings.as_Anwendungsname
			InitializeFormLayout()

			tlblAppVersion.Text = "Version: " & My.Application.Info.Description

            ResumeLayout()
            tlblSpacer.Width = stsMain.Width - (tlblAppVersion.Width + tlblcopyright.Width) - 15
            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After set MainWindows state.")

            TORTERIOLayer.SelectAlpha = My.Settings.as_HighlightVal

            'Location ausserhalb vom Screen abfangen
            CheckScreenLocation()

            'Projekte laden
            Me.UpdateSplashInfo(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.UpdateSplashInfoText$LoadingProjects"), 20)
            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before initialize Projects.")


            ' If project setup fails, the database log appender and XML data are skipped and the
            ' viewer shows its project error. Plugins and the remaining steps still run.
            If InitialzeProjects() Then
                Me.UpdateSplashInfo(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.UpdateSplashInfoText$InitializingDataSystem"), 40)
                InitializeDBLogAppender()
                'XML-Daten initialisieren
                InititalizeXMLData()
            Else
                ViewerDocWnd.ProjectError()
            End If

            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After initialize Projects.")

            'Plugins initialisieren 
            Me.UpdateSplashInfo(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.UpdateSplashInfoText$InitializingExtensions"), 60)

            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before initialize Plugins.")
            ' Plugins receive the dock panel, the info and property windows and the command-line
            ' switches. The menu, toolbar container and status strip are then registered as
            ' extension points for them.
            PlugInDocWnd.InitializePlugIns(dockpanMain, InfoPanelDocWnd, PropertyDocWnd, pCmdLineArgs)
            PlugInDocWnd.PManager.SetExtensionPoint(PlugInLib.Infrastructure.ExtensionPoints.ELDATIAView_MainMenu, mnuMain)
            PlugInDocWnd.PManager.SetExtensionPoint(PlugInLib.Infrastructure.ExtensionPoints.ELDATIAView_MainToolbarContainer, toolContainerMain)
            PlugInDocWnd.PManager.SetExtensionPoint(PlugInLib.Infrastructure.ExtensionPoints.ELDATIAView_StatusStrip, stsMain)
            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Afteer initialize Plugins.")

            Me.UpdateSplashInfo(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.UpdateSplashInfoText$LoadingProfiles"), 80)

            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before AddMDIChildEventHandlers.")
            AddMDIChildEventHandlers()
            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before AddMDIChildEventHandlers.")

            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before InitProjectFileTree.")
            ProjectFileTreeDocWnd.InitProjectFileTree(My.Settings.us_TreeFilter_Pos, My.Settings.us_TreeFilter_Neg)
            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After InitProjectFileTree.")

            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before OpenStartPlan.")
            OpenStartPlan()
            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After OpenStartPlan.")

            UpdateProfileList()

            'ProjectConnection an die Views durchreichen
            ViewerDocWnd.PlugInManager = PlugInDocWnd.PManager
            PropertyDocWnd.PluginMangager = PlugInDocWnd.PManager

            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before LoadWindowState.")
            LoadWindowState()
            LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After LoadWindowState.")

            Me.UpdateSplashInfo(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.UpdateSplashInfoText$FinalizingProgramLoad"), 100)

			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before Layersettings initialize.")
			' Layer settings are kept in a "LayerSettings" folder under the plugin manager's
			' AppDataPath.
			InitLayerSettings(ViewerDocWnd.tsLayersetting, DWFLayerDocWnd, Path.Combine(PlugInManager.AppDataPath, "LayerSettings"), toolTipMain)
			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After Layersettings initialize.")

			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Before Plandarstellungen initialize.")
			ViewerDocWnd.tsPlanDarstellung.Visible = True
			' With no active project, the null-conditional passes Nothing as the data source.
			PlanDarstellungsManager.InitLayerSettings(ViewerDocWnd.tsPlanDarstellung, XMLProject.ActiveProject?.DefaultDataSource)
			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "After Plandarstellungen initialize.")

            ' Both the layer settings and plan display managers route their redraw requests to the
            ' same handler.
            AddHandler TORTERIO.XMLStructure.LayerSettingsManager.RequestRedraw, AddressOf LayerSettingRequestRedraw
            AddHandler PlanDarstellungsManager.RequestRedraw, AddressOf LayerSettingRequestRedraw

            AddHandler Application.Idle, AddressOf AppIdle

            ViewerDocWnd.tsbCategories.Visible = False
            EinAusblendenMenusToolbars()

            SessionService.Set(GetType(FMainMDI).ToString, False.ToString, True)

            If PlugInManager.Instance?.SecurityProvider IsNot Nothing Then
                ' The security group level is stored in the session only when a security provider
                ' exists.
                SessionService.Set(GetType(FMainMDI).ToString, "SecurityLevelGrouplevel", PlugInManager.Instance.SecurityProvider.GetInheritedSecPolicy("SecurityLevel").GroupLevel)
            End If

            If PlugInManager.Instance.DBTrace IsNot Nothing AndAlso XMLProject.ActiveProject IsNot Nothing AndAlso XMLProject.ActiveProject.DefaultDataSource IsNot Nothing Then
                If PlugInManager.Instance?.SecurityProvider IsNot Nothing Then
                    Try
                        ' Writes the elapsed start-up time in seconds since StartUpTime as an
                        ' "EndLoad" trace entry. Failures are ignored so loading continues.
                        PlugInManager.Instance.DBTrace.WriteLog(XMLProject.ActiveProject.DefaultDataSource, PlugInManager.Instance.SecurityProvider.CurrentUser.ID, "ELDATIA-View", String.Empty, "EndLoad", (DateTime.Now - StartUpTime).TotalSeconds.ToString, "", False)
                    Catch ex As Exception
                    End Try
                End If
            End If
            ' The save button follows a configuration property that defaults to enabled.
            ViewerDocWnd.tsbSaveXMLDoc.Enabled = PropertyService.Get("ELDATIAView.Core.SaveButtonEnabled", True)
            FillUnternehmensspezifischeEingaberichtlinien()
			FillThemenreportStartWithSave()
			FillProfileBackupList()

			LogHandler.LogPerfInfo(GetType(FMainMDI), "ELDATIAViewApplicationBase", "Main Windows loaded.")
		Catch ex As Exception
			' Any exception in the load sequence is shown to the user. Finally still resumes
			' layout and makes the window visible, so a failed step leaves a usable window.
			LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$FMainMDI_Load"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
		Finally
			Me.ResumeLayout()
			Me.Visible = True
		End Try

		' Runs outside the try block and restores what SaveToolStripPositions stores during
		' FormClosing.
		LoadToolStripPositions()
	End Sub

	Private Sub FMainMDI_Shown(sender As Object, e As EventArgs) Handles Me.Shown
		' Runs after Load's own EinAusblendenMenusToolbars call, so the command-line value takes
		' precedence. The value must convert with CBool, for example "True" or "False".
		If pCmdLineArgs.ContainsKey("-showToolbars") Then
			EinAusblendenMenusToolbars(CBool(pCmdLineArgs("-showToolbars")))
		End If
	End Sub
End Class
