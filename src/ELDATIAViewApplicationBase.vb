' Starts the viewer application and handles URL arguments passed to later launches. The
' application base shows an optional splash, applies a saved theme, shows the main MDI form and
' then marks itself loaded. Launch arguments that arrive before that point are queued in
' m_OpenHandlers and replayed once the main form exists; later ones are handled at once. A URL
' names an element by id or hid. The plug-in manager finds the drawing that contains it, opens
' that drawing if it is not already loaded, then zooms to the element and can select it.
' UserProfile is an XML-serialisable holder for a profile's key, name, plug-in list, window
' positions and description.
Imports TORTERIO.PlugInLib, TORTERIO.TORTERIOGeometrics
''' <summary>
''' ELDATIAApplicationBase manages global application behaviours like splashscreen, cmdline arguments, Opening its mainform
''' </summary>
Public Class ELDATIAViewApplicationBase
    Inherits Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase

#Region "Fields"
    ''' <summary>
    ''' Stays Nothing when the splash is disabled, which is why later uses check it first.
    ''' </summary>
    Private m_SplashForm As FSplash
    Private m_ShowSplash As Boolean
    ''' <summary>
    ''' Set only after MainForm is assigned, because handling an argument calls MainForm.Invoke.
    ''' </summary>
    Private m_Loaded As Boolean = False
    Private m_OpenHandlers As New List(Of ApplicationServices.StartupNextInstanceEventArgs)
#End Region

#Region "Properties"
    ''' <summary>
    ''' Access to the performed splashform
    ''' </summary>
    Public ReadOnly Property SplashForm() As FSplash
        Get
            Return m_SplashForm
        End Get
    End Property
#End Region

