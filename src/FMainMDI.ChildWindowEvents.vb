' Connects the main MDI form's docking windows: the project tree, the plug-in window, the viewer,
' the profile and layer windows and the graph document's selection. It also holds startup helpers
' that log errors to the plug-in database trace, read the configuration name from the command
' line, register a URL scheme for the current user and start CefSharp with a reusable cache
' folder. Most handlers forward a request to ViewerDocWnd or PlugInDocWnd. Selection handling
' keeps pSelectedGraphNode and the plug-in property grid in step with
' XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects. RequestLoadProject sets the required loading
' order for a project.
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.TORTERIOGraphNode
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.Localization
Imports TORTERIO.Utilites
Imports TORTERIO.PlugInLib
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports WeifenLuo.WinFormsUI.Docking
Imports System.IO
Imports CefSharp
Partial Public Class FMainMDI
    Inherits System.Windows.Forms.Form

#Region "Window private Variables"
#End Region

#Region "Command Line Args"

    ''' <summary>
    ''' Only error and consistency-error entries are forwarded, and only when the plug-in manager,
    ''' its trace, the security provider, the current user, the active project and its default data
    ''' source all exist. Otherwise nothing is written. Any exception raised while writing is
    ''' swallowed, so logging never throws back into the caller.
    ''' </summary>
    Private Shared Sub OnLogEventHandling(ByVal loglevel As LogHandler.LogLevel,
                                          ByVal action As LogHandler.LogAction,
                                          ByVal src As Type,
                                          ByVal msg As String,
                                          ByVal title As String,
                                          ByVal ex As Exception)
        Try
            ' AndAlso short-circuits, so each member access in the chain runs only after the
            ' checks before it passed. The level test uses Or, which is harmless here because both
            ' sides are plain comparisons.
            If (Not PlugInManager.Instance Is Nothing) AndAlso
                (Not PlugInManager.Instance.DBTrace Is Nothing) AndAlso
                (Not PlugInManager.Instance.SecurityProvider Is Nothing) AndAlso
                (Not PlugInManager.Instance.SecurityProvider.CurrentUser Is Nothing) AndAlso
                (Not XMLProject.ActiveProject Is Nothing) AndAlso
                (Not XMLProject.ActiveProject.DefaultDataSource Is Nothing) AndAlso
                (loglevel = LogHandler.LogLevel.ConsistencyErrors Or
                 loglevel = LogHandler.LogLevel.Errors) Then
                With PlugInManager.Instance.SecurityProvider
                    With XMLProject.ActiveProject.DefaultDataSource
                        ' For loglevel Errors the title becomes "Log Errors " followed by the
                        ' action name. The exception text is an empty string when ex is Nothing.
                        ' The call spells out full paths and does not rely on the surrounding With
                        ' blocks.
                        PlugInManager.Instance.DBTrace.WriteLog(XMLProject.ActiveProject.DefaultDataSource,
                                PlugInManager.Instance.SecurityProvider.CurrentUser.ID,
                                "ELDATIA-View",
                                "Log " + loglevel.ToString + " " + action.ToString,
                                msg,
                                src.FullName,
                                If(ex IsNot Nothing, ex.ToString, ""),
                                False)

                    End With
                End With
            End If
        Catch exc As Exception
        End Try
    End Sub

    'Ermitteln der aktuellen ELDATIAView Konfiguration.
    Private Function GetELDATIAViewConfig() As String
        ' Falls back to "ELDATIAView" when no -config argument was given. If pCmdLineArgs is
        ' Nothing, the exception is caught and the default is returned.
        Dim ConfigName As String = "ELDATIAView"
        Try
            ' When the argument dictionary holds the key "-config", its value replaces the default
            ' name.
            If pCmdLineArgs.ContainsKey("-config") Then
                ConfigName = pCmdLineArgs.Item("-config")
            End If
        Catch ex As Exception
        End Try
        Return ConfigName
    End Function

    ''' <summary>
    ''' Does nothing unless the property is True; the default is False. The "rkvview" scheme is
    ''' written under the current user's Classes key. A key that already exists is never
    ''' overwritten, so the values below are only written on first registration.
    ''' </summary>
    Private Shared Sub RegisterUriSchemeHandler()
        If PropertyService.Get(Of Boolean)("ELDATIAView.Core.RegisterUriSchemeHandler", False) Then
            Using protocolKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\Classes\rkvview", False)
                If protocolKey Is Nothing Then
                    Using _key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("SOFTWARE\Classes\rkvview")
                        Dim app As String = System.Reflection.Assembly.GetExecutingAssembly().Location
                        ' The empty value name sets the key's default value. The "URL Protocol"
                        ' value is what makes the Windows shell treat the key as a URL scheme.
                        _key.SetValue("", "URL:ELDATIA-View")
                        _key.SetValue("URL Protocol", "")
                        Using _iconKey As Microsoft.Win32.RegistryKey = _key.CreateSubKey("DefaultIcon")
                            ' The DefaultIcon format is "path,index", so this selects the icon at
                            ' index 1 inside the executable.
                            _iconKey.SetValue("", app + ",1")
                        End Using
                        Using _commandKey As Microsoft.Win32.RegistryKey = _key.CreateSubKey("shell\open\command")
                            ' Both the executable path and %1 are quoted, so paths and URLs
                            ' containing spaces each arrive as one argument. The shell replaces %1
                            ' with the invoked URL.
                            _commandKey.SetValue("", """" + app + """ ""%1""")
                            Return
                        End Using
                    End Using
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Opens the active project's root drawing only when a project is active, the file exists and
    ''' the viewer is not already showing that path, so repeated calls do not reload it. After
    ''' opening, the property grid shows the current XML document.
    ''' </summary>
    Private Sub OpenStartPlan()
        If Not XMLProject.ActiveProject Is Nothing Then
            If File.Exists(XMLProject.ActiveProject.RootDWF) Then
                If Me.ViewerDocWnd.DWFPath <> XMLProject.ActiveProject.RootDWF Then
                    OpenDrawing(XMLProject.ActiveProject.RootDWF, False)
                    Me.PlugInDocWnd.PManager.PropertyGrid.SelectedObject = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc
                End If
            End If
        End If
    End Sub
