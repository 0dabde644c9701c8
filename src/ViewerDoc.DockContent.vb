' Declares delegate signatures, a context-menu action enum and a nested partial class for a
' dockable document window based on DockContent from the WinFormsUI docking library. This part
' holds declarations only, with no logic.
#Region "Imports statements"

Imports System.Runtime.Serialization.Formatters.Soap
Imports TORTERIO.TORTERIO2DEngine.Documents
Imports TORTERIO.XMLStructure
Imports System.IO
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.XMLStructure.Extensions
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.Elsalix_Localization
Imports TORTERIO.TORTERIO_Enumerations
Imports TORTERIO.TORTERIO2DEngine.Geometrics

#End Region

#Region "ViewerDoc"

Partial Public Class ViewerDoc
    Inherits DockContent

#Region "Functions"

#Region "Selection"

#Region "Events"

    Public Delegate Sub OnEndLoadDrawingEventHandler(ByVal sender As Object, ByVal e As EventArgs)

#End Region

#End Region

#Region "OpenStartPlan"

    Public Delegate Sub OpenStartPlanEventHandler(ByVal Path As String, ByVal Add2BackNav As Boolean)

#End Region

#Region "DWF"

    ''' <summary>
    ''' The viewer is passed as Object, so callers can supply any viewer type, and DrawAfterRead
    ''' chooses whether drawing follows the read.
    ''' </summary>
    Private Delegate Sub DWFViewerReader(ByVal tViewer As Object, ByVal DrawAfterRead As Boolean)

    ''' <summary>
    ''' The delegate takes no arguments and returns nothing, so it can wrap any parameterless Sub
    ''' when passed to Control.Invoke or BeginInvoke.
    ''' </summary>
    Private Delegate Sub FormCrossThreadDelegate()

#Region "Events"

    ''' <summary>
    ''' The event args expose ClickedItem, so a handler can tell which menu entry was chosen.
    ''' </summary>
    Public Delegate Sub ViewerContextMenuClickedEventHandler(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    Public Delegate Sub ViewerContextMenuCreatedEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

    Public Delegate Sub OpenThemeReportFormEventHandler(ByVal OnlySelected As Object)

    Public Delegate Sub SaveXMLEventHandler(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#End Region

#Region "P & P"

    ''' <summary>
    ''' When allProperties is False, the receiver is expected to copy only part of the properties.
    ''' </summary>
    Public Delegate Sub CopyPropertiesEventHandler(ByVal allProperties As Boolean)
    Public Delegate Sub PastPropertiesEventHandler()

#End Region

#End Region

#Region "Types"

    ''' <summary>
    ''' Each member has an explicit number, so reordering members does not change their integer
    ''' values, which run from 0 to 5.
    ''' </summary>
    Public Enum DWFMenuItem
        SelectNode = 0
        SelectGBase = 1
        SelectAllSameGElements = 2
        SelectAllElementsByTheme = 3
        SelectAllElementsByLayer = 4
        SelectAllNeighbors = 5
    End Enum


#End Region


#Region "Classes"

#Region "IfcViewerInterop"

    Partial Private Class IfcViewerInterop

    End Class

#End Region

#End Region

End Class

#End Region
