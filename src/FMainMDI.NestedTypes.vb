' Defines helper types nested in the main MDI form: a record of one tool strip's placement, a set
' of window show-state codes, a pair of timestamp strings and a delegate taking one Object
' argument. ToolStripPosition is filled either property by property through its parameterless
' constructor or in one call through the six-argument constructor. The other types hold no logic
' of their own.
Imports Xbim.Presentation
Imports Xbim.Ifc
Imports Xbim.Ifc4.Interfaces
Imports Xbim.Ifc2x3
Imports Xbim.Ifc2x3.ActorResource
Imports Xbim.Ifc2x3.ProductExtension
Imports Xbim.Ifc.Step.Parser
Imports System.Linq
Imports TORTERIO.XMLStructure.XMLDocument
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.XMLStructure.TORTERIOGraphNode
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.XMLStructure.DataStructureBuilding
Imports TORTERIO.IFCCommon
Imports TORTERIO.XMLStructure.DataStructureProtocolAddress
Imports TORTERIO.OPConfigure.XMLStructure

Partial Public Class FMainMDI
    Inherits System.Windows.Forms.Form

    Partial Private Class ToolStripPosition

        Public Property ToolStripName As String
            Get
                Return _ToolStripName
            End Get
            Set(value As String)
                _ToolStripName = value
            End Set
        End Property

        Public Property Location As Point
            Get
                Return _Location
            End Get
            Set(value As Point)
                _Location = value
            End Set
        End Property

        Public Property Dock As DockStyle
            Get
                Return _Dock
            End Get
            Set(value As DockStyle)
                _Dock = value
            End Set
        End Property

        Public Property Index As Integer
            Get
                Return _Index
            End Get
            Set(value As Integer)
                _Index = value
            End Set
        End Property

        Public Sub New()

        End Sub
        ''' <summary>
        ''' Chains to the parameterless constructor first. It then assigns each of the six arguments
        ''' through its property setter rather than writing the backing fields directly, so any
        ''' logic placed in a setter still runs.
        ''' </summary>
        Public Sub New(containerName As String, panelName As String, toolStripName As String, location As Point, dock As DockStyle, index As Integer)
            Me.New()
            Me.ContainerName = containerName
            Me.PanelName = panelName
            Me.ToolStripName = toolStripName
            Me.Location = location
            Me.Dock = dock
            Me.Index = index
        End Sub
    End Class

    ''' <summary>
    ''' The values follow the Win32 ShowWindow command codes. Maximize and ShowMaximized both equal
    ''' 3, so converting 3 back to a name can yield either of them.
    ''' </summary>
    Public Enum ShowWindowCommands As Integer
        Hide = 0
        Normal = 1
        ShowMinimized = 2
        Maximize = 3
        ShowMaximized = 3
        ShowNoActivate = 4
        Show = 5
        Minimize = 6
        ShowMinNoActive = 7
        ShowNA = 8
        Restore = 9
        ShowDefault = 10
        ForceMinimize = 11
    End Enum

    ''' <summary>
    ''' Both timestamps are kept as plain strings, so no date parsing or validation happens when
    ''' they are stored.
    ''' </summary>
    Public Structure TimeAEValues
        Public GraphDocAETime As String
        Public XMLDocAETime As String
    End Structure

    ''' <summary>
    ''' Because the single parameter is Object, any value can be passed to a matching method, boxed
    ''' if needed, and must be cast back by the receiver.
    ''' </summary>
    Private Delegate Sub UpdateInfoDel(info As Object)
End Class