#End Region

#Region "CefSharp Browser Initializeren"
    ''' <summary>
    ''' Extends the application domain's assembly probing path to the CefSharp folder. It only
    ''' affects assembly loads that happen after this call.
    ''' </summary>
    Private Shared Sub InitializeCefSharpPrivatePath()
        If PlugInManager.LibCefExists Then
            'CefSharp.dll wird in einem Unterordner geladen. Daher wird der Pfad hinzugefügt.
            AppDomain.CurrentDomain.AppendPrivatePath(PlugInManager.LibCefPath)
        End If
    End Sub

    ''' <summary>
    ''' Runs the setup only once per process; the Is Nothing test covers an unset IsInitialized. The
    ''' subprocess, locales and resources are all taken from LibCefPath. A failed initialization
    ''' shows a localized error instead of throwing.
    ''' </summary>
    Private Shared Sub InitializeCefSharp()
        If Cef.IsInitialized Is Nothing OrElse Not Cef.IsInitialized Then
            Dim settings = New CefSharp.WinForms.CefSettings With
                {
                    .BrowserSubprocessPath = Path.Combine(PlugInManager.LibCefPath, "CefSharp.BrowserSubprocess.exe"),
                    .LocalesDirPath = Path.Combine(PlugInManager.LibCefPath, "locales"),
                    .ResourcesDirPath = PlugInManager.LibCefPath
                }

            ' Passes a Chromium switch that turns off the GPU shader disk cache.
            settings.CefCommandLineArgs.Add("disable-gpu-shader-disk-cache", "1")
            ' The cache folder comes from InitializeCefSharp_GetCacheFolder, which avoids reusing
            ' a subfolder that holds a lockfile.
            settings.CachePath = InitializeCefSharp_GetCacheFolder()

            If Not Cef.Initialize(settings) Then
                LogHandler.ShowError(GetType(FMainMDI),
                                     ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$InitializeCefSharp"),
                                     ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"),
                                     Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns Cef.IsShutdown as read after the Cef.Shutdown call, so callers can check whether
    ''' shutdown completed.
    ''' </summary>
    Private Shared Function ShutDownCefSharp() As Boolean
        Cef.Shutdown()
        Return Cef.IsShutdown
    End Function

    ''' <summary> Gibt den Cache-Ordner für CefSharp zurück.
    ''' Im lokalen Anwendungsverzeichnis des Anwenders wird der Ordner ELDATIAView_CefSharp\Cache verwendet.
    ''' Der erste Unterordner ohne lockfile wird als Cache wiederverwendet, gibt es keinen, wird ein neuer
    ''' Unterordner (GUID) angelegt. Weitere Unterordner ohne lockfile, die länger als fünf Tage nicht beschrieben
    ''' wurden, sowie Unterordner, deren lockfile älter als fünf Tage ist, werden gelöscht.
    ''' </summary>
    Private Shared Function InitializeCefSharp_GetCacheFolder() As String
        ' For example, LocalApplicationData\ELDATIAView_CefSharp\Cache. Each direct subfolder is
        ' one candidate cache.
        Dim cachePath = IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData), "ELDATIAView_CefSharp", "Cache")

        ' An empty string means no reusable folder has been found yet. The first lockfile-free
        ' folder in the order GetDirectories returns wins.
        Dim rLockFolder As String = String.Empty

        ' When the Cache folder does not exist, the loop is skipped and a new GUID path is
        ' returned. This method does not create any directory.
        If System.IO.Directory.Exists(cachePath) Then

            For Each dir As String In Directory.GetDirectories(cachePath)

                Dim rLockFilePerDirectory As String = IO.Path.Combine(dir, "lockfile")
                Dim blnDeleteFolder As Boolean = False

                'neue instance von DirectoryInfo erzeugen (System.IO)
                Dim dirInfo As New DirectoryInfo(dir)

                'lockfile existiert nicht im unterverzeichnis von cache (dir)
                If Not System.IO.File.Exists(rLockFilePerDirectory) Then

                    'ist ein lockfolder noch nicht ermittelt, wird dieses verzeichnis verwendet
                    If rLockFolder = String.Empty Then
                        ' The chosen folder is kept in this pass whatever its age; only later
                        ' lockfile-free folders are age-checked.
                        rLockFolder = dir
                    Else
                        'weitere verzeichnisse werden gelöscht,
                        'wenn der ordner (lastwritetime) älter als fünf tage ist
                        Dim _dirLastWriteTime As DateTime = dirInfo.LastWriteTime

                        ' A folder last written 6 days ago gives 6 > 5 and is deleted; one written
                        ' exactly 5.0 days ago is kept. Both sides use local time.
                        If (DateTime.Now - _dirLastWriteTime).TotalDays > 5 Then
                            blnDeleteFolder = True
                        End If

                    End If
                Else

                    'lockfile im unterverzeichnis von cache (dir)
                    Dim _fileLastWriteTime As FileInfo = New FileInfo(rLockFilePerDirectory)

                    'verzeichnis löschen, wenn das lockfile älter als fünf tage ist
                    If (DateTime.Now - _fileLastWriteTime.LastWriteTime).TotalDays > 5 Then
                        ' A folder holding a lockfile is never reused. It is only deleted once the
                        ' lockfile itself is more than five days old.
                        blnDeleteFolder = True
                    End If

                End If

                If blnDeleteFolder Then
                    Try
                        ' Deletes recursively. A failure, for example files still held open, is
                        ' logged and the loop goes on with the next folder.
                        Directory.Delete(dir, True)
                    Catch ex As Exception
                        LogHandler.LogError(GetType(FMainMDI), "Fehler beim Löschen des CefSharp Cache Folder. " & dir, ex)
                    End Try

                End If
            Next

        End If

        'kein verwendbares verzeichnis gefunden -> neues verzeichnis anlegen
        If rLockFolder = String.Empty Then
            ' Each call produces a fresh GUID, for example Cache\<new guid>, so a new folder name
            ' never collides with an existing one.
            rLockFolder = IO.Path.Combine(cachePath, Guid.NewGuid().ToString())
        End If

        Return rLockFolder

    End Function

#End Region
#Region "MDI-Child hanlding"
    Private Sub AddMDIChildEventHandlers()
    End Sub
#End Region

#Region "Project Tree Event Handling"
    ''' <summary>
    ''' The project tree path calls CheckXMLDocChanged before opening. The plug-in request below
    ''' opens the drawing directly.
    ''' </summary>
    Private Sub ProjectFileTreeRequestOpenDrawing(sender As Object, e As OpenDrawingEventArgs)
        CheckXMLDocChanged()
        OpenDrawing(e.DrawingPath, True)
    End Sub
#End Region


#Region "Viewer Eventhandling"
    ''' <summary>
    ''' Completion of a drawing load in the viewer is passed on to EndLoadDrawingHanlder.
    ''' </summary>
    Private Sub ViewerDocEndLoadDrawing(sender As Object, e As EventArgs)
        EndLoadDrawingHanlder()
    End Sub
