Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments

Namespace PlugInLib

    ''' <summary>
    ''' What the host calls on a plug-in. A plug-in with a window is a Control (shown inside an
    ''' FDockContentTemplate); a service plug-in is any class. Plug-ins reach the host through
    ''' PlugInManager.Instance (its request methods, events, extension points and providers).
    ''' </summary>
    Public Interface IPlugIn
        ''' <summary>Called when the plug-in opens with a drawing loaded, and after every drawing change.</summary>
        Sub InitializePlugIn(graphDoc As ISHGDocument, xmlDoc As XMLDoc)
        ''' <summary>Answers a host query such as "rkvid:..."; Nothing when the query is not known.</summary>
        Function QueryInformation(query As String, sender As Object) As Object
    End Interface

    ''' <summary>Marks a public IPlugIn type in an assembly of the plugins folder.</summary>
    <AttributeUsage(AttributeTargets.Class, AllowMultiple:=False)>
    Public Class PlugInAttribute
        Inherits Attribute

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Public ReadOnly Property Name As String
        Public Property Description As String = ""
        ''' <summary>Created only when its dock window first becomes active.</summary>
        Public Property LazyLoad As Boolean
        ''' <summary>Created when the plug-ins are loaded, never listed or shown.</summary>
        Public Property ServicePlugIn As Boolean
    End Class

    Public Interface IInfoPanel
        ReadOnly Property TabPages As TabControl.TabPageCollection
    End Interface

    Public Interface IPropertyGrid
        Property SelectedObject As Object
        Property SelectedObjects As Object()
    End Interface

    ''' <summary>One plug-in type found in the plugins folder.</summary>
    Public Class PlugInContainer

        Public Sub New(assemblyFile As String, plugInAssembly As Reflection.Assembly, type As Type, info As PlugInAttribute)
            Me.AssemblyFile = assemblyFile
            Me.PlugInAssembly = plugInAssembly
            PlugInType = type
            FullTypeName = type.FullName
            PlugInName = info.Name
            PlugInDescription = info.Description
            LazyLoad = info.LazyLoad
            ServicePlugIn = info.ServicePlugIn
        End Sub

        Public ReadOnly Property AssemblyFile As String
        Public ReadOnly Property PlugInAssembly As Reflection.Assembly
        Public ReadOnly Property PlugInType As Type
        Public ReadOnly Property FullTypeName As String
        Public ReadOnly Property PlugInName As String
        Public ReadOnly Property PlugInDescription As String
        Public ReadOnly Property Icon As Image
        Public ReadOnly Property LazyLoad As Boolean
        Public ReadOnly Property ServicePlugIn As Boolean
        ''' <summary>The instance, Nothing until CreatePlugIn (and again after its window closed).</summary>
        Public Property PlugIn As IPlugIn

        Public Sub CreatePlugIn()
            If PlugIn Is Nothing Then PlugIn = CType(Activator.CreateInstance(PlugInType), IPlugIn)
        End Sub
    End Class

End Namespace
