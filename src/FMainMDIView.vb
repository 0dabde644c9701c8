' Initialisation helpers of the main MDI form. They remove listed assemblies from the plugins
' folders, seed and synchronise the per-user AppData folder from its template, configure log4net,
' load the project list and the active project's XML document, and wire that document's events to
' this form. Several steps build on earlier ones: folder and log paths come from PlugInManager,
' the XML data is found through ActiveProject, and the 2D engine and XMLDoc event wiring read
' XMLDoc.CurrentXMLDoc, which InititalizeXMLData sets. Shared state lives in static members such
' as XMLDoc.MainXMLDoc, XMLDoc.CurrentXMLDoc, PropertyService and the log4net repository, so these
' methods change process-wide state, not just the form. Failures while creating folders or setting
' up logging end the application, synchronisation errors are logged, and project loading reports
' failure as False.
Imports TORTERIO.Secure.SecureBase
Imports TORTERIO.XMLStructure.XMLProject
Imports log4net
Imports System.IO
Imports TORTERIO.PlugInLib


Partial Public Class FMainMDI
  Inherits System.Windows.Forms.Form

#Region "Fields"

#End Region

  ''' <summary>
  ''' Deletes a fixed list of assemblies and executables from the plugins, PlugIns and DOXModules
  ''' folders under the application base directory, each through DeleteIfExists, so a missing file
  ''' is skipped and a locked one stays in place. A path listed more than once costs only an extra
  ''' existence check once the file is gone. Windows compares paths without case, so "PlugIns\..."
  ''' and "plugins\..." name the same folder, as do "EPPLUS.dll" and "EPPlus.dll".
  ''' </summary>
  Private Shared Sub CleanPluginsFolderFromBuildArtifacts()
    DeleteIfExists("plugins\rkvview.exe")
    DeleteIfExists("plugins\eldatia-view.exe")
    DeleteIfExists("plugins\AxInterop.ExpressViewerDll.dll")
    DeleteIfExists("plugins\DocServerLib.dll")
    DeleteIfExists("plugins\GanttPlanner.dll")
    DeleteIfExists("plugins\Interop.AdCommon.dll")
    DeleteIfExists("plugins\Interop.ECompositeViewer.dll")
    DeleteIfExists("plugins\Interop.EPlotRenderer.dll")
    DeleteIfExists("plugins\Interop.EPlotViewer.dll")
    DeleteIfExists("plugins\Interop.ExpressViewerDll.dll")
    DeleteIfExists("plugins\Interop.Shell32.dll")
    DeleteIfExists("plugins\Ionic.Zip.dll")
    DeleteIfExists("plugins\IronPython.dll")
    DeleteIfExists("plugins\TORTERIO_RegUpdate.dll")
    DeleteIfExists("plugins\TORTERIO2DEngine.dll")
    DeleteIfExists("plugins\log4net.dll")
    DeleteIfExists("plugins\LogReader.dll")
    DeleteIfExists("plugins\Microsoft.Office.Interop.Excel.dll")
    DeleteIfExists("plugins\Microsoft.Scripting.Core.dll")
    DeleteIfExists("plugins\Microsoft.Scripting.dll")
    DeleteIfExists("plugins\Microsoft.Dynamic.dll")
    DeleteIfExists("plugins\Microsoft.Vbe.Interop.dll")
    DeleteIfExists("plugins\Microsoft.Scripting.ExtensionAttribute.dll")
    DeleteIfExists("plugins\Microsoft.ReportViewer.Common.dll")
    DeleteIfExists("plugins\Microsoft.ReportViewer.ProcessingObjectModel.dll")
    DeleteIfExists("plugins\Microsoft.ReportViewer.WebForms.dll")
    DeleteIfExists("plugins\Microsoft.ReportViewer.WinForms.dll")
    DeleteIfExists("plugins\PMRuntime.ClientInterface.dll")
    DeleteIfExists("plugins\PresentationCore.dll")
    DeleteIfExists("plugins\PrintWrapper.dll")
    DeleteIfExists("plugins\QueryBrowser.dll")
    DeleteIfExists("plugins\ReportExporters.Common.dll")
    DeleteIfExists("plugins\Secure.Interface.dll")
    DeleteIfExists("plugins\stdole.dll")
    DeleteIfExists("plugins\System.Printing.dll")
    DeleteIfExists("plugins\System.Runtime.Serialization.Formatters.Soap.dll")
    DeleteIfExists("plugins\System.Windows.Forms.DataVisualization.dll")
    DeleteIfExists("plugins\System.Windows.Forms.Ribbon.dll")
    DeleteIfExists("plugins\WebCam_Capture.dll")
    DeleteIfExists("plugins\WeifenLuo.WinFormsUI.Docking.dll")
    DeleteIfExists("plugins\IronPython.Modules.dll")
    DeleteIfExists("plugins\IronPython.dll")
    DeleteIfExists("plugins\TORTERIO.Wpf.Common.dll")
    DeleteIfExists("plugins\TORTERIO.Wpf.Controls.dll")
    DeleteIfExists("plugins\Microsoft.CAL.dll")
    DeleteIfExists("plugins\EPPlus.dll")
    DeleteIfExists("plugins\TORTERIOObjectLibrary.dll")
    DeleteIfExists("DOXModules\DiagramDesigner.dll")
    DeleteIfExists("DOXModules\System.Windows.Controls.DataVisualization.Toolkit.dll")
    DeleteIfExists("DOXModules\WPFToolkit.Extended.dll")
    'nicht mehr unterstützt, aber noch in prod
    DeleteIfExists("PlugIns\Microsoft.Dynamic.dll")

    'only mahapps
    DeleteIfExists("plugins\WPFToolkit.dll")
    DeleteIfExists("plugins\WPFToolkit.Extended.dll")
    DeleteIfExists("plugins\MahApps.Metro.dll")
    DeleteIfExists("plugins\MahApps.Metro.IconPacks.dll")
    DeleteIfExists("plugins\ControlzEx.dll")
    DeleteIfExists("plugins\Microsoft.Xaml.Behaviors.dll")

    'old mahApps
    DeleteIfExists("plugins\MahApps.Metro.dll")
    DeleteIfExists("plugins\MahApps.Metro.IconPacks.dll")
    DeleteIfExists("plugins\System.Windows.Interactivity.dll")


    DeleteIfExists("plugins\System.Data.SqlServerCe.dll")

    DeleteIfExists("plugins\Microsoft.SqlServer.Types.dll")
    DeleteIfExists("plugins\Microsoft.Scripting.Metadata.dll")
    DeleteIfExists("plugins\Microsoft.ReportViewer.DataVisualization.dll")

    'for refactoring epplus
    DeleteIfExists("plugins\EPPLUS.dll")
    DeleteIfExists("plugins\Microsoft.CAL.dll")
  End Sub


  ''' <summary>
  ''' Resolves a relative name against AppDomain.CurrentDomain.BaseDirectory; a name that already
  ''' starts with that directory, compared without case, is used as it is. Example: with base
  ''' C:\App\, "plugins\log4net.dll" becomes C:\App\plugins\log4net.dll. Any exception from
  ''' File.Delete is swallowed, so the caller never learns whether the file was removed.
  ''' </summary>
  Private Shared Sub DeleteIfExists(fileName As String)

    Dim fullfilepath = fileName
    If Not (fullfilepath.ToLower.StartsWith(AppDomain.CurrentDomain.BaseDirectory.ToLower)) Then
      fullfilepath = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName)
    End If

    If File.Exists(fullfilepath) Then
      Try
        File.Delete(fullfilepath)
      Catch ex As Exception
        'can only be removed after restart
      End Try
    End If
  End Sub

#Region " Ribbon methods "


  Private Sub LoadRibbon()
  End Sub

  ''' <summary>
  ''' SessionService is started before the -mobile switch is stored; with the switch the value 1 is
  ''' set under the two keys shown, and without it nothing is set.
  ''' </summary>
  Private Sub InitializeSessionService()
    SessionService.InitializeService()
    If pCmdLineArgs.ContainsKey("-mobile") Then
      SessionService.Set("ELDATIAView_Main", "ELDATIAView_MobileDevice", 1)
    End If
  End Sub

  ''' <summary>
  ''' Properties laden, speichern, ...
  ''' </summary>
  ''' <param name="configName">Name der Config</param>
  ''' <remarks></remarks>
  Private Shared Sub InitializeProperties(configName As String)
    ' A first load and a switch to another config do the same thing: they point the service at
    ' AppData\Config, passing that folder for both path arguments, and load the named config. When
    ' the Config folder is missing nothing happens, so on first use PropertyService stays
    ' uninitialised and after a switch the previously loaded config remains.
    If Not (PropertyService.Initialized) Then
      Dim initialLoadSettingsPath = Path.Combine(PlugInManager.AppDataPath, "Config")
      If Directory.Exists(initialLoadSettingsPath) Then
        PropertyService.InitializeService(initialLoadSettingsPath, initialLoadSettingsPath, configName)
        PropertyService.Load()
      End If
    Else
      'Jump from Config To Config
      Dim initialLoadSettingsPath = Path.Combine(PlugInManager.AppDataPath, "Config")
      If Directory.Exists(initialLoadSettingsPath) Then
        PropertyService.InitializeService(initialLoadSettingsPath, initialLoadSettingsPath, configName)
        PropertyService.Load()
      End If
    End If
  End Sub

  ''' <summary>
  ''' Loads Projects.xml from AppData and passes one project name to
  ''' ProjectDocWnd.InitializeProjects. The name comes, in this order, from the selector dialog when
  ''' -showprojects is given and confirmed, else from the -project switch, else the empty string; a
  ''' cancelled dialog falls through to the switch check. Any exception is shown in a message box
  ''' and becomes False, so the caller decides whether to go on.
  ''' </summary>
  Private Function InitialzeProjects() As Boolean
    ' The handler is attached before Projects.xml is loaded, so any change of active project
    ' raised during the load or by InitializeProjects already reaches OnActiveProjectChanged.
    Try
      ' Description: Ermittelt alle verfügbaren Projekt-Datenbanken und weist damit allen Knoten eine ConnectionString (Datenbank) zu
      ' Return:      True, die Projekt-Datenbanken sind gefunden und gesetzt worden, Else: False
      ' Remark:      The project databases are determined here

      ' Verbindung zwischen Events und Funktionen
      AddHandler XMLStructure.XMLProject.ActiveProjectChanged, AddressOf OnActiveProjectChanged

      ' XML-Projekt-Datei laden
      XMLStructure.XMLProject.LoadProjects(Path.Combine(PlugInManager.AppDataPath, "Projects\Projects.xml"))

      If pCmdLineArgs.ContainsKey("-showprojects") Then
        Using dlg = New FProjectSelector()

          ' Resets the pointer so the dialog does not appear with the form's current cursor, such
          ' as a wait cursor.
          Me.Cursor = Cursors.Default
          If dlg.ShowDialog(Me) = DialogResult.OK Then
            ProjectDocWnd.InitializeProjects(dlg.SelectedProject)
            Return True
          End If
        End Using
      End If

      If pCmdLineArgs.ContainsKey("-project") Then
        ProjectDocWnd.InitializeProjects(pCmdLineArgs("-project"))
      Else
        ProjectDocWnd.InitializeProjects("")
      End If
      Return True
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Critical, "Projektverwaltung...")
      Return False
    End Try
  End Function


  ''' <summary>
  ''' Does nothing without an active project and only warns when its RootDWF file is missing;
  ''' otherwise it loads the matching XML data into XMLDoc.MainXMLDoc, makes that the current
  ''' document, links graph elements back to their nodes and hooks theme category changes to the
  ''' viewer's category list.
  ''' </summary>
  Private Sub InititalizeXMLData()
    '' Description: Initialisieren der Grafischen Oberfläche
    '' mit den definierten Werten in dem internen XML-Baum
    '' Initializing of the graphic interface with Offset from
    '' XML-Tree

    If ActiveProject Is Nothing Then Return

    ' Test auf Existenz
    If Not File.Exists(ActiveProject.RootDWF) Then
      MsgBox(String.Format("Der Startplan wurde unter dem angegebenen Pfad '{0}' nicht gefunden.{1}Bitte wenden Sie sich an Ihre IT-Administration.", ActiveProject.RootDWF, vbNewLine), MsgBoxStyle.Exclamation)
      Return
    End If

    Dim xmlFilePath = ActiveProject.RootDWF
    ' The data file sits next to RootDWF: the last three characters are cut and us_XMLDataExt
    ' appended. Example: C:\Plans\site.dwf with a setting of xml gives C:\Plans\site.xml, keeping
    ' the dot. This assumes a three-letter extension on RootDWF.
    xmlFilePath = xmlFilePath.Substring(0, xmlFilePath.Length - 3) + My.Settings.us_XMLDataExt

    ' When LoadFromXML returns Nothing, the Else branch creates an empty XMLDoc with the same
    ' compression, binary and path settings, so the steps below still find a CurrentXMLDoc and its
    ' XMLPath points at the derived file.
    XMLStructure.XMLDocument.XMLDoc.MainXMLDoc = TORTERIO.XMLStructure.XMLDocument.XMLDoc.LoadFromXML(xmlFilePath, My.Settings.us_CompressXML, False, My.Settings.us_BinaryData)
    If TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc IsNot Nothing Then
      XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.Compress = My.Settings.us_CompressXML
      XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.Binary = My.Settings.us_BinaryData
      XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc = TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc
      XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.XMLPath = xmlFilePath
    Else
      TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc = New TORTERIO.XMLStructure.XMLDocument.XMLDoc
      TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.Compress = My.Settings.us_CompressXML
      TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.Binary = My.Settings.us_BinaryData
      TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc = TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc
      TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.XMLPath = xmlFilePath
    End If

    ' After loading, each graph element is set back on its attached node. AttachedObjects must
    ' be a TORTERIOGraphNode, otherwise the cast throws.
    For Each element As TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
      If element.AttachedObjects IsNot Nothing Then
        CType(element.AttachedObjects, XMLStructure.TORTERIOGraphNode).GElement = element
      End If
    Next

    If Not TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.Themes Is Nothing Then
      For Each theme As XMLStructure.TORTERIOTheme In TORTERIO.XMLStructure.XMLDocument.XMLDoc.MainXMLDoc.Themes
        ' Each theme gets a handler so that a change of its categories refreshes ViewerDocWnd's
        ' category list.
        theme.CategoryChangedEventHander = New EventHandler(AddressOf ViewerDocWnd.UpdateCategoryList)
      Next
    End If
    ' Fills the category list once for the newly loaded document; no sender or event arguments are
    ' passed.
    ViewerDocWnd.UpdateCategoryList(Nothing, Nothing)

  End Sub

  ''' <summary>
  ''' Must run after InititalizeXMLData, because it works on XMLDoc.CurrentXMLDoc and returns
  ''' without effect when there is no document or no GraphDoc. It routes the graph document's
  ''' selection changes to this form's SelectionChanged and then clears Suspended.
  ''' </summary>
  Private Sub Initialze2DEngineEvents()
    If XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing _
                       OrElse XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then

      Return
    End If
    With XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc
      ' Description: Report of the selected object
      ' Report des selektierten Objektes...
      .GraphDoc.SetSelectionChangedEventhandler(New TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.SelectionChanged(AddressOf SelectionChanged))
      'include Suspended = false did not work, therefore explicit
      XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.Suspended = False ' TreeView report

    End With
  End Sub

  ''' <summary>
  ''' Sets the delegates for XMLDoc.UpdateElementProperties and XMLDoc.ApplyRightsOnNodeValues
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub InitializeXMLDocEvents()
    ' Handlers are attached to the CurrentXMLDoc instance present at call time; a document that
    ' replaces it later, for example through another InititalizeXMLData call, gets none until this
    ' runs again, and calling it twice on the same document adds each handler twice.
    If Not XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing Then
      With XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc
        AddHandler .UpdateElementProperties, AddressOf OnUpdateElementProperties
        AddHandler .ApplyRightsOnNodeValues, AddressOf OnApplyRightsOnNodeValues
      End With
    End If
  End Sub