#End Region

#Region "PlugIn Event Handling"
    ''' <summary>
    ''' Like the three handlers after it, this forwards a plug-in request to the viewer and swallows
    ''' any exception, so the raising plug-in never sees a viewer error.
    ''' </summary>
    Private Sub PlugInDocReqOpenDrawing(sender As Object, e As OpenDrawingEventArgs)
        Try
            OpenDrawing(e.DrawingPath, True)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub PlugInDocReqRefreshView(sender As Object, e As EventArgs)
        Try
            ViewerDocWnd.DrawGraphdoc(True, 10)
        Catch ex As Exception

        End Try
    End Sub
    Private Sub PlugInDocReqReloadDrawing(sender As Object, e As EventArgs)
        Try
            ViewerDocWnd.ReloadDrawing()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub PlugInDocSetView(sender As Object, e As ViewEventArgs)
        Try
            ViewerDocWnd.SetView(e.Left, e.Bottom, e.Right, e.Top, e.CoordSpace)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' e is ByRef and the viewer fills it, so the plug-in reads the current view back from the same
    ''' argument object.
    ''' </summary>
    Private Sub PlugInDocGetView(sender As Object, ByRef e As ViewEventArgs)
        Try
            ViewerDocWnd.GetView(e)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Unlike the handlers above, this one and the three after it have no Try, so viewer exceptions
    ''' reach whoever raised the event.
    ''' </summary>
    Private Sub PlugInDocZoomOnElement(sender As Object, e As ZoomEventArgs)
        ViewerDocWnd.ZoomOnElement(e.Element, e.ViewDistance)
    End Sub
    Private Sub PlugInDocZoomExtends(sender As Object, e As EventArgs)
        ViewerDocWnd.ZoomExtends(sender, e)
    End Sub

    Private Sub PlugInDocGetBitmap(sender As Object, e As PlugInLib.ImageEventArgs)
        ViewerDocWnd.GetBitmap(e)
    End Sub
    Private Sub PlugInDocUpdateView(sender As Object)
        ViewerDocWnd.UpdateView()
    End Sub
