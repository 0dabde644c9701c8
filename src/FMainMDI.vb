' Declares the designer half of the main window form: its disposal, its component container, the
' controls it owns and the fields that hold its working state. The docking panel, status strip,
' menu strip and toolbar container are declared WithEvents, so event handlers elsewhere in the
' class can attach to them with Handles clauses. Each docked tool window has its own reference
' field, kept next to the pending file name, the selected graph node and the layout deserializer.
' The Shared fields hold application-wide values that every instance of the form reads and writes.
Imports TORTERIO.XMLStructure
Imports TORTERIO.ViewerControl
Imports TORTERIO.MultiThemeReport
Imports TORTERIO.Localization
Imports WeifenLuo.WinFormsUI.Docking
Imports log4net
Imports TORTERIO.Win32
Imports TORTERIO.ProjectDoc
Imports TORTERIO.ProfilesDoc
Imports TORTERIO.TermineDoc
Imports TORTERIO.InfoPanelDoc
Imports System.Threading
Imports System.Windows.Threading
Imports System.Runtime.InteropServices
Imports TORTERIO.Viewer3D
Imports CefSharp
Imports TORTERIO.CefUtils
Imports TORTERIO.WebAppUtilities
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FMainMDI
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' When disposing is False the call comes from the finalizer, and managed objects must not
        ' be touched. Components can also be Nothing if the designer never created a container, so
        ' both checks are needed before calling Dispose.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Called on every path so the base form always releases its window handle and child
        ' controls, even when the container was skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Friend rather than Private, so other code in the same assembly can reach the docking host
    ''' directly. The three Friend status labels below share this wider access.
    ''' </summary>
    Friend WithEvents dockpanMain As WeifenLuo.WinFormsUI.Docking.DockPanel
    Private WithEvents stsMain As System.Windows.Forms.StatusStrip
    Friend WithEvents tlblAppVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblSpacer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents tlblcopyright As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' Top-level menu bar. Every ToolStripMenuItem field declared after it is WithEvents, so its
    ''' Click handler can be bound by a Handles clause.
    ''' </summary>
    Private WithEvents mnuMain As System.Windows.Forms.MenuStrip
    Private WithEvents DateiToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents AnsichtToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuCloseELDATIAView As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuViewerDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuProjectDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuExplorerDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuPropertyDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuFileLinksDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuThemeConfigDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tssFirstSpliiter As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuOpenFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSaveXMLDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuToolbars As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuSTSMain As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Toolbar host. Its panels hold the tool strips that the toolbar menu entries show or hide.
    ''' </summary>
    Private WithEvents toolContainerMain As System.Windows.Forms.ToolStripContainer
    Private WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuResetToolbarPos As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuProfilesDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuConfigDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuPluginDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuLayerDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuDWFLayer As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents mnuToolStandard As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolWindows As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolNavigation As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolReports As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolTermine As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolPrint As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuToolProfiles As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuTermineDoc As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuInfoPanel As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuDockFenster As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tsmHelp As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents mnuReload As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents VollbildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tlblUserInfo As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents tsmSendLoggFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents unternehmensRichtlinien As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents tlblCustomerInfo As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents mnuPlanDarstellung As ToolStripMenuItem
    Private WithEvents mnuShowPfadUserprofile As ToolStripMenuItem
    Private WithEvents mnuAdmin As ToolStripMenuItem
    Private WithEvents mnuLayerSettings As ToolStripMenuItem
    Private WithEvents mnuShowPfadTemp As ToolStripMenuItem
    Private WithEvents ToolStripSeparator1 As ToolStripSeparator
    Private WithEvents mnuLoadMapAustria As ToolStripMenuItem
    Private WithEvents mnuProfileSelect As ToolStripMenuItem
    Private WithEvents mnuSaveProfile As ToolStripMenuItem
    Private WithEvents mnuLockProfile As ToolStripMenuItem
    Private WithEvents ToolStripSeparator3 As ToolStripSeparator

    ''' <summary>
    ''' Shared and initialised once per application domain. Its True value is seen by every form
    ''' instance until some code sets it to False.
    ''' </summary>
    Private Shared FirstInstance As Boolean = True
    ''' <summary>
    ''' Instance flag that handlers can test so they ignore events raised while the form is still
    ''' being populated.
    ''' </summary>
    Private pFormLoading As Boolean
    Private pFile2Load As String
    Private pSelectedGraphNode As TORTERIOGraphNode
    Private Shared m_Application As ELDATIAViewApplicationBase    ' hold the application object
    ''' <summary>
    ''' Shared status text and progress value. Because they are Shared, a value written by one
    ''' instance is read by all of them.
    ''' </summary>
    Private Shared m_InfoText As String
    Private Shared m_InfoProgress As Integer
    ''' <summary>
    ''' Each tool-window reference starts as Nothing. It holds the window once one is created, which
    ''' lets the code reuse an open window instead of building a second one.
    ''' </summary>
    Private pPlugInDocWnd As PlugInDoc
    Private pViewerDocWnd As ViewerDoc
    Private pProjectDocWnd As ProjectDoc
    Private pProjectFileTreeDocWnd As ProjectFileTreeDoc
    Private pPropertyDocWnd As PropertyDoc
    Private pFileLinksDocWnd As FileLinksDoc
    Private pThemeConfigDocWnd As ThemeConfigDoc
    Private pDWFLayerDocWnd As DWFLayerDoc
    Private pLayerDocWnd As LayerDoc
    Private pConfigDocWnd As ConfigDoc
    Private pProfilesDocWnd As ProfilesDoc
    Private pTermineDocWnd As TermineDoc
    Private pInfoPanelDocWnd As InfoPanelDoc

    ''' <summary>
    ''' The Shared initialiser runs once, when the type is first used. It therefore records the
    ''' start of the application, not the moment a particular form is loaded.
    ''' </summary>
    Private Shared StartUpTime As DateTime = DateTime.Now()
    ''' <summary>
    ''' Delegate of the docking library. When a saved layout is restored, it turns each persisted
    ''' content string back into the matching dock window.
    ''' </summary>
    Private m_deserializeDockContent As DeserializeDockContent
    ''' <summary>
    ''' Keeps a reference to the background load so later code can check or await its completion.
    ''' </summary>
    Private m_LoadTask As Tasks.Task
    Private m_DlgSimplePrint As FSimplePrint

    ''' <summary>
    ''' Declared with Auto, so the Unicode or ANSI entry point is chosen for the platform. The Win32
    ''' return value reports whether the window was visible before the call, not whether the call
    ''' succeeded.
    ''' </summary>
    Private Declare Auto Function ShowWindow Lib "user32.dll" (ByVal hwnd As IntPtr, ByVal nCmdShow As ShowWindowCommands) As Boolean
End Class
