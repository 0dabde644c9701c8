Imports System.IO
Imports System.Reflection
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.PlugInLib.Infrastructure

Namespace PlugInLib

    ''' <summary>
    ''' The plug-in host: finds the plug-ins of the plugins folder, opens them in dock windows,
    ''' passes host changes to them and relays their requests to the host (PlugInDoc) as events.
    ''' Also holds the program's shared folders and services.
    ''' </summary>
    Public Class PlugInManager

#Region "Shared paths and services"
        Private Shared ReadOnly m_ProgramPath As String = Path.GetDirectoryName(GetType(PlugInManager).Assembly.Location)

        ''' <summary>The user's data folder (ApplicationData\TORTERIO), filled from AppDataTemplatePath at start.</summary>
        Public Shared ReadOnly Property AppDataPath As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TORTERIO")
        ''' <summary>The AppData template shipped beside the program, ending in a separator.</summary>
        Public Shared ReadOnly Property AppDataTemplatePath As String = Path.Combine(m_ProgramPath, "AppDataTemplate") & Path.DirectorySeparatorChar
        Public Shared ReadOnly Property AppTempPath As String = Path.Combine(Path.GetTempPath(), "TORTERIO")
        Public Shared ReadOnly Property LogPath As String = Path.Combine(AppDataPath, "Log")
        ''' <summary>Folder of the browser engine (CefSharp with libcef), when installed beside the program.</summary>
        Public Shared ReadOnly Property LibCefPath As String = Path.Combine(m_ProgramPath, "CefSharp")

        Public Shared ReadOnly Property LibCefExists As Boolean
            Get
                Return File.Exists(Path.Combine(LibCefPath, "libcef.dll"))
            End Get
        End Property

        ''' <summary>Base address of the online help (setting ELDATIAView.Core.OnlineHelpURL), by default AppData\Help.</summary>
        Public Shared ReadOnly Property OnlineHelpURL As String
            Get
                Return PropertyService.Get(Of String)("ELDATIAView.Core.OnlineHelpURL", New Uri(Path.Combine(AppDataPath, "Help") & Path.DirectorySeparatorChar).AbsoluteUri)
            End Get
        End Property

        Public Shared Property Instance As PlugInManager

        ''' <summary>
        ''' Shows a help topic "ms-its:file.chm::/page.htm#anchor" from AppData\Help when that file
        ''' exists; otherwise opens the online help.
        ''' </summary>
        Public Shared Sub ShowHelp(parent As Control, topic As String)
            Try
                Dim chm = topic.Replace("ms-its:", "").Split({"::/"}, StringSplitOptions.None)
                Dim chmFile = Path.Combine(AppDataPath, "Help", chm(0))
                If File.Exists(chmFile) Then
                    Help.ShowHelp(parent, chmFile, HelpNavigator.Topic, If(chm.Length > 1, String.Join("::/", chm.Skip(1)), Nothing))
                Else
                    Process.Start(OnlineHelpURL)
                End If
            Catch ex As Exception
                LogHandler.LogError(GetType(PlugInManager), "Hilfe konnte nicht angezeigt werden: " & topic, ex)
            End Try
        End Sub
#End Region

        Private ReadOnly m_ExtensionPoints As New Dictionary(Of ExtensionPoints, Object)

        Public Sub New(pluginPath As String, host As Form, dockPanel As DockPanel, commandLineArgs As Dictionary(Of String, String))
            Me.PlugInPath = pluginPath.Replace("\"c, Path.DirectorySeparatorChar)
            Me.Host = host
            Me.DockPanel = dockPanel
            Me.CommandLineArgs = If(commandLineArgs, New Dictionary(Of String, String))
            ThemeReports = New ThemeReportCollection(Me)
            SecurityProvider = New Security.SecurityProvider()
            SessionService.Set("UID", SecurityProvider.CurrentUser.ID)
            Instance = Me
        End Sub

        Public ReadOnly Property PlugInPath As String
        Public ReadOnly Property Host As Form
        Public ReadOnly Property DockPanel As DockPanel
        Public ReadOnly Property CommandLineArgs As Dictionary(Of String, String)
        Public ReadOnly Property DBTrace As New DBTrace
        Public ReadOnly Property SecurityProvider As Security.SecurityProvider
        Public Property InfoPanel As IInfoPanel
        ''' <summary>The host's property window (PropertyDoc: IPropertyGrid plus SelectedBaseElement).</summary>
        Public Property PropertyGrid As Object
        ''' <summary>Element data providers by name; a plug-in registers e.g. "BaseObjectData".</summary>
        Public ReadOnly Property ElementsDataProviders As New Dictionary(Of String, IElementsDataProvider)
        Public ReadOnly Property ThemeReports As ThemeReportCollection

        ''' <summary>All plug-ins found, by full type name (the persist string of their dock windows).</summary>
        Public ReadOnly Property PlugIns As New Dictionary(Of String, PlugInContainer)
        ''' <summary>Plug-ins open in a dock window, by plug-in name.</summary>
        Public ReadOnly Property LoadedPlugIns As New Dictionary(Of String, PlugInContainer)
        ''' <summary>The dock windows of LoadedPlugIns, by plug-in name.</summary>
        Public ReadOnly Property LoadedPlugInContainers As New Dictionary(Of String, Form)

