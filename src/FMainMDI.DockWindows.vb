' Part of the main MDI form that owns its docking windows: the viewer, project, explorer tree,
' properties, file links, theme configuration, DWF layers, layers, configuration, plug-ins,
' profiles, appointments and info panel. Each window is built on first access by a private
' read-only property, which also wires that window's events to handler methods on this form. The
' menu handlers show these windows inside dockpanMain, and the routines below detach all windows,
' dock floating ones, switch full screen, reload the drawing, and load or save the layout through
' the profiles window. The small handlers at the end pass events on between windows: a project
' load refreshes the explorer tree, and a configuration change rebuilds the tree and redraws the
' viewer.
Imports TORTERIO.Localization
Imports TORTERIO.Common
Imports TORTERIO.CorporateIdentity
Imports TORTERIO.PlugInLib

Imports System.IO
Imports System.Linq
Imports System.Drawing
Imports System.Reflection.Assembly

Imports WeifenLuo.WinFormsUI.Docking
Imports WeifenLuo.WinFormsUI.ThemeVS2005
Imports WeifenLuo.WinFormsUI.ThemeVS2003

Partial Public Class FMainMDI
    Inherits System.Windows.Forms.Form

#Region "Member"

    ' Dokumentfenster

#End Region 'Member

#Region "Properties"

    ''' <summary>
    ''' getter for property InfoText
    ''' </summary>
    Public Overloads Shared ReadOnly Property InfoText() As String
        Get
            ' Shared, so it reads the shared field m_InfoText without needing a form instance.
            Return m_InfoText
        End Get
    End Property

    ''' <summary>
    ''' getter for property InfoProgress
    ''' </summary>
    Public Overloads Shared ReadOnly Property InfoProgress() As Integer
        Get
            ' Nothing converted to Integer is 0, so this getter returns 0 on every call.
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' PlugIn-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property PlugInDocWnd() As PlugInDoc
        Get
            ' Lazy creation: the window and its event subscriptions are made only when the backing
            ' field is still Nothing. Because the AddHandler calls sit inside this check, each
            ' handler is attached once, and a later get returns the same instance with no second
            ' subscription. The same pattern repeats in every window property below.
            If pPlugInDocWnd Is Nothing Then

                ' The creation code runs as a lambda passed to
                ' Common.LogHandler.LogPerfInfoSection together with the owner type, the property
                ' name and the label "Create". The field is assigned inside the lambda, so the
                ' Return below reads it after the call has finished.
                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'PlugIn-Dokumentenfenster erzeugen
                        pPlugInDocWnd = New PlugInDoc()

                        'Event beim Anfordern des Öffnens einer Zeichnung abonnieren
                        AddHandler pPlugInDocWnd.RequestOpenDrawing, New RequestOpenDrawingEventHandler(AddressOf PlugInDocReqOpenDrawing)

                        ' Event RefreshView abonnieren
                        AddHandler pPlugInDocWnd.RefreshViewEvent, AddressOf PlugInDocReqRefreshView

                        ' Event ReloadDrawing abonnieren
                        AddHandler pPlugInDocWnd.ReloadDrawingEvent, AddressOf PlugInDocReqReloadDrawing

                        ' Event SetView abonnieren
                        AddHandler pPlugInDocWnd.SetViewEvent, AddressOf PlugInDocSetView

                        ' Event GetView abonnieren
                        AddHandler pPlugInDocWnd.GetViewEvent, AddressOf PlugInDocGetView

                        ' Event ZoomOnElement abonnieren
                        AddHandler pPlugInDocWnd.ZoomOnElementEvent, AddressOf PlugInDocZoomOnElement

                        ' Event ZoomExtends abonnieren
                        AddHandler pPlugInDocWnd.ZoomExtendsEvent, AddressOf PlugInDocZoomExtends

                        ' Event GetBitmap abonnieren
                        AddHandler pPlugInDocWnd.GetBitmapEvent, AddressOf PlugInDocGetBitmap

                        ' Event UpdateView abonnieren
                        AddHandler pPlugInDocWnd.UpdateViewEvent, AddressOf PlugInDocUpdateView

                        'Event OpenThemeReport abonnieren
                        AddHandler pPlugInDocWnd.OpenThemeReportEvent, AddressOf OnOpenThemeReport
                    End Sub, GetType(FMainMDI), "PlugInDocWnd", "Create", True)
            End If
            ' On the first get this is the window built just above; on later gets it is that same
            ' instance.
            Return pPlugInDocWnd
        End Get
    End Property

    ''' <summary>
    ''' Viewer-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property ViewerDocWnd() As ViewerDoc
        Get
            ' The viewer is created on first use, whether that comes from a menu click, mnuReload,
            ' CloseAllWindows or ConfigDocConfigurationChanged.
            If pViewerDocWnd Is Nothing Then

                ' Wrapped in the same logging call as the other windows, labelled "ViewerDocWnd"
                ' and "Create".
                Common.LogHandler.LogPerfInfoSection(
                    Sub()

                        'Viewer-Dokumentenfenster erzeugen
                        pViewerDocWnd = New ViewerDoc()

                        'Event beim Beenden des Ladens einer Zeichnung abonnieren
                        AddHandler pViewerDocWnd.OnEndLoadDrawing, New ViewerDoc.OnEndLoadDrawingEventHandler(AddressOf ViewerDocEndLoadDrawing)
                        ' Context menu events go to form handlers, so this form can react to the
                        ' viewer's context menu and its clicks.
                        AddHandler pViewerDocWnd.ViewerContextMenuClicked, New ViewerDoc.ViewerContextMenuClickedEventHandler(AddressOf ViewerContextMenuClicked)
                        AddHandler pViewerDocWnd.ViewerContextMenuCreated, New ViewerDoc.ViewerContextMenuCreatedEventHandler(AddressOf ViewerContextMenuCreated)
                        ' The viewer's save request reuses the toolbar handler tsbSaveXMLDoc_Click
                        ' rather than a separate method.
                        AddHandler pViewerDocWnd.SaveXML, New ViewerDoc.SaveXMLEventHandler(AddressOf tsbSaveXMLDoc_Click)
                        AddHandler pViewerDocWnd.OpenThemeReportForm, New ViewerDoc.OpenThemeReportFormEventHandler(AddressOf OpenThemeReportForm)
                        ' OpenStartPlan goes straight to OpenDrawing, the same routine mnuReload
                        ' calls, so a start plan opens by the same path as any other drawing.
                        AddHandler pViewerDocWnd.OpenStartPlan, New ViewerDoc.OpenStartPlanEventHandler(AddressOf OpenDrawing)
                        AddHandler pViewerDocWnd.CopyProperties, New ViewerDoc.CopyPropertiesEventHandler(AddressOf CopyProperties)
                        AddHandler pViewerDocWnd.PastProperties, New ViewerDoc.PastPropertiesEventHandler(AddressOf PastProperties)

                    End Sub, GetType(FMainMDI), "ViewerDocWnd", "Create", True)
            End If
            Return pViewerDocWnd
        End Get
    End Property

    ''' <summary>
    ''' Project-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property ProjectDocWnd() As ProjectDoc
        Get
            ' Created lazily like the others; the project window's events connect project loading
            ' and unloading to the explorer tree and the theme window.
            If pProjectDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'Project-Dokumentenfenster erzeugen
                        pProjectDocWnd = New ProjectDoc()

                        ' Event zum Laden des aktiven Projektes abonnieren
                        AddHandler pProjectDocWnd.LoadActiveProject, New ProjectDoc.LoadActiveProjectEventHandler(AddressOf RequestLoadProject)
                        ' A second handler on the same LoadActiveProject event. Handlers run in
                        ' the order they were added, so RequestLoadProject runs first and
                        ' ProjectDocLoadedProject refreshes the explorer tree after it.
                        AddHandler pProjectDocWnd.LoadActiveProject, AddressOf ProjectDocLoadedProject
                        ' Unloading a project runs CheckXMLDocChanged through
                        ' ProjectDocUnloadProject.
                        AddHandler pProjectDocWnd.UnloadProject, AddressOf ProjectDocUnloadProject
                        AddHandler pProjectDocWnd.RequestLoadThemes, AddressOf ProjectDocRequestLoadThemes
                    End Sub, GetType(FMainMDI), "ProjectDocWnd", "Create", True)
            End If
            Return pProjectDocWnd
        End Get
    End Property

    ''' <summary>
    ''' Projekt-DateiStruktur-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property ProjectFileTreeDocWnd() As ProjectFileTreeDoc
        Get
            ' The explorer window's RequestOpenDrawing goes to ProjectFileTreeRequestOpenDrawing,
            ' a different handler from the one the plug-in window uses for the same event type.
            If pProjectFileTreeDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'Projekt-DateiStruktur-Dokumentenfenster erzeugen
                        pProjectFileTreeDocWnd = New ProjectFileTreeDoc()

                        'Event beim Anfordern des Öffnens einer Zeichnung abonnieren
                        AddHandler pProjectFileTreeDocWnd.RequestOpenDrawing, New RequestOpenDrawingEventHandler(AddressOf ProjectFileTreeRequestOpenDrawing)
                    End Sub, GetType(FMainMDI), "ProjectFileTreeDocWnd", "Create", True)
            End If
            Return pProjectFileTreeDocWnd
        End Get
    End Property

    ''' <summary>
    ''' Property-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property PropertyDocWnd() As PropertyDoc
        Get
            ' The property window subscribes to no events here; it is only created and returned.
            If pPropertyDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'Property-Dokumentenfenster erzeugen
                        pPropertyDocWnd = New PropertyDoc()
                    End Sub, GetType(FMainMDI), "PropertyDocWnd", "Create", True)
            End If
            Return pPropertyDocWnd
        End Get
    End Property

    ''' <summary>
    ''' FileLink-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property FileLinksDocWnd() As FileLinksDoc
        Get
            ' The file links window reports selection changes back to this form.
            If pFileLinksDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'FileLink-Dokumentenfenster erzeugen
                        pFileLinksDocWnd = New FileLinksDoc()
                        ' Each change of the selected file link calls SelectedFileLinkChanged on
                        ' this form.
                        AddHandler pFileLinksDocWnd.SelectFileLinkChanged, New FileLinksDoc.SelectFileLinkChangedEventHandler(AddressOf SelectedFileLinkChanged)
                    End Sub, GetType(FMainMDI), "FileLinksDocWnd", "Create", True)

            End If
            Return pFileLinksDocWnd
        End Get
    End Property

    ''' <summary>
    ''' ThemeConfig-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property ThemeConfigDocWnd() As ThemeConfigDoc
        Get
            ' No events are wired; ProjectDocRequestLoadThemes calls LoadThemes on this instance
            ' directly, creating it first if needed.
            If pThemeConfigDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'ThemeConfig-Dokumentenfenster erzeugen
                        pThemeConfigDocWnd = New ThemeConfigDoc()
                    End Sub, GetType(FMainMDI), "ThemeConfigDocWnd", "Create", True)
            End If
            Return pThemeConfigDocWnd
        End Get
    End Property

    ''' <summary>
    ''' DWFLayer-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property DWFLayerDocWnd() As DWFLayerDoc
        Get
            ' Created without event subscriptions.
            If pDWFLayerDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'DWFLayer-Dokumentenfenster erzeugen
                        pDWFLayerDocWnd = New DWFLayerDoc()
                    End Sub, GetType(FMainMDI), "DWFLayerDocWnd", "Create", True)
            End If
            Return pDWFLayerDocWnd
        End Get
    End Property

    ''' <summary>
    ''' Layer-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property LayerDocWnd() As LayerDoc
        Get
            ' The layer window asks this form to redraw instead of redrawing the viewer itself.
            If pLayerDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'Layer-Dokumentenfenster erzeugen
                        pLayerDocWnd = New LayerDoc()
                        ' RequestRedraw is routed to LayerDocReqRedraw.
                        AddHandler pLayerDocWnd.RequestRedraw, New LayerDoc.RequestRedrawEventHandler(AddressOf LayerDocReqRedraw)
                    End Sub, GetType(FMainMDI), "LayerDocWnd", "Create", True)
            End If
            Return pLayerDocWnd
        End Get
    End Property

    ''' <summary>
    ''' Config-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property ConfigDocWnd() As ConfigDoc
        Get
            ' The configuration window notifies the form when the application configuration
            ' changes.
            If pConfigDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'Config-Dokumentenfenster erzeugen
                        pConfigDocWnd = New ConfigDoc()
                        ' The change handler rebuilds the explorer tree filters and redraws the
                        ' viewer; see ConfigDocConfigurationChanged.
                        AddHandler pConfigDocWnd.ApplicationConfigurationChanged, AddressOf ConfigDocConfigurationChanged
                    End Sub, GetType(FMainMDI), "ConfigDocWnd", "Create", True)
            End If
            Return pConfigDocWnd
        End Get
    End Property

    ''' <summary>
    ''' Profiles-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property ProfilesDocWnd() As ProfilesDoc
        Get
            ' The profiles window hands six requests to form methods: profile switching, saving,
            ' list refresh, closing all windows, and loading or saving layout XML.
            If pProfilesDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                    Sub()
                        'Profiles-Dokumentenfenster erzeugen
                        pProfilesDocWnd = New ProfilesDoc()
                        ' Switching, saving and listing profiles run in form methods, because only
                        ' the form knows the current layout.
                        AddHandler pProfilesDocWnd.CurrentProfileChanged, New ProfilesDoc.CurrentProfileChangedEventHandler(AddressOf CurrentProfileChanged)
                        AddHandler pProfilesDocWnd.SaveCurrentProfile, New ProfilesDoc.SaveCurrentProfileEventHandler(AddressOf SaveCurrentProfile)
                        AddHandler pProfilesDocWnd.UpdateProfileList, New ProfilesDoc.UpdateProfileListEventHandler(AddressOf UpdateProfileList)
                        ' CloseAllWindows from a profile goes to ProfileCloseAllWindows, not
                        ' straight to CloseAllWindows below.
                        AddHandler pProfilesDocWnd.CloseAllWindows, New ProfilesDoc.CloseAllWindowsEventHandler(AddressOf ProfileCloseAllWindows)
                        AddHandler pProfilesDocWnd.LoadFromXML, New ProfilesDoc.LoadFromXMLEventHandler(AddressOf ProfileLoadFromXML)
                        AddHandler pProfilesDocWnd.SaveAsXML, New ProfilesDoc.SaveAsXMLEventHandler(AddressOf ProfileSaveAsXML)
                    End Sub, GetType(FMainMDI), "ProfilesDocWnd", "Create", True)
            End If
            Return pProfilesDocWnd
        End Get
    End Property

    ''' <summary>
    ''' TermineDoc-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property TermineDocWnd() As TermineDoc
        Get
            ' Created without event subscriptions; the indentation of the lambda differs from the
            ' other properties but the pattern is the same.
            If pTermineDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                Sub()

                    'TermineDoc-Dokumentenfenster erzeugen
                    pTermineDocWnd = New TermineDoc()
                End Sub, GetType(FMainMDI), "TermineDocWnd", "Create", True)

            End If
            Return pTermineDocWnd
        End Get
    End Property

    ''' <summary>
    ''' InfoPanel-Dokumentenfenster
    ''' </summary>
    Private ReadOnly Property InfoPanelDocWnd() As InfoPanelDoc
        Get
            ' Created without event subscriptions, like TermineDocWnd.
            If pInfoPanelDocWnd Is Nothing Then

                Common.LogHandler.LogPerfInfoSection(
                Sub()

                    'InfoPanel-Dokumentenfenster erzeugen
                    pInfoPanelDocWnd = New InfoPanelDoc()
                End Sub, GetType(FMainMDI), "InfoPanelDocWnd", "Create", True)

            End If
            Return pInfoPanelDocWnd
        End Get
    End Property

#End Region 'Properties

#Region "Toolbar und Menu"

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: Viewer)
    ''' </summary>
    Private Sub tsbViewerDoc_Click(sender As Object, e As EventArgs) Handles mnuViewerDoc.Click
        ' All the show handlers in this region follow one pattern: reading the property builds the
        ' window on the first click, then Show(dockpanMain) docks it in the main panel. A later
        ' click shows the same instance again.
        Try
            'Viewer-Dokumentenfenster anzeigen
            ViewerDocWnd.Show(dockpanMain)
        Catch ex As Exception
            ' Errors here go to a plain MsgBox with the full exception text, not to
            ' LogHandler.ShowError as the full-screen handler does.
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: Project)
    ''' </summary>
    Private Sub tsbProjectDoc_Click(sender As Object, e As EventArgs) Handles mnuProjectDoc.Click
        Try
            'Project-Dokumentenfenster anzeigen
            ProjectDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: ProjekctFileTree)
    ''' </summary>
    Private Sub tsbProjectFileTreeDoc_Click(sender As Object, e As EventArgs) Handles mnuExplorerDoc.Click, mnuOpenFile.Click
        ' Two menu entries, mnuExplorerDoc and mnuOpenFile, both open the explorer tree window.
        Try
            'Projekt-DateiStruktur-Dokumentenfenster
            ProjectFileTreeDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: Property)
    ''' </summary>
    Private Sub tspProperty_Click(sender As Object, e As EventArgs) Handles mnuPropertyDoc.Click
        Try
            'Propertyer-Dokumentenfenster anzeigen
            PropertyDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: LiegenschaftsLinks)
    ''' </summary>
    Private Sub tsbFileLinks_Click(sender As Object, e As EventArgs) Handles mnuFileLinksDoc.Click
        Try
            'Liegenschaft-Links-Dokumentenfenster anzeigen
            FileLinksDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: ThemeConfig)
    ''' </summary>
    Private Sub tsbThemeConfig_Click(sender As Object, e As EventArgs) Handles mnuThemeConfigDoc.Click
        Try
            'ThemeConfig-Dokumentenfenster anzeigen
            ThemeConfigDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: DWFLayers)
    ''' </summary>
    Private Sub tsbDWFLayers_Click(sender As Object, e As EventArgs) Handles mnuDWFLayer.Click
        Try
            'DWFLayers-Dokumentenfenster anzeigen
            DWFLayerDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: Layers)
    ''' </summary>
    Private Sub tsbLayers_Click(sender As Object, e As EventArgs) Handles mnuLayerDoc.Click
        Try
            'Layer-Dokumentenfenster anzeigen
            LayerDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: Config)
    ''' </summary>
    Private Sub tspConfig_Click(sender As Object, e As EventArgs) Handles mnuConfigDoc.Click
        Try
            'Config-Dokumentenfenster anzeigen
            ConfigDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: PlugIn)
    ''' </summary>
    Private Sub tsbPlugIns_Click(sender As Object, e As EventArgs) Handles mnuPluginDoc.Click
        Try
            'PlugIn-Dokumentenfenster anzeigen
            PlugInDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: Profiles)
    ''' </summary>
    Private Sub tsbProfiles_Click(sender As Object, e As EventArgs) Handles mnuProfilesDoc.Click
        Try
            'Profiles-Dokumentenfenster anzeigen
            ProfilesDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: TermineDoc)
    ''' </summary>
    Private Sub tsbTermine_Click(sender As Object, e As EventArgs) Handles mnuTermineDoc.Click
        Try
            'TermineDoc-Dokumentenfenster anzeigen
            TermineDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Öffnet das Dokumentenfenster (Dokument: InfoPanel)
    ''' </summary>
    Private Sub tsbInfoPanel_Click(sender As Object, e As EventArgs) Handles mnuInfoPanel.Click
        Try
            'InfoPanel-Dokumentenfenster anzeigen
            InfoPanelDocWnd.Show(dockpanMain)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' alle Fenster ins Dock schieben
    ''' </summary>
    Private Sub mnuDockFenster_Click(sender As Object, e As EventArgs) Handles mnuDockFenster.Click
        ' Visits every content registered with the dock panel, documents and tool windows alike.
        For Each pDockContent As DockContent In dockpanMain.Contents
            ' Only floating windows are moved; windows already docked or hidden keep their state.
            If pDockContent.DockState = DockState.Float Then
                ' Tool windows may not become documents (DockPanelSuite throws "The dock state is invalid"): they go back to their last docked place.
                If pDockContent.IsDockStateValid(DockState.Document) Then pDockContent.DockState = DockState.Document Else pDockContent.IsFloat = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Vollbild anzeigen
    ''' </summary>
    Private Sub VollbildToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VollbildToolStripMenuItem.Click
        ' Toggles the flag first, then passes its negation on: going from False to True calls
        ' EinAusblendenMenusToolbars(False), which hides them; pressing again calls it with True.
        Try
            'Vollbildmodus umschalten
            IsFullScreen = Not IsFullScreen

            '----- Menus und Toolbars ein- bzw. ausblneden
            ' Full screen hides menu, tool panels and status strip.
            EinAusblendenMenusToolbars(Not IsFullScreen)
        Catch ex As Exception
            ' The error dialog takes its title and text from localized resources, keyed by this
            ' menu item.
            LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$VollbildToolStripMenuItem"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
        End Try
    End Sub