#End Region

#Region "FileLinkDoc Handling"
    ''' <summary>
    ''' A Nothing sender makes the grid fall back to the selected graph node, which may itself be
    ''' Nothing.
    ''' </summary>
    Private Sub SelectedFileLinkChanged(sender As Object, e As EventArgs)
        If sender Is Nothing Then
            PlugInDocWnd.PManager.PropertyGrid.SelectedObject = pSelectedGraphNode
        Else
            PlugInDocWnd.PManager.PropertyGrid.SelectedObject = sender
        End If

    End Sub

#End Region

#Region "Profiles Handling"
    Private Sub CurrentProfileChanged(sender As Object, e As EventArgs)
        ' The setting "" or "$$STD$$" gives "Standard"; any other value, for example "Plan A", is
        ' used unchanged. The menu shows the profile's Name when the key is known and the key
        ' itself otherwise.
        Dim CurrentProfileName As String = IIf(My.Settings.ss_currentprofile = String.Empty, "Standard", IIf(My.Settings.ss_currentprofile = "$$STD$$", "Standard", My.Settings.ss_currentprofile))
        If ProfilesDocWnd.Profiles.ContainsKey(CurrentProfileName) Then
            mnuProfileSelect.Text = "Profilauswahl (" & ProfilesDocWnd.Profiles(CurrentProfileName).Name & ")"
        Else
            mnuProfileSelect.Text = "Profilauswahl (" & CurrentProfileName & ")"
        End If
        'Die DropDown Events müssen ausgesetzt werden, da das Event DropDown_Selected der ToolStrips
        'bei Änderung  des Profiles feuert und versehendlich ein Profil geladen wird.
        pDropEvents = True
        If ProfilesDocWnd.Profiles IsNot Nothing Then
            ' This lookup uses the raw setting, not the normalized CurrentProfileName. The lock
            ' check item is updated only when that raw key exists.
            If ProfilesDocWnd.Profiles.ContainsKey(My.Settings.ss_currentprofile) Then
                mnuLockProfile.Checked = ProfilesDocWnd.Profiles(My.Settings.ss_currentprofile).Fixed
            End If
        End If

        pDropEvents = False
    End Sub

    Private Sub SaveCurrentProfile(sender As Object, e As EventArgs)
        SaveWindowState()
    End Sub
    Private Sub UpdateProfileList(sender As Object, e As EventArgs)
        UpdateProfileList()
    End Sub
    Private Sub ProfileCloseAllWindows(sender As Object, e As EventArgs)
        CloseAllWindows()
    End Sub
    Private Sub ProfileLoadFromXML(sender As Object, e As ProfilesDoc.LoadFromXMLEventArgs)
        ' The stream and e.DDockContent are passed together to the dock panel, which rebuilds the
        ' window layout from the saved XML.
        dockpanMain.LoadFromXml(e.memStream, e.DDockContent)
    End Sub

    Private Sub ProfileSaveAsXML(sender As Object, e As ProfilesDoc.LoadFromXMLEventArgs)
        ' The layout is written with System.Text.Encoding.Default, so reading it back depends on
        ' the same encoding.
        dockpanMain.SaveAsXml(e.memStream, System.Text.Encoding.Default)

    End Sub