#Region "Methods"
    ''' <summary>
    ''' With AfterMainFormCloses, the application exits when the form assigned in OnCreateMainForm
    ''' closes. The perf counter created here is destroyed at the end of that method.
    ''' </summary>
    Public Sub New(ByVal singleInstance As Boolean, ByVal showSplash As Boolean)
        IsSingleInstance = singleInstance
        EnableVisualStyles = True
        ShutdownStyle = ApplicationServices.ShutdownMode.AfterMainFormCloses
        m_ShowSplash = showSplash
        LogHandler.CreatePerfCounter("ELDATIAViewApplicationBase")
    End Sub

    ''' <summary>
    ''' Loads mainform of the application
    ''' </summary>
    Protected Overrides Sub OnCreateMainForm()
        MyBase.OnCreateMainForm()
        LogHandler.LogPerfInfo(GetType(ELDATIAViewApplicationBase), "ELDATIAViewApplicationBase", "base CreateMainform")
        If Me.m_ShowSplash Then
            'Splashform laden
            Me.m_SplashForm = New FSplash
            Me.m_SplashForm.Show()
        End If
        Try
            ' The theme is read from AppDataPath\Theme\torterio.theme before the main form is
            ' created. A missing file or a null result keeps the current theme. Read or JSON
            ' errors are only logged, so startup continues.
            Dim pf = IO.Path.Combine(TORTERIO.PlugInLib.PlugInManager.AppDataPath, "Theme")
            Dim Path = IO.Path.Combine(pf, "torterio.theme")
            If IO.Directory.Exists(pf) = True AndAlso IO.File.Exists(Path) Then
                Dim theme = Newtonsoft.Json.JsonConvert.DeserializeObject(Of TORTERIO_Theming.TORTERIO_Theme)(IO.File.ReadAllText(Path))
                If theme IsNot Nothing Then
                    TORTERIO_Theming.Theming.CurrentTheme = theme
                End If
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ELDATIAViewApplicationBase), "Fehler beim Laden des Themes!", ex)
        End Try
        LogHandler.LogPerfInfo(GetType(ELDATIAViewApplicationBase), "ELDATIAViewApplicationBase", "Show Splashinfo.")
        ' Processes pending messages so the splash can paint before the main form is built on this
        ' thread.
        Application.DoEvents()
        LogHandler.LogPerfInfo(GetType(ELDATIAViewApplicationBase), "ELDATIAViewApplicationBase", "Splash init.")
        'Mainform laden
        Dim form As New FMainMDI
        If Me.m_SplashForm IsNot Nothing Then Me.m_SplashForm.Activate()
        LogHandler.LogPerfInfo(GetType(ELDATIAViewApplicationBase), "ELDATIAViewApplicationBase", "Create Mainform")
        form.Show()
        LogHandler.LogPerfInfo(GetType(ELDATIAViewApplicationBase), "ELDATIAViewApplicationBase", "Show Mainform")
        If Me.m_SplashForm IsNot Nothing Then Me.m_SplashForm.Hide()
        Windows.Forms.Application.UseWaitCursor = False
        ' MainForm must be set before m_Loaded and before the queued replay below, since both
        ' paths end in MainForm.Invoke.
        Me.MainForm = form
        Me.m_Loaded = True
        LogHandler.DestroyPerfCounter("ELDATIAViewApplicationBase")

        If Me.m_OpenHandlers.Count > 0 Then
            ' Replays arguments queued during startup, in the order they arrived.
            For Each item In Me.m_OpenHandlers
                Me.HandleStartupNextInstanceArgs(item)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Hooks up Start with Parameters while an application instance is in start process
    ''' </summary>
    Protected Overrides Sub OnStartupNextInstance(eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)
        If Me.m_Loaded = True Then
            Me.HandleStartupNextInstanceArgs(eventArgs)
        Else
            Me.m_OpenHandlers.Add(eventArgs)
        End If
    End Sub

    ''' <summary>
    ''' Processes the start with parameters of the current application instance (eg. rkvview://system/openplanbyrkvid/..)
    ''' </summary>
    Private Sub HandleStartupNextInstanceArgs(eventArgs As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs)

        If eventArgs.CommandLine.Count > 0 Then

            ' Only the first argument is examined, and this scheme test is case-sensitive. The
            ' lowercased copy is used only to pick the branch and the select flag.
            If eventArgs.CommandLine(0).StartsWith("rkvview://") Then
                Dim url As String = eventArgs.CommandLine(0) ' hier die url rein

                Dim prefixOpen As String = "rkvview://system/openplanbyrkvid/"
                Dim prefixOpenAndSelect As String = "rkvview://system/openplanandselectbyrkvid/"
                Dim prefixOpenByHid As String = "rkvview://system/openplanbyhid/"
                Dim prefixOpenAndSelectByHid As String = "rkvview://system/openplanandselectbyhid/"

                Dim arg As String
                Dim realURL As String = url.ToLower()

                Dim action As System.Action = Nothing

                Dim uri As New Uri(url)

                If uri.Segments.Count >= 3 Then
                    Dim eldatiaAdd As String = uri.Segments(2)
                    ' The open and open-and-select prefixes share this branch. selectElement is
                    ' True only when the URL starts with the select prefix.
                    If realURL Like (prefixOpen & "*") OrElse realURL.StartsWith(prefixOpenAndSelect) Then
                        arg = url.Substring(prefixOpen.Length)
                        action = Sub()
                                     ZoomToElement(uri.Segments(2), String.Empty, PlugInManager.Instance, "Application", realURL.StartsWith(prefixOpenAndSelect))
                                 End Sub
                    ElseIf realURL Like (prefixOpenByHid & "*") OrElse realURL.StartsWith(prefixOpenAndSelectByHid) Then
                        arg = url.Substring(prefixOpenByHid.Length)
                        action = Sub()
                                     ZoomToElement(String.Empty, uri.Segments(2), PlugInManager.Instance, "Application", realURL.StartsWith(prefixOpenAndSelectByHid))
                                 End Sub
                    End If
                    ' Invoke runs the zoom synchronously on the main form's thread. URLs that
                    ' match no prefix leave action Nothing and are ignored.
                    If action IsNot Nothing Then Me.MainForm.Invoke(action)

                End If
            End If
        End If

    End Sub

    Private Shared Sub ZoomToElement(eldatiaId As String, hid As String, Pluginmanager As PlugInManager, sender As String, selectElement As Boolean)
        Try
            Dim dwfPath As String = String.Empty
            ' An eldatiaId takes precedence over a hid. Only its first 14 characters are used for
            ' the lookup, while the zoom uses the full id. A shorter id throws and the error
            ' is only logged.
            If eldatiaId <> String.Empty Then
                dwfPath = Pluginmanager.QueryInformation("rkvid:" & eldatiaId.Substring(0, 14), "FMS Baum", sender)
            ElseIf hid <> String.Empty Then
                dwfPath = Pluginmanager.QueryInformation("dwffromhid:" & hid, "Dynamic Data Object Extension Service Loader", sender)
            End If
            ' An empty lookup result ends the method without opening a drawing or zooming.
            If dwfPath <> String.Empty Then
                ' The loaded plan's XML path is mapped to its .dwf form before it is compared with
                ' the lookup result. A drawing is opened only when the two differ, and it is
                ' opened before ZoomOnElement runs.
                If GetDWFPath(TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.XMLPath) <> dwfPath Then
                    Pluginmanager.OpenDrawingWaitForNew(dwfPath)
                End If
                If eldatiaId <> String.Empty Then
                    Pluginmanager.ZoomOnElement(String.Empty, eldatiaId, String.Empty, String.Empty, 4, selectElement)
                ElseIf hid <> String.Empty Then
                    Pluginmanager.ZoomOnElement(String.Empty, String.Empty, hid, String.Empty, 4, selectElement)
                End If
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(ELDATIAViewApplicationBase), "Fehler beim Zoomen", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Removes each listed extension wherever it occurs in the path, not only at the end, and then
    ''' appends .dwf. For example, plans\a.rkvv.gzip gives plans\a.dwf, and plans\a.dwf stays the
    ''' same. Replace is case-sensitive, so plans\a.DWF becomes plans\a.DWF.dwf.
    ''' </summary>
    Public Shared Function GetDWFPath(Path As String) As String
        Return Path.Replace(".rkvv", "").Replace(".gzip", "").Replace(".xml", "").Replace(".rzip", "").Replace(".dwf", "") & ".dwf"
    End Function

#End Region

End Class

''' <summary>
''' User Profile with LoadedPlugins and Window Positions
''' </summary>
<System.Xml.Serialization.XmlRoot("UserProfile")> _
Public Class UserProfile
#Region "Fields"
    Private m_LoadedPlugIns As String
    Private m_WindowPositions As String
    Private m_Description As String
    Private m_Key As String
    Private m_Name As String
    Private m_Fixed As Boolean = False
#End Region

#Region "Properties"
    ''' <summary>
    ''' Key and Name are written as XML attributes and the three string properties as elements.
    ''' Fixed has no attribute, so XmlSerializer writes it as an element under its property name.
    ''' </summary>
    <System.Xml.Serialization.XmlAttribute("Key")> _
    Property Key() As String
        Get
            Return Me.m_Key
        End Get
        Set(ByVal value As String)
            Me.m_Key = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttribute("Name")> _
    Property Name() As String
        Get
            Return Me.m_Name
        End Get
        Set(ByVal value As String)
            Me.m_Name = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("LoadedPlugIns", GetType(String))> _
    Property LoadedPlugins() As String
        Get
            Return Me.m_LoadedPlugIns
        End Get
        Set(ByVal value As String)
            Me.m_LoadedPlugIns = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("WindowPositions", GetType(String))> _
    Property WindowPositions() As String
        Get
            Return Me.m_WindowPositions
        End Get
        Set(ByVal value As String)
            Me.m_WindowPositions = value
        End Set
    End Property

    <System.Xml.Serialization.XmlElement("Description", GetType(String))> _
    Property Description() As String
        Get
            Return Me.m_Description
        End Get
        Set(ByVal value As String)
            Me.m_Description = value
        End Set
    End Property

    Property Fixed() As Boolean
        Get
            Return Me.m_Fixed
        End Get
        Set(ByVal value As Boolean)
            Me.m_Fixed = value
        End Set
    End Property
#End Region

#Region "Methods"

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor to create instances when
    ''' deserialising.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Only name and key are set here. The other strings stay Nothing and Fixed stays False.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal Key As String)
        Me.m_Name = Name
        Me.m_Key = Key
    End Sub
#End Region

End Class