#End Region 'Toolbar und Menu

#Region "Window Routines"

    ''' <summary>
    ''' Schließt alle Fenster
    ''' </summary>
    Friend Sub CloseAllWindows()
        ' Holds a snapshot of dock contents, so the loops below do not change the collection they
        ' are walking over.
        Dim pDocCol() As IDockContent

        ' Each property getter below creates its window if it does not exist yet, so after this
        ' run every backing field holds an instance that is detached from the panel.
        Try

            '----- Alle Dokumente schließen
            '----- alle Child-Fenster des Dockpanels schließen
            ' Viewer-Dokumentenfenster 
            ViewerDocWnd.DockPanel = Nothing

            ' Project-Dokumentenfenster
            ProjectDocWnd.DockPanel = Nothing

            ' Projekt-DateiStruktur-Dokumentenfenster
            ProjectFileTreeDocWnd.DockPanel = Nothing

            ' Property-Dokumentenfenster
            PropertyDocWnd.DockPanel = Nothing

            ' FileLink-Dokumentenfenster
            FileLinksDocWnd.DockPanel = Nothing

            ' ThemeConfig-Dokumentenfenster
            ThemeConfigDocWnd.DockPanel = Nothing

            ' DWFLayer-Dokumentenfenster
            DWFLayerDocWnd.DockPanel = Nothing

            ' Layer-Dokumentenfenster
            LayerDocWnd.DockPanel = Nothing

            ' Config-Dokumentenfenster
            ConfigDocWnd.DockPanel = Nothing

            ' PlugIn-Dokumentenfenster
            PlugInDocWnd.DockPanel = Nothing


            ' Profiles-Dokumentenfenster
            ProfilesDocWnd.DockPanel = Nothing

            ' TermineDoc-Dokumentenfenster
            TermineDocWnd.DockPanel = Nothing

            ' InfoPanelDoc-Dokumentenfenster
            InfoPanelDocWnd.DockPanel = Nothing

            ' The closing strategy depends on the panel's document style: in DockingMdi mode
            ' documents are real MDI child forms and are closed, otherwise they are only detached.
            If dockpanMain.DocumentStyle = DocumentStyle.DockingMdi Then

                '----- alle Child-Windows schließen
                For Each pChildForm As Form In MdiChildren
                    'Child-Window schließen
                    pChildForm.Close()
                Next

            Else
                '----- dockpanMain.create Array with all DockContents
                pDocCol = dockpanMain.DocumentsToArray
                ' First pass: documents only, taken from DocumentsToArray.
                For Each pDockContent As IDockContent In pDocCol
                    'Child-Window vom Dockpanel lösen
                    pDockContent.DockHandler.DockPanel = Nothing
                Next

                '----- dockpanMain.create Array with all DockContents
                pDocCol = New IDockContent(dockpanMain.Contents.Count - 1) {}
                ' Second pass: copies all contents into an array sized Count - 1 as its upper
                ' bound, so 5 contents give indices 0 to 4. Detaching removes an item from
                ' dockpanMain.Contents, so walking the copy avoids changing the collection during
                ' enumeration.
                dockpanMain.Contents.CopyTo(pDocCol, 0)
                For Each pDockContent As IDockContent In pDocCol
                    'Child-Window vom Dockpanel lösen
                    pDockContent.DockHandler.DockPanel = Nothing
                Next
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Zeichnung neu laden
    ''' </summary>
    Private Sub mnuReload_Click(sender As Object, e As EventArgs) Handles mnuReload.Click
        ' The getter creates the viewer when needed, so this check passes whenever the getter
        ' returns.
        If Not ViewerDocWnd Is Nothing Then
            ' Reopens the drawing whose path the viewer currently holds in DWFPath, passing False
            ' as OpenDrawing's second argument.
            OpenDrawing(ViewerDocWnd.DWFPath, False)
        End If
    End Sub

    ''' <summary>
    ''' Fensterzustand laden
    ''' </summary>
    Private Sub LoadWindowState()

        ' Layout restore goes through the profiles window, which rebuilds dock contents from the
        ' saved profile.
        Try

            'Call Profiles of DocWnd
            ProfilesDocWnd.DeserDockContent = m_deserializeDockContent
            ' The deserializer and the target panel are handed to the profiles window before
            ' LoadProfile runs, so the profile is restored into dockpanMain.
            ProfilesDocWnd.MainDockPanel = dockpanMain
            ' The profile name comes from the user setting ss_CurrentProfile; the deserializer is
            ' passed in again as an argument.
            ProfilesDocWnd.LoadProfile(My.Settings.ss_CurrentProfile, m_deserializeDockContent)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$LoadWindowState"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
        End Try

    End Sub

    ''' <summary>
    ''' Aktuellen Sitzungszustand speichern
    ''' </summary>
    Private Sub SaveWindowState()
        ' Saves the current layout under the name in ss_CurrentProfile, passing False as the
        ' second argument; failures are shown with localized text.
        Try

            'Save current Profiles
            ProfilesDocWnd.SaveProfileFunc(My.Settings.ss_CurrentProfile, False)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$SaveWindowState"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
        End Try
    End Sub