#End Region

#Region "Viewer Dock Wnd"
    Private Sub ViewerContextMenuCreated(sender As Object, e As EventArgs)
        ' Passes the newly created viewer context menu to the plug-in manager under the viewer
        ' context menu extension point.
        PlugInDocWnd.PManager.SetExtensionPoint(Infrastructure.ExtensionPoints.ELDATIAView_ViewerContextMenu, sender)
    End Sub
    Private Sub ViewerContextMenuClicked(sender As Object, e As ToolStripItemClickedEventArgs)
        ' Items without a Tag are ignored. A tag that is a TORTERIOFileLink opens its link when
        ' valid, and a DWFMenuItem value selects one of the actions below.
        If Not e.ClickedItem.Tag Is Nothing Then
            ' This is an exact type match, so a subclass of TORTERIOFileLink falls to the Else
            ' branch.
            If e.ClickedItem.Tag.GetType Is GetType(TORTERIOFileLink) Then
                Dim FileLink As TORTERIOFileLink = e.ClickedItem.Tag
                If FileLink.IsValid Then
                    OpenDrawing(FileLink.Link, True)
                End If
            Else
                ' Exceptions in the menu actions are swallowed here. Only the same-type selection
                ' reports its own errors to the user.
                Try
                    If TypeOf e.ClickedItem.Tag Is ViewerDoc.DWFMenuItem Then
                        Dim etag As ViewerDoc.DWFMenuItem = e.ClickedItem.Tag
                        Select Case etag
                            Case ViewerDoc.DWFMenuItem.SelectNode
                                'Node in PropertyGrid selektieren
                                Me.PlugInDocWnd.PManager.PropertyGrid.SelectedObject = pSelectedGraphNode
                            Case ViewerDoc.DWFMenuItem.SelectGBase
                                'GBase im PropertyGrid selektieren
                                Me.PlugInDocWnd.PManager.PropertyGrid.SelectedBaseElement = pSelectedGraphNode.GElement
                            Case ViewerDoc.DWFMenuItem.SelectAllSameGElements
                                ' Takes the runtime type of the first selected object, fetches the
                                ' graph elements of that type and selects each one.
                                If XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 Then
                                    Dim FirstGBasetype = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(0)
                                    Dim gbaseType As Type = FirstGBasetype.GetType

                                    Dim gBaseElements As ArrayList = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GetGraphElementsByType(gbaseType, True)

                                    Dim gNodes(gBaseElements.Count - 1) As TORTERIOGraphNode
                                    Try
                                        ' The selections happen inside a select transaction.
                                        ' EndSelectTransaction sits after the Try, so it runs even
                                        ' when the loop failed and the error was shown.
                                        XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.BeginSelectTransaction()
                                        Dim cnt As Integer = 0
                                        For Each gBase As ISHGBase In gBaseElements
                                            gNodes(cnt) = gBase.AttachedObjects
                                            gBase.SelectMe(True)
                                            cnt += 1
                                        Next
                                    Catch ex As Exception
                                        LogHandler.ShowError(GetType(FMainMDI),
                                         ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$ViewerContextMenuClicked"),
                                         ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ViewerContextMenuClicked_TITLE"),
                                         ex)
                                    End Try
                                    XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.EndSelectTransaction()
                                    ViewerDocWnd.DrawGraphdoc(True, 4000)

                                End If

                            Case ViewerDoc.DWFMenuItem.SelectAllElementsByTheme
                                SelectElementsByTheme(pSelectedGraphNode.Theme.ThemeName)
                            Case ViewerDoc.DWFMenuItem.SelectAllElementsByLayer
                                SelectElementsByLayer(pSelectedGraphNode.GElement.Layer.Name)
                            Case ViewerDoc.DWFMenuItem.SelectAllNeighbors
                                ' If CurrentXMLDoc, GraphDoc or SelectedObjects is Nothing, the
                                ' comparison yields Nothing, which If treats as False.
                                If XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc?.SelectedObjects?.Count = 1 Then
                                    If TypeOf XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(0) Is ISHGPolyLine Then
                                        ' Neighbours are selected only for a single selected
                                        ' ISHGPolyLine, using the fixed argument 5.0.
                                        XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectNeighborElements(
                                            XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(0), 5.0)
                                    End If
                                End If

                        End Select
                    End If
                Catch ex As Exception

                End Try

            End If
        End If
    End Sub