#End Region

  ''' <summary>
  ''' Makes sure the per-user AppData and Temp folders exist. Only when templateFolder exists and
  ''' AppData does not yet exist is AppData created and filled by CopyInitialData; templateFolder
  ''' only gates this, because the copy itself reads PlugInManager.AppDataTemplatePath. Any failure
  ''' shows a localized error and exits the application.
  ''' </summary>
  Private Shared Sub InitAppDataTempFolder(templateFolder As String)
    Try
      'check if root folder exists, should nearly be in every case
      If Directory.Exists(templateFolder) AndAlso Not Directory.Exists(PlugInManager.AppDataPath) Then
        Directory.CreateDirectory(PlugInManager.AppDataPath)
        CopyInitialData()
      End If

      'create local AppData path
      If Not Directory.Exists(PlugInManager.AppDataPath) Then
        Directory.CreateDirectory(PlugInManager.AppDataPath)
      End If

      'create local Temp directory
      If Not Directory.Exists(PlugInManager.AppTempPath) Then
        Directory.CreateDirectory(PlugInManager.AppTempPath)
      End If

    Catch ex As Exception
      LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$InitAppDataTempFolder"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
      Application.Exit()
    End Try
  End Sub

  ''' <summary>
  ''' Copies every file below PlugInManager.AppDataTemplatePath, recursively, to the same relative
  ''' place under AppDataPath, skipping any path containing ".deleted", which covers both marker
  ''' files and files inside marker folders.
  ''' </summary>
  Private Shared Sub CopyInitialData()
    'Kopieren der Daten
    Try
      Dim templateFiles = Directory.GetFiles(PlugInManager.AppDataTemplatePath, "*.*", SearchOption.AllDirectories)
      For Each filename As String In templateFiles
        If Not filename.EndsWith(".deleted") AndAlso Not filename.Contains(".deleted") Then
          'get Path difference
          Dim relativeFilename As String = filename.Replace(PlugInManager.AppDataTemplatePath, "")
          ' Example: template C:\Tpl and file C:\Tpl\Config\a.xml give the relative path
          ' Config\a.xml after the leading backslash is trimmed, copied to
          ' AppDataPath\Config\a.xml.
          Dim targetFilename As String = Path.Combine(PlugInManager.AppDataPath, relativeFilename.TrimStart({"\"c}))

          If Not Directory.Exists(Path.GetDirectoryName(targetFilename)) Then
            'create intermediate folder
            Directory.CreateDirectory(Path.GetDirectoryName(targetFilename))
          End If
          ' File.Copy without the overwrite flag throws when the target exists; since the Try
          ' wraps the whole loop, that or any other error silently stops the copy of all remaining
          ' files.
          File.Copy(filename, targetFilename)
        End If
      Next
    Catch ex As Exception
      'do nothing
    End Try
  End Sub

  ''' <summary>
  ''' ueberprueft den Datumsstempel und ersetzt veraltete Dateien im AppData Ordner
  ''' </summary>
  ''' <remarks></remarks>
  Private Shared Sub SyncAppDataFolder()
    ' Brings AppData up to date with the template in three passes: help and reports are removed
    ' from AppData, ".deleted" markers remove their targets, and each remaining template file is
    ' copied when it is newer or is a Fixed profile. Only files inside template subfolders are
    ' collected; files directly in the template root and the help, reports and symbolpalettes
    ' subtrees are not copied here.
    Try
      If PlugInManager.AppDataPath = PlugInManager.AppDataTemplatePath Then
        Return
      End If

      'collect files from Template Folder
      Dim templateFiles As New List(Of String)
      For Each subFolder As String In Directory.GetDirectories(PlugInManager.AppDataTemplatePath)
        'directories we dont look at
        If subFolder.ToLower.EndsWith("\help") Then
          Continue For
        End If
        If subFolder.ToLower.EndsWith("\reports") Then
          Continue For
        End If
        If subFolder.ToLower.EndsWith("\symbolpalettes") Then
          Continue For
        End If
        templateFiles.AddRange(Directory.GetFiles(subFolder, "*.*", SearchOption.AllDirectories))
      Next

      'delete subfolders
      For Each subFolder In Directory.GetDirectories(PlugInManager.AppDataPath)
        ' Only help and reports are removed from AppData; symbolpalettes is skipped when
        ' collecting but left in place here.
        If subFolder.ToLower.EndsWith("\help") OrElse subFolder.ToLower.EndsWith("\reports") Then
          Try
            Directory.Delete(subFolder, True)
          Catch ex As Exception
            'nothing to do if still blocked by another process
          End Try
        End If
      Next

      Try
        'search for .deleted folders
        Dim deletedFolders As String() = Directory.GetDirectories(PlugInManager.AppDataTemplatePath, "*.deleted", SearchOption.AllDirectories)
        For Each deletedFolder In deletedFolders
          ' A marker folder named X.deleted in the template removes folder X from AppData, using
          ' the text before the last ".deleted" mapped through ConvertAppDataPath. Example:
          ' Tpl\Scripts.deleted deletes AppData\Scripts. The marker is then removed from the
          ' template as well, so each marker takes effect once.
          Dim SubFolder As String = ConvertAppDataPath(deletedFolder.Substring(0, deletedFolder.LastIndexOf(".deleted")))

          If Directory.Exists(SubFolder) Then
            ' Description: These folders exist in the old AppData and in the local AppData
            ' Remark:      have to be deleted
            Directory.Delete(SubFolder, True)
          End If

          If Directory.Exists(deletedFolder) Then
            ' Remark:   Delete original .deleted folder from templates
            Directory.Delete(deletedFolder, True)
          End If
        Next

        'search for .deleted files
        Dim deletedFiles As New List(Of String)
        For Each fileName As String In templateFiles
          ' Same rule for files: Tpl\Config\old.xml.deleted deletes AppData\Config\old.xml and the
          ' marker, and records Tpl\Config\old.xml so that neither it nor its marker is copied by
          ' the pass below.
          If fileName.EndsWith(".deleted") Then
            Dim subfile As String = fileName.Substring(0, fileName.LastIndexOf(".deleted"))
            Dim convertedAppFile As String = ConvertAppDataPath(subfile)
            If File.Exists(convertedAppFile) Then
              ' Description:   This file exist in the old AppData and in the local AppData
              ' Remark:        have to be deleted
              File.Delete(convertedAppFile)
            End If

            If File.Exists(fileName) Then
              ' Delete original .deleted file from templates
              File.Delete(fileName)
            End If

            deletedFiles.Add(subfile)
          End If
        Next

        ' Description:  Do not copy
        '               removes all files listed inside the deleted list
        '               and their ".deleted" marker files
        Dim copyFiles = templateFiles.Except(deletedFiles).Except(deletedFiles.Select(Function(file As String) String.Format("{0}.deleted", file))).ToList()
        ' If anything in this block throws, templateFiles keeps its full list, markers included,
        ' and the copy pass below still runs on it.
        templateFiles = copyFiles

      Catch ex As Exception
        LogHandler.LogError(GetType(FMainMDI), "Fehler bei Löschung während der AppData-Synchronisierung: ", ex)
        'continue with synchronisation
      End Try

      For Each templateFile In templateFiles
        Try
          Dim appDataFile As String = ConvertAppDataPath(templateFile)
          Dim templateFileWriteTime As DateTime = File.GetLastWriteTimeUtc(templateFile)
          ' GetLastWriteTimeUtc returns 1601-01-01 UTC for a file that does not exist, so a
          ' missing AppData file always counts as older and is copied.
          Dim appDataFileWriteTime As DateTime = File.GetLastWriteTimeUtc(appDataFile)
          If templateFileWriteTime > appDataFileWriteTime Then
            ' The local file is deleted first because File.Copy below is called without overwrite
            ' and would otherwise throw.
            If File.Exists(appDataFile) Then
              ' Description: The file exist in the old AppData and in the local AppData
              File.Delete(appDataFile)
            End If
            If Not Directory.Exists(Path.GetDirectoryName(appDataFile)) Then
              Directory.CreateDirectory(Path.GetDirectoryName(appDataFile))
            End If
            File.Copy(templateFile, appDataFile)
          End If
          ' A template profile marked Fixed wins even when the local copy is newer. The local
          ' file is renamed to "<name>.bak_" plus the local time as yyyyMMddHHmmssff, and then the
          ' template is copied over it. When both times are equal, neither this branch nor the
          ' one above runs.
          If templateFile.ToLower.EndsWith(".profile") AndAlso templateFileWriteTime < appDataFileWriteTime AndAlso ProfilesDoc.LoadProfileFromFile(templateFile).Fixed Then
            ' ProfilesDoc parses the template only for .profile files whose local copy is newer,
            ' because AndAlso stops at the first false test; a parse error is caught by the
            ' per-file handler.
            If File.Exists(appDataFile) Then
              File.Move(appDataFile, String.Format("{0}.bak_{1:yyyyMMddHHmmssff}", appDataFile, Now()))
            End If
            If Not Directory.Exists(Path.GetDirectoryName(appDataFile)) Then
              Directory.CreateDirectory(Path.GetDirectoryName(appDataFile))
            End If
            File.Copy(templateFile, appDataFile)
          End If
        Catch ex As Exception
          LogHandler.LogError(GetType(FMainMDI), $"Error copying appDataFile: {templateFile}", ex)
          'continue with synchronisation
        End Try
      Next
    Catch ex As Exception
      LogHandler.LogError(GetType(FMainMDI), $"Error searching AppDataTemplate: {PlugInManager.AppDataTemplatePath}", ex)
      'can't work without AppDataTemplate
    End Try
  End Sub

  ''' <summary>
  ''' Maps a template path to the same relative path under AppDataPath by removing the template
  ''' prefix and a leading backslash. Example: template C:\Tpl and AppData D:\Data give
  ''' D:\Data\Config\a.xml for C:\Tpl\Config\a.xml. Replace is case-sensitive; a path that does not
  ''' contain the template path stays rooted, and Path.Combine then returns it unchanged.
  ''' </summary>
  Public Shared Function ConvertAppDataPath(path As String) As String

    Dim relativeFilename As String = path.Replace(PlugInManager.AppDataTemplatePath, "")
    Return System.IO.Path.Combine(PlugInManager.AppDataPath, relativeFilename.TrimStart({"\"c}))
  End Function

#Region "Logging"

  ''' <summary>
  ''' With LogSettings.xml beside the executable, log4net is configured from that file and every
  ''' file appender is moved into PlugInManager.LogPath, keeping only its file name; without it a
  ''' size-rolling DefaultLog.txt in LogPath is set up. In both cases LogHandler.Log is then routed
  ''' to OnLogEventHandling, and any failure shows a localized error and exits.
  ''' </summary>
  Private Shared Sub InitLogging()
    Try
      Dim LogSettingsFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "LogSettings.xml")
      If File.Exists(LogSettingsFile) Then
        ' configure log4net from file
        log4net.Config.XmlConfigurator.Configure(New FileInfo(LogSettingsFile))

        ' adjust path for file appender
        For Each appender As log4net.Appender.IAppender In LogManager.GetRepository().GetAppenders()

          Dim logFile As log4net.Appender.FileAppender = TryCast(appender, log4net.Appender.FileAppender)
          If logFile IsNot Nothing Then
            ' Example: a configured File of logs\app.log becomes LogPath\app.log. ActivateOptions
            ' reopens the appender on the new path; without it the appender keeps the file opened
            ' during configuration.
            logFile.File = Path.Combine(PlugInManager.LogPath, Path.GetFileName(logFile.File))
            logFile.ActivateOptions()
          End If

          ' A RollingFileAppender is also a FileAppender, so it matches both casts and receives
          ' the same path twice.
          Dim rollingFile As log4net.Appender.RollingFileAppender = TryCast(appender, log4net.Appender.RollingFileAppender)
          If rollingFile IsNot Nothing Then
            rollingFile.File = Path.Combine(PlugInManager.LogPath, Path.GetFileName(rollingFile.File))
            rollingFile.ActivateOptions()
          End If
        Next
      Else
        ' system default log (10MB)
        Dim Layout As New log4net.Layout.PatternLayout("%d, %p, %C - [%m]%n")

        Dim appender As New log4net.Appender.RollingFileAppender()
        Layout.ActivateOptions()
        appender.Layout = Layout
        appender.File = Path.Combine(PlugInManager.LogPath, "DefaultLog.txt")
        appender.AppendToFile = True
        appender.RollingStyle = log4net.Appender.RollingFileAppender.RollingMode.Size
        ' 10 * 1024 * 1024 = 10,485,760 bytes per file before it rolls over.
        appender.MaxFileSize = 10 * 1024 * 1024
        appender.StaticLogFileName = True
        appender.CountDirection = 1
        appender.ActivateOptions()
        ' The repository threshold admits only Error and Fatal events for every appender in the
        ' repository, including a database appender added later by InitializeDBLogAppender.
        LogManager.GetRepository().Threshold = log4net.Core.Level.Error
        log4net.Config.BasicConfigurator.Configure(appender)
      End If

      'wire log handler routing
      AddHandler LogHandler.Log, AddressOf OnLogEventHandling
    Catch ex As Exception
      LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$InitLogging"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
      Application.Exit()
    End Try
  End Sub


  ''' <summary>
  ''' Adds a log4net AdoNetAppender writing to T_FM_ERRORLOG of the active project's default data
  ''' source, only when an active project with a default data source exists and sys.tables lists
  ''' that table. CStr of a missing result gives an empty string, which is the skip case. The
  ''' sys.tables query and the DirectCast to TORTERIOSqlServerDS assume SQL Server; another data
  ''' source type makes the cast throw.
  ''' </summary>
  Private Sub InitializeDBLogAppender()
    'check if activeproject with at least 1 datasource is defined
    If ActiveProject Is Nothing Then
      Return
    End If
    If ActiveProject.DefaultDataSource Is Nothing Then
      Return
    End If

    'check if active datasource support database logging
    If CStr(ActiveProject.DefaultDataSource.GetValue("select name from sys.tables where name='T_FM_ERRORLOG'")) = String.Empty Then
      Return
    End If

    'CREATE TABLE [dbo].[T_FM_ERRORLOG] (
    '[ID] [uniqueidentifier] NOT NULL,
    ' [Date] [datetime] NOT NULL,
    '[Thread] [varchar](255) NOT NULL,
    '[Level] [varchar](20) NOT NULL,
    '[Logger] [varchar](255) NOT NULL,
    ' [User] [varchar](255) NOT NULL,
    ' [Message] [TEXT] NOT NULL,
    '[Exception] [TEXT] NULL,
    'CONSTRAINT [PK_T_FM_ERRORLOG] PRIMARY KEY ([ID])
    ')


    'Create database appender and register within config
    Dim appender As New log4net.Appender.AdoNetAppender()

    ' The connection type of the project's data source (SqlClient on SQL Server).
    appender.ConnectionType = ActiveProject.DefaultDataSource.Connection.GetType().AssemblyQualifiedName

    ' default bindcommandtext
    appender.CommandText = "INSERT INTO T_FM_ERRORLOG ([Date],[Thread],[Level],[Logger],[User],[Message],[Exception]) VALUES (@log_date,@thread, @log_level, @logger, @user, @message, @exception)"

    ' default parameters
    Dim parameter As New log4net.Appender.AdoNetAppenderParameter()
    ' Each parameter pairs a placeholder in CommandText with a layout rendering one field of the
    ' logging event; string layouts go through Layout2RawLayoutAdapter because parameters take raw
    ' layouts, while RawTimeStampLayout passes the event time as a DateTime value.
    parameter.ParameterName = "@log_date"
    parameter.DbType = System.Data.DbType.DateTime
    Dim rawtimestampLayout As New log4net.Layout.RawTimeStampLayout()
    parameter.Layout = rawtimestampLayout
    appender.AddParameter(parameter)

    parameter = New log4net.Appender.AdoNetAppenderParameter
    parameter.ParameterName = "@thread"
    parameter.DbType = System.Data.DbType.String
    parameter.Size = 50
    Dim PatternLayout As New log4net.Layout.PatternLayout() With {
        .ConversionPattern = "%thread"
    }
    PatternLayout.ActivateOptions()
    parameter.Layout = New log4net.Layout.Layout2RawLayoutAdapter(PatternLayout)
    appender.AddParameter(parameter)

    parameter = New log4net.Appender.AdoNetAppenderParameter
    parameter.ParameterName = "@log_level"
    parameter.DbType = System.Data.DbType.String
    parameter.Size = 50
    PatternLayout = New log4net.Layout.PatternLayout With {
        .ConversionPattern = "%p"
    }
    PatternLayout.ActivateOptions()
    parameter.Layout = New log4net.Layout.Layout2RawLayoutAdapter(PatternLayout)
    appender.AddParameter(parameter)

    parameter = New log4net.Appender.AdoNetAppenderParameter
    parameter.ParameterName = "@logger"
    parameter.DbType = System.Data.DbType.String
    parameter.Size = 255
    PatternLayout = New log4net.Layout.PatternLayout With {
        .ConversionPattern = "%c"
    }
    PatternLayout.ActivateOptions()
    parameter.Layout = New log4net.Layout.Layout2RawLayoutAdapter(PatternLayout)
    appender.AddParameter(parameter)

    parameter = New log4net.Appender.AdoNetAppenderParameter
    parameter.ParameterName = "@user"
    parameter.DbType = System.Data.DbType.String
    parameter.Size = 50
    ' %X{user} reads the "user" entry that log4net.MDC.Set stores at the end of this method; MDC
    ' values belong to the thread that set them, so events logged on other threads do not carry
    ' that value.
    PatternLayout = New log4net.Layout.PatternLayout With {
        .ConversionPattern = "%X{user}"
    }
    PatternLayout.ActivateOptions()
    parameter.Layout = New log4net.Layout.Layout2RawLayoutAdapter(PatternLayout)
    appender.AddParameter(parameter)

    parameter = New log4net.Appender.AdoNetAppenderParameter
    parameter.ParameterName = "@message"
    parameter.DbType = System.Data.DbType.String
    ' Size 4000 limits the length of the message value sent to the database.
    parameter.Size = 4000
    PatternLayout = New log4net.Layout.PatternLayout With {
        .ConversionPattern = "%m"
    }
    PatternLayout.ActivateOptions()
    parameter.Layout = New log4net.Layout.Layout2RawLayoutAdapter(PatternLayout)
    appender.AddParameter(parameter)

    parameter = New log4net.Appender.AdoNetAppenderParameter
    parameter.ParameterName = "@exception"
    parameter.DbType = System.Data.DbType.String
    parameter.Size = 4000
    ' ExceptionLayout renders the exception attached to the event rather than the message.
    Dim exceptionLayout As New log4net.Layout.ExceptionLayout()
    exceptionLayout.ActivateOptions()
    parameter.Layout = New log4net.Layout.Layout2RawLayoutAdapter(exceptionLayout)
    appender.AddParameter(parameter)


    ' Set connectionstring through connection string in project
    Dim sqlDS As XMLStructure.TORTERIOSqlServerDS = DirectCast(ActiveProject.DefaultDataSource, XMLStructure.TORTERIOSqlServerDS)

    ' The connection is opened before ConnStr is read and closed right after; the appender keeps
    ' only the string and opens its own connections through ConnectionType.
    sqlDS.OpenConnection()
    appender.ConnectionString = sqlDS.ConnStr
    sqlDS.CloseConnection()

    appender.BufferSize = 0 'immediately push log entries into database

    ' ActivateOptions applies the settings above and has to run before the appender is attached,
    ' so it is ready when the first event arrives.
    appender.ActivateOptions()

    log4net.MDC.Set("user", TORTERIO.Utilites.Info.UserName)
    ' Added to the root logger next to the file appenders, so every event that passes the
    ' repository threshold also goes to the database.
    DirectCast(LogManager.GetRepository(), log4net.Repository.Hierarchy.Hierarchy).Root.AddAppender(appender)
  End Sub

#End Region

End Class