#End Region 'Window Routines

    ''' <summary>
    ''' Runs after RequestLoadProject because it was subscribed second. Reading
    ''' ProjectFileTreeDocWnd creates the window object if needed, but the tree is reloaded only
    ''' once its handle exists.
    ''' </summary>
    Private Sub ProjectDocLoadedProject(sender As Object, e As EventArgs)
        ' The Explorer's Load reads the start folder itself when it is first shown.
        If ProjectFileTreeDocWnd.IsHandleCreated Then ProjectFileTreeDocWnd.ReLoadTree()
    End Sub

    ''' <summary>
    ''' Raised by the project window on UnloadProject; CheckXMLDocChanged is called before anything
    ''' else happens here.
    ''' </summary>
    Private Sub ProjectDocUnloadProject(sender As Object, e As EventArgs)
        CheckXMLDocChanged()
    End Sub

    ''' <summary>
    ''' The project window asks for themes, and the theme configuration window loads them, created
    ''' first if needed.
    ''' </summary>
    Private Sub ProjectDocRequestLoadThemes(sender As Object, e As EventArgs)
        ThemeConfigDocWnd.LoadThemes()
    End Sub

    ''' <summary>
    ''' Errors are logged with LogHandler.LogError and not shown to the user, unlike the menu
    ''' handlers.
    ''' </summary>
    Private Sub ConfigDocConfigurationChanged(sender As Object, e As EventArgs)
        Try
            ' Rebuilds the explorer tree with the positive and negative filters from the user
            ' settings, so a changed filter takes effect at once.
            ProjectFileTreeDocWnd.InitProjectFileTree(My.Settings.us_TreeFilter_Pos, My.Settings.us_TreeFilter_Neg)
            ' Redraws the viewer with arguments True and 10; it is skipped if the tree rebuild
            ' above throws.
            ViewerDocWnd.DrawGraphdoc(True, 10)
        Catch ex As Exception
            ' Only the exception message and the exception are logged, under this form's type.
            LogHandler.LogError(GetType(FMainMDI), ex.Message, ex)
        End Try
    End Sub

End Class