#End Region

#Region "XML-ELDATIAConfig Events"
    ''' <summary>
    ''' The order matters: XML data first, then 2D engine events, themes, layers and the project
    ''' tree with its saved filters. The start plan comes last because it reads the active project's
    ''' RootDWF. The first failure stops the remaining steps and the viewer shows its project error.
    ''' </summary>
    Private Sub RequestLoadProject(sender As Object, e As EventArgs)
        Try
            InititalizeXMLData()
            Initialze2DEngineEvents()
            ThemeConfigDocWnd.LoadThemes()
            LayerDocWnd.LoadLayers()
            ProjectFileTreeDocWnd.InitProjectFileTree(My.Settings.us_TreeFilter_Pos,
                                            My.Settings.us_TreeFilter_Neg)
            OpenStartPlan()

        Catch ex As Exception
            ViewerDocWnd.ProjectError()
        End Try
    End Sub


#End Region

#Region "LayerDoc handling"
    Private Sub LayerDocReqRedraw(sender As Object, e As EventArgs)
        Try
            ' A layer change causes a redraw of the graph document.
            ViewerDocWnd.DrawGraphdoc(True, 10)
        Catch ex As Exception

        End Try

    End Sub
#End Region
#Region "XML2D Handling"
    Private Sub AppIdle(sender As Object, e As EventArgs)
    End Sub

    Private Sub RedrawRequest(sender As Object, e As TORTERIO2DEngine.TORTERIODocuments.RequestRedrawEventArgs)
        ' A redraw request that arrives before the viewer window exists is dropped.
        If Not ViewerDocWnd Is Nothing Then
            ViewerDocWnd.DrawGraphdoc(False, 10)
        End If
    End Sub
    Private Sub SelectionChanged(sender As Object, e As UICuesEventArgs)
        ' Makes sure every selected element carries a TORTERIOGraphNode whose GElement points back
        ' to it. An AttachedObjects of any other type makes DirectCast throw here, outside the Try
        ' below.
        For Each gbase As ISHGBase In XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects
            If gbase.AttachedObjects Is Nothing Then
                gbase.AttachedObjects = New TORTERIOGraphNode
            End If
            DirectCast(gbase.AttachedObjects, TORTERIOGraphNode).GElement = gbase

        Next
        ' Open theme report windows are told about the new selection. Disposed windows are skipped
        ' but stay in the list.
        If pThemeReportWnds IsNot Nothing Then
            For Each thmWnd As FMultiThemeReport In pThemeReportWnds
                If thmWnd.IsDisposed = False Then
                    thmWnd.SelectionChanged()
                End If
            Next
        End If

        ' The plug-in window receives the full selection before the property grid is updated
        ' below.
        PlugInDocWnd.SelectionChanged(XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects)

        ' Only a change in UI cues triggers a redraw here.
        If Not e.Changed = UICues.None Then
            If Not Me.ViewerDocWnd Is Nothing Then
                Me.ViewerDocWnd.DrawGraphdoc(False, 10)
            End If
        End If

        Try
            ' The grid content depends on the selection count: one element goes through
            ' SelectNode, several go into an array, and none shows the XML document and clears the
            ' selected node.
            If XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count = 1 Then
                ' The loop above already attached a node to every selected element, so the Nothing
                ' branch only matters if that loop was bypassed. A non-ISHGBase item makes TryCast
                ' return Nothing and ends in the Catch.
                Dim Node As TORTERIOGraphNode = TryCast(XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(0), ISHGBase).AttachedObjects
                If Node Is Nothing Then
                    Dim gbase As ISHGBase = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(0)
                    Node = New TORTERIOGraphNode
                    gbase.AttachedObjects = Node
                End If
                SelectNode(Node)
                LayerDocWnd.MarkObjectLayer(DirectCast(XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(0), ISHGBase).Layer)
                ' After the object's own layer is marked, the current-layer mark is cleared.
                LayerDocWnd.MarkCurrentLayer(Nothing)
            ElseIf XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 1 Then
                ' With 3 selected elements the array has indices 0 to 2. A PropertyGrid given
                ' several objects shows only the properties they have in common.
                Dim gbaselist(XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count - 1) As Object
                For cnt As Integer = 0 To XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count - 1
                    gbaselist(cnt) = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Item(cnt)
                Next
                If Not PropertyDocWnd Is Nothing Then
                    Me.PlugInDocWnd.PManager.PropertyGrid.SelectedObjects = gbaselist
                End If

            Else

                'XMLDoc soll angezeigt werden
                If Not PropertyDocWnd Is Nothing Then
                    PlugInDocWnd.PManager.PropertyGrid.SelectedObject = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc
                End If
                'Die Selektion wird aufgehoben.
                If Not FileLinksDocWnd Is Nothing Then
                    FileLinksDocWnd.SelectedGraphNode = Nothing
                End If
                ' With an empty selection the node reference is dropped and both copy buttons are
                ' disabled.
                pSelectedGraphNode = Nothing
                ViewerDocWnd.tsbCopy.Enabled = False

                ViewerDocWnd.tsbCopyProperties.Enabled = False

            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Setzt den Node für alle Docs
    ''' </summary>
    ''' <param name="Node"></param>
    ''' <remarks></remarks>
    Private Sub SelectNode(ByRef Node As TORTERIOGraphNode)
        ' Detaches the theme handler from the previous node so it no longer updates the grid after
        ' the selection moves.
        If Not pSelectedGraphNode Is Nothing Then
            pSelectedGraphNode.ThemePropChangedHandler = Nothing
            pSelectedGraphNode = Nothing
        End If

        pSelectedGraphNode = Node
        ' Callers must pass a node, because it is dereferenced here before the later Nothing
        ' check.
        pSelectedGraphNode.ThemePropChangedHandler = New EventHandler(AddressOf GraphNodeThemeChanged)
        If Not Me.FileLinksDocWnd Is Nothing Then
            Me.FileLinksDocWnd.SelectedGraphNode = pSelectedGraphNode
        End If


        ' Das Verändern aller Selektionen nimmt Zeit in Anspruch.
        ' daher sollen diese Einstellungen nicht ständig neu gemacht.
        SuspendLayout()

        If Not Node Is Nothing Then
            ' The node's property changes are routed to SelectedNodePropertyChanged.
            Node.PropertyValueChangedHandler = New EventHandler(AddressOf SelectedNodePropertyChanged)


            '3. Theme eigenschaften in PropertyDoc anzeigen.
            If Node.Theme Is Nothing Then
                ' Without a theme the grid shows the node itself, and copy, copy properties and
                ' paste are all disabled.
                If Not PropertyDocWnd Is Nothing Then
                    PlugInDocWnd.PManager.PropertyGrid.SelectedObject = Node
                End If

                ViewerDocWnd.tsbCopy.Enabled = False

                ViewerDocWnd.tsbCopyProperties.Enabled = False
                ViewerDocWnd.tsbPaste.Enabled = False
            Else
                ' With a theme the grid shows the theme field values through their type
                ' descriptor. Paste is enabled only when the clipboard holds text.
                Dim FieldValues As TORTERIOTypeDescriptor = Node.ThemeFieldValues
                If Not PropertyDocWnd Is Nothing Then
                    PlugInDocWnd.PManager.PropertyGrid.SelectedObject = FieldValues
                End If

                ViewerDocWnd.tsbCopy.Enabled = True

                ViewerDocWnd.tsbCopyProperties.Enabled = True
                ViewerDocWnd.tsbPaste.Enabled = TORTERIO.Utilites.Clipboard.ContainsText()
            End If
        End If
        ' Pairs with the SuspendLayout above, so layout runs once after all the grid and button
        ' changes.
        ResumeLayout()
    End Sub

    Private Sub SelectedNodePropertyChanged(sender As Object, e As EventArgs)
        If TypeOf (sender) Is TORTERIOGraphNode Then
            Dim Node As TORTERIOGraphNode = DirectCast(sender, TORTERIOGraphNode)
            Dim GElement As ISHGBase = Node.GElement
        End If
    End Sub

    Private Sub GraphNodeThemeChanged(sender As Object, e As EventArgs)
        ' sender is accessed late-bound, so any object with Theme and ThemeFieldValues members
        ' works. The choice between the node and its field values matches the one in SelectNode.
        If sender.Theme Is Nothing Then
            Me.PlugInDocWnd.PManager.PropertyGrid.SelectedObject = sender
        Else
            Me.PlugInDocWnd.PManager.PropertyGrid.SelectedObject = sender.ThemeFieldValues
        End If
    End Sub

    ''' <summary>
    ''' Für GBase.UpdateElementPropterties
    ''' </summary>
    Private Sub OnUpdateElementProperties(sender As Object, e As XMLStructure.XMLDocument.GraphNodeValuesEventArgs)
        ' Property updates are forwarded only when the element, the values and the plug-in window
        ' are all present.
        If Not (e.Base Is Nothing) AndAlso _
           (Not e.Values Is Nothing) AndAlso _
           Not PlugInDocWnd Is Nothing Then
            PlugInDocWnd.PManager.UpgradeElementProperties(e.Base, e.Values)
        End If
    End Sub

#End Region
End Class