#Region "Loading"
        ''' <summary>Reads every assembly under PlugInPath and creates the service plug-ins.</summary>
        Public Sub LoadPlugIns()
            If Not Directory.Exists(PlugInPath) Then Return
            AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf ResolveLoadedAssembly
            For Each file In Directory.GetFiles(PlugInPath, "*.dll", SearchOption.AllDirectories)
                Try
                    Dim asm = Assembly.LoadFrom(file)
                    For Each t In asm.GetExportedTypes()
                        Dim info = t.GetCustomAttribute(Of PlugInAttribute)()
                        If info Is Nothing OrElse Not GetType(IPlugIn).IsAssignableFrom(t) OrElse PlugIns.ContainsKey(t.FullName) Then Continue For
                        PlugIns.Add(t.FullName, New PlugInContainer(file, asm, t, info))
                    Next
                Catch ex As Exception
                    LogHandler.LogDebug(GetType(PlugInManager), "Keine Plug-in-Assembly: " & file & " (" & ex.Message & ")")
                End Try
            Next
            For Each cont In PlugIns.Values.Where(Function(c) c.ServicePlugIn)
                Try
                    cont.CreatePlugIn()
                Catch ex As Exception
                    LogHandler.LogError(GetType(PlugInManager), "Service-Plug-in konnte nicht erstellt werden: " & cont.PlugInName, ex)
                End Try
            Next
        End Sub

        Private Shared Function ResolveLoadedAssembly(sender As Object, e As ResolveEventArgs) As Assembly
            Dim name = New AssemblyName(e.Name).Name
            Return AppDomain.CurrentDomain.GetAssemblies().FirstOrDefault(Function(a) a.GetName().Name = name)
        End Function

        ''' <summary>The plug-in with this full type name, name or assembly full name.</summary>
        Public Function PlugIn(name As String) As PlugInContainer
            If String.IsNullOrEmpty(name) Then Return Nothing
            If PlugIns.ContainsKey(name) Then Return PlugIns(name)
            Return PlugIns.Values.FirstOrDefault(Function(c) String.Equals(c.PlugInName, name, StringComparison.OrdinalIgnoreCase) OrElse c.PlugInAssembly.FullName = name)
        End Function

        ''' <summary>
        ''' Puts the plug-in into a new FDockContentTemplate (a lazy one stays empty until the window
        ''' first becomes active) and shows it in the dock panel when show is set.
        ''' </summary>
        Public Function LoadInDockContent(cont As PlugInContainer, show As Boolean, floating As Boolean) As Object
            If cont.ServicePlugIn Then Return Nothing
            Dim dock As New FDockContentTemplate With {.PlugIn = cont, .Text = cont.PlugInName}
            If cont.Icon IsNot Nothing Then dock.Icon = Win32.Win32API.IconFromBitmap(New Bitmap(cont.Icon))
            If Not cont.LazyLoad Then cont.CreatePlugIn()
            If cont.PlugIn IsNot Nothing Then
                InitializePlugInLayoutParams(cont.PlugIn, dock)
                dock.Controls.Add(CType(cont.PlugIn, Control))
            End If
            LoadedPlugIns(cont.PlugInName) = cont
            LoadedPlugInContainers(cont.PlugInName) = dock
            AddHandler dock.FormClosed, Sub()
                                            LoadedPlugIns.Remove(cont.PlugInName)
                                            LoadedPlugInContainers.Remove(cont.PlugInName)
                                            If TypeOf cont.PlugIn Is Control AndAlso CType(cont.PlugIn, Control).IsDisposed Then cont.PlugIn = Nothing
                                        End Sub
            If show AndAlso DockPanel IsNot Nothing Then dock.Show(DockPanel, If(floating, DockState.Float, DockState.Document))
            Return dock
        End Function

        Public Sub InitializePlugInLayoutParams(plugIn As IPlugIn, dock As DockContent)
            If TypeOf plugIn Is Control Then CType(plugIn, Control).Dock = DockStyle.Fill
        End Sub

        ''' <summary>The dock window for a saved layout entry naming a plug-in (see PlugIn); Nothing for other names.</summary>
        Public Function GetDockContent(persistString As String) As IDockContent
            Dim cont = PlugIn(persistString)
            If cont Is Nothing OrElse cont.ServicePlugIn Then Return Nothing
            If LoadedPlugInContainers.ContainsKey(cont.PlugInName) Then Return CType(LoadedPlugInContainers(cont.PlugInName), IDockContent)
            Dim dock = LoadInDockContent(cont, False, False)
            If cont.PlugIn IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc IsNot Nothing Then cont.PlugIn.InitializePlugIn(XMLDoc.CurrentXMLDoc.GraphDoc, XMLDoc.CurrentXMLDoc)
            Return CType(dock, IDockContent)
        End Function
#End Region

#Region "Extension points and queries"
        Public Sub SetExtensionPoint(point As ExtensionPoints, target As Object)
            m_ExtensionPoints(point) = target
        End Sub

        ''' <summary>
        ''' Asks the named plug-in (name, full type name or assembly name; created when needed) and
        ''' returns its answer, or Nothing when there is no such plug-in.
        ''' </summary>
        Public Function QueryInformation(query As String, plugInName As String, sender As Object) As Object
            Dim cont = PlugIn(plugInName)
            If cont Is Nothing Then Return Nothing
            cont.CreatePlugIn()
            Return cont.PlugIn.QueryInformation(query, sender)
        End Function
#End Region

#Region "Changes in the host"
        Public Event ElementPropertiesUpgrade(base As ISHGBase, values As Object)
        Public Event ThemeReportValueChanged(sender As Object, e As ThemeReportValueChangedEventArgs)

        Private ReadOnly Property CreatedPlugIns As IEnumerable(Of IPlugIn)
            Get
                Return PlugIns.Values.Where(Function(c) c.PlugIn IsNot Nothing).Select(Function(c) c.PlugIn).ToList()
            End Get
        End Property

        Public Sub XMLDocChanged(doc As XMLDoc)
            For Each r In ThemeReports.ToList()
                r.DrawingChanged(doc)
            Next
        End Sub

        ''' <summary>Initializes every created plug-in again with the new drawing.</summary>
        Public Sub GraphDocChanged(graphDoc As ISHGDocument)
            For Each p In CreatedPlugIns
                Try
                    p.InitializePlugIn(graphDoc, XMLDoc.CurrentXMLDoc)
                Catch ex As Exception
                    LogHandler.LogError(GetType(PlugInManager), "Fehler bei InitializePlugIn: " & p.GetType().FullName, ex)
                End Try
            Next
        End Sub

        Public Sub SelectedGraphElementsChanged(elements As TORTERIOCollections.TORTERIOHashArrayList)
            For Each r In ThemeReports.ToList()
                r.SelectionChanged()
            Next
        End Sub

        ''' <summary>The values of an element are being built; plug-ins may add to them.</summary>
        Public Sub UpgradeElementProperties(base As ISHGBase, values As Object)
            RaiseEvent ElementPropertiesUpgrade(base, values)
        End Sub

        Friend Sub OnThemeReportValueChanged(sender As Object, e As ThemeReportValueChangedEventArgs)
            RaiseEvent ThemeReportValueChanged(sender, e)
        End Sub
#End Region

#Region "Requests to the host"
        ''' <summary>sender is the drawing's path.</summary>
        Public Event OpenDWF(sender As Object, e As EventArgs)
        Public Event RefreshView(sender As Object, e As EventArgs)
        Public Event ReloadDrawingEvent(sender As Object, e As EventArgs)
        Public Event SetViewEvent(sender As Object, e As ViewEventArgs)
        Public Event GetViewEvent(sender As Object, ByRef e As ViewEventArgs)
        Public Event ZoomOnElementEvent(sender As Object, e As ZoomEventArgs)
        Public Event ZoomExtendsEvent(sender As Object, e As EventArgs)
        Public Event GetBitmapEvent(sender As Object, e As ImageEventArgs)
        Public Event UpdateViewEvent(sender As Object)
        Public Event OpenThemeReportEvent(sender As Object, e As OpenThemeReportEventArgs)
        Public Event SelectDrawingFilesEvent(selectedFiles As List(Of String), useFmsTree As Boolean?, callbackNodesSelected As EventHandler(Of TreeViewEventArgs))
        Public Event RequestApplicationExitEvent(sender As Object, ByRef e As FormClosingEventArgs)
        Public Event ForceApplicationExitEvent(sender As Object, e As EventArgs)

        Public Sub OpenDrawing(path As String)
            RaiseEvent OpenDWF(path, EventArgs.Empty)
        End Sub

        ''' <summary>Opens the drawing and waits (at most a minute) until it is the current document.</summary>
        Public Sub OpenDrawingWaitForNew(path As String)
            Dim old = XMLDoc.CurrentXMLDoc
            OpenDrawing(path)
            Dim until = DateTime.Now.AddMinutes(1)
            While XMLDoc.CurrentXMLDoc Is old AndAlso DateTime.Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
        End Sub

        Public Sub RefreshDWFView()
            RaiseEvent RefreshView(Me, EventArgs.Empty)
        End Sub

        Public Sub ReloadDrawing()
            RaiseEvent ReloadDrawingEvent(Me, EventArgs.Empty)
        End Sub

        Public Sub SetView(e As ViewEventArgs)
            RaiseEvent SetViewEvent(Me, e)
        End Sub

        Public Function GetView(coordSpace As Integer) As ViewEventArgs
            Dim e As New ViewEventArgs With {.CoordSpace = coordSpace}
            RaiseEvent GetViewEvent(Me, e)
            Return e
        End Function

        Public Sub ZoomOnElement(element As ISHGBase, Optional viewDistance As Double = 4, Optional selectElement As Boolean = False)
            If element Is Nothing Then Return
            RaiseEvent ZoomOnElementEvent(Me, New ZoomEventArgs(element, viewDistance))
            If selectElement Then
                Dim graph = XMLDoc.CurrentXMLDoc.GraphDoc
                graph.BeginSelectTransaction()
                graph.DeselectObjects()
                element.SelectMe(True)
                graph.EndSelectTransaction()
            End If
        End Sub

        ''' <summary>Zooms on the first element of the current drawing with this name, ELDATIA id, HID or graph key (empty ones are not compared).</summary>
        Public Sub ZoomOnElement(name As String, eldatiaId As String, hid As String, key As String, Optional viewDistance As Double = 4, Optional selectElement As Boolean = False)
            If XMLDoc.CurrentXMLDoc Is Nothing OrElse XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then Return
            Dim graphObjects = XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
            If key <> "" AndAlso graphObjects.ContainsKey(key) Then
                ZoomOnElement(CType(graphObjects(key), ISHGBase), viewDistance, selectElement)
                Return
            End If
            For Each element As ISHGBase In graphObjects
                If (name <> "" AndAlso element.Name = name) OrElse (eldatiaId <> "" AndAlso element.ELDATIAId = eldatiaId) OrElse
                   (hid <> "" AndAlso CStr(element.HID) = hid) Then
                    ZoomOnElement(element, viewDistance, selectElement)
                    Return
                End If
            Next
        End Sub

        Public Sub ZoomExtends()
            RaiseEvent ZoomExtendsEvent(Me, EventArgs.Empty)
        End Sub

        Public Sub GetBitmap(e As ImageEventArgs)
            RaiseEvent GetBitmapEvent(Me, e)
        End Sub

        Public Sub UpdateView()
            RaiseEvent UpdateViewEvent(Me)
        End Sub

        Public Sub OpenThemeReport(e As OpenThemeReportEventArgs)
            RaiseEvent OpenThemeReportEvent(Me, e)
        End Sub

        ''' <summary>The host closes (or a plug-in asks it to); handlers may cancel through e.Cancel.</summary>
        Public Sub RequestApplicationExit(sender As Object, e As FormClosingEventArgs)
            RaiseEvent RequestApplicationExitEvent(sender, e)
        End Sub
#End Region

    End Class

End Namespace
