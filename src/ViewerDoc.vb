' Declares the shared state, events and Win32 imports of a dockable window that hosts two viewers:
' a DWF page viewer reached through a COM interface and an Xbim IFC viewer with its interop
' helper. The window raises events when a drawing finishes loading, when its context menu is built
' or clicked, and when XML is to be saved. The toolbar controls are held as WithEvents fields, so
' event handlers declared with Handles clauses bind to whatever instance is assigned. Disposal
' runs the designer container first and then the DockContent base class.
Imports AutoCADObjectLibrary
Imports TORTERIO.TORTERIOGeometrics

Imports System.Math
Imports TORTERIO.IfcViewer
Imports System.Windows.Forms.VisualStyles
Imports Xbim.Common.Metadata
Imports Xbim.Ifc4.RepresentationResource
Imports TORTERIO.PlotDrawing
Imports TORTERIO.IDGraphicsStructure
Imports System.Threading
Imports System.Runtime.InteropServices

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Events"
    'OnEndLoadDrawing Event
    Public Event OnEndLoadDrawing As OnEndLoadDrawingEventHandler
    ''' <summary>
    ''' Raised when the viewer's context menu is built and when one of its items is clicked.
    ''' </summary>
    Public Event ViewerContextMenuCreated As ViewerContextMenuCreatedEventHandler
    Public Event ViewerContextMenuClicked As ViewerContextMenuClickedEventHandler

    'SaveXML Event
    Public Event SaveXML As SaveXMLEventHandler

#End Region

#Region "Windows Members"

    ''' <summary>
    ''' Declare Auto lets the runtime choose the ANSI or Unicode form of SendMessage, and the String
    ''' lParam is marshalled to match. The return value depends on which message is sent.
    ''' </summary>
    Private Declare Auto Function SendMessage Lib "user32" (ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As String) As IntPtr
    ''' <summary>
    ''' GetKeyState sets the high-order bit of its result while the key is held down, so the Integer
    ''' comes back negative for a pressed key. The low bit reports the toggle state of keys such as
    ''' Caps Lock.
    ''' </summary>
    Private Declare Function GetKeyState Lib "user32" _
         Alias "GetKeyState" (ByVal nVirtKey As Integer) As Integer
#End Region

#Region "Private Members"
    ''' <summary>
    ''' The designer adds non-control components to this container, and Dispose releases them only
    ''' when it has been created.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to each toolbar item and reattach whenever the field
    ''' is reassigned. A field that is still Nothing raises no events.
    ''' </summary>
    Friend WithEvents tscDisplayScale As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents tsLayersetting As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripLabel1 As System.Windows.Forms.ToolStripLabel
    Friend WithEvents tsPlanDarstellung As System.Windows.Forms.ToolStrip
    Friend WithEvents tsbSaveXMLDoc As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopyProperties As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPaste As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbCategories As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSplitButton1 As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsbThemeReport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbSearch As System.Windows.Forms.ToolStripButton

    Friend WithEvents tsbCopyImage As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbCopyMeta As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPlanHistory As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspDispl1024 As System.Windows.Forms.ToolStripButton
    Friend WithEvents tspDispl1280 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsddbColorAnnotation As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsbCopyAllProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MitSelektiertenObjektenStartenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ThemenReportStartWithToolStripMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stmColor As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stmAnnotate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stmColorLegend As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents stmColorAnnotate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsbPrintQuick As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNavBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbNavForward As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbLoadMapAustria As System.Windows.Forms.ToolStripButton


#End Region

#Region "Properties"
    ''' <summary>
    ''' Held as the IAdPageViewer2 COM interface, so calls go through COM interop rather than a
    ''' managed class.
    ''' </summary>
    Private pDWFViewer As EPlotViewer.IAdPageViewer2
    Private pIFCViewer As Xbim.Viewer.XbimViewer

    Private pLastMousePoint As System.Drawing.Point
    Private pMouseDownPoint As System.Drawing.Point
    Private ViewPRotation As Double

    'Supress Redraw counter to allow multiple command to be executed 
    'If -1 no update else Update
    Private pFormShuttingDown As Boolean
    Private pDropEvent As Boolean
    Private pDrawEnabled As Boolean
    Private pInFunctionEndLoadItem As Boolean
    Private pInFunctionReadOut As Boolean

    Private _pDeselectMode As Boolean

    ''' <summary>
    ''' Holds the toolbar button most recently used as a command, and stays Nothing until one is
    ''' assigned.
    ''' </summary>
    Private pLastCmdButtonClicked As ToolStripButton

    Private pFile2Load As String

    Private pDrawingOpenTime As Date
    ''' <summary>
    ''' A TimeSpan measuring load time. It is zero until it is set.
    ''' </summary>
    Private pLastDwfLoadLoadDuration As TimeSpan
    Private pSourcePath As String
    Private pShadowCopy As Boolean

    'Preven the _dwfMain_OnRedrawRect to fire event in InternalDrawGraphDoc sub

    'Double Buffering
    Private pContext As Drawing.BufferedGraphicsContext
    ''' <summary>
    ''' A BufferedGraphics is allocated from the context for a fixed rectangle. When the drawing
    ''' surface changes size, it has to be disposed and allocated again.
    ''' </summary>
    Private pBufGfx As BufferedGraphics

    'Navigation

#End Region

#Region "Printing"
    ''' <summary>
    ''' Dim at class level declares a Private field, and it stays Nothing until a print dialog is
    ''' created.
    ''' </summary>
    Dim m_DlgSimplePrint As FSimplePrint
#End Region

#Region "IFC-Viewer related Methods"

    Private pIfcViewerInterop As IfcViewerInterop

#End Region

    Private pViewerSplitContainer As System.Windows.Forms.SplitContainer

#Region "Windows Form Designer generated code "

    'Use DllImport to import the WinAPI.
    <DllImport("gdiplus.dll", EntryPoint:="GdipBitmapSetResolution", ExactSpelling:=True, CharSet:=CharSet.Unicode)>
    Private Shared Function GdipBitmapSetResolution(ByVal bitmap As HandleRef, ByVal dpix As Single, ByVal dpiy As Single) As Integer
    End Function

    ''' <summary>
    ''' The debugger steps over this method, because DebuggerNonUserCode marks it as non-user code.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' AndAlso skips the call when components was never created, and it also skips it on the
        ' finalizer path, where disposing is False and managed objects must not be touched.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base Dispose always runs, whatever the value of disposing, so the form's controls
        ' and window handle are released even when there is no container.
        MyBase.Dispose(disposing)
    End Sub

#End Region
End Class
