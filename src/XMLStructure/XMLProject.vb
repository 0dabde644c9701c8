Imports System.ComponentModel
Imports System.IO
Imports System.Xml.Linq
Imports TORTERIO.TORTERIOCollections

Namespace XMLStructure

    Public Enum ProjectLoadState
        Unloaded = 0
        Loaded = 1
    End Enum

    Public Enum ProjectLoadStateErrDesc
        None = 0
        Err_Project_Not_Avail = 1
        Err_MasterPLan_Not_Avail = 2
    End Enum

    Public Class ActiveProjectChangedEventArgs : Inherits EventArgs
        Public Property IsGroup As Boolean
        Public Sub New(isGroup As Boolean)
            Me.IsGroup = isGroup
        End Sub
    End Class

    Public Class ProjectNameChangedEventArgs : Inherits EventArgs
        Public Property IsGroup As Boolean
        Public Property OldName As String
        Public Property NewName As String
        Public Sub New(isGroup As Boolean, oldName As String, newName As String)
            Me.IsGroup = isGroup : Me.OldName = oldName : Me.NewName = newName
        End Sub
    End Class

    ''' <summary>
    ''' A project: a start plan (RootDWF), a start folder for the file tree and its data sources. The shared
    ''' members hold the project list of Projects.xml (see LoadProjects for the format).
    ''' </summary>
    Public Class XMLProject

        Public Shared Event ActiveProjectChanged(sender As Object, e As ActiveProjectChangedEventArgs)
        Public Shared Event ProjectNameChanged(sender As Object, e As ProjectNameChangedEventArgs)

        Private Shared pProjects As TORTERIOHashArrayList
        Private Shared pGroups As TORTERIOHashArrayList
        Private Shared pActiveProject As XMLProject
        Private Shared pActiveGroup As String = ""

        Private pName As String = ""
        Private pGroupName As String = ""
        Private pActive As Boolean
        Private pAESuspended As Integer

        Public Sub New()
        End Sub

        Public Sub New(name As String)
            pName = name
        End Sub

#Region "Shared project list"
        <Browsable(False)> Public Shared ReadOnly Property XMLProjects As TORTERIOHashArrayList
            Get
                Return pProjects
            End Get
        End Property

        <Browsable(False)> Public Shared ReadOnly Property XMLProjectGroups As TORTERIOHashArrayList
            Get
                Return pGroups
            End Get
        End Property

        <Browsable(False)> Public Shared Property ActiveProject As XMLProject
            Get
                Return pActiveProject
            End Get
            Set(value As XMLProject)
                If value Is Nothing Then
                    If pActiveProject IsNot Nothing Then pActiveProject.Active = False
                Else
                    value.Active = True
                End If
            End Set
        End Property

        <Browsable(False)> Public Shared Property ActiveProjectGroup As String
            Get
                Return pActiveGroup
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = pActiveGroup Then Return
                pActiveGroup = value
                RaiseEvent ActiveProjectChanged(Nothing, New ActiveProjectChangedEventArgs(True))
            End Set
        End Property

        <Browsable(False)> Public Shared ReadOnly Property ActiveProjectGroupClass As XMLProjectGroup
            Get
                If pGroups Is Nothing OrElse pActiveGroup = "" Then Return Nothing
                Return TryCast(pGroups.Item(pActiveGroup), XMLProjectGroup)
            End Get
        End Property

        ''' <summary>
        ''' Projects.xml:
        ''' &lt;Projects ActiveGroup="G"&gt;&lt;Group Name="G"/&gt;
        ''' &lt;Project Name="P" Group="G" Active="True" RootDWF="C:\plans\p.dwf" StartFolder="C:\plans"&gt;
        ''' &lt;DataSource Name="DRARALIO_SQLServer" Provider="System.Data.SqlClient" ConnectionString="..." Default="True"/&gt;
        ''' &lt;/Project&gt;&lt;/Projects&gt;
        ''' A missing file gives empty lists.
        ''' </summary>
        Public Shared Sub LoadProjects(fileName As String)
            pProjects = New TORTERIOHashArrayList
            pGroups = New TORTERIOHashArrayList
            pActiveProject = Nothing
            pActiveGroup = ""
            If Not File.Exists(fileName) Then
                pProjects = Nothing
                pGroups = Nothing
                Return
            End If
            Dim root As XElement = XDocument.Load(fileName).Root
            For Each g As XElement In root.Elements("Group")
                AddProjectGroup(CStr(g.Attribute("Name")))
            Next
            Dim activePrj As XMLProject = Nothing
            For Each p As XElement In root.Elements("Project")
                Dim prj As New XMLProject(CStr(p.Attribute("Name")))
                prj.GroupName = If(CStr(p.Attribute("Group")), "")
                prj.RootDWF = If(CStr(p.Attribute("RootDWF")), "")
                prj.pStartFolder = If(CStr(p.Attribute("StartFolder")), "")
                For Each d As XElement In p.Elements("DataSource")
                    prj.DataSources.Add(TORTERIODataSource.Create(CStr(d.Attribute("Name")), CStr(d.Attribute("Provider")),
                                                                  CStr(d.Attribute("ConnectionString")), CBool(If(CStr(d.Attribute("Default")), "False"))))
                Next
                If AddProject(prj) AndAlso CBool(If(CStr(p.Attribute("Active")), "False")) Then activePrj = prj
            Next
            If pProjects.Count = 0 AndAlso pGroups.Count = 0 Then
                pProjects = Nothing
                pGroups = Nothing
            End If
            If activePrj IsNot Nothing Then
                activePrj.pActive = True
                pActiveProject = activePrj
            End If
            pActiveGroup = If(CStr(root.Attribute("ActiveGroup")), If(activePrj?.GroupName, ""))
            pSavedState = ProjectsXml().ToString()
        End Sub

        Private Shared pSavedState As String

        ''' <summary>True when the project list differs from what was last loaded or saved.</summary>
        Public Shared ReadOnly Property Changed As Boolean
            Get
                Return pSavedState IsNot Nothing AndAlso ProjectsXml().ToString() <> pSavedState
            End Get
        End Property

        Public Shared Sub SaveProjects(fileName As String)
            Dim root As XElement = ProjectsXml()
            Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(fileName)))
            Call New XDocument(root).Save(fileName)
            pSavedState = root.ToString()
        End Sub

        Private Shared Function ProjectsXml() As XElement
            Dim root As New XElement("Projects", New XAttribute("ActiveGroup", pActiveGroup))
            If pGroups IsNot Nothing Then
                For Each g As XMLProjectGroup In pGroups
                    root.Add(New XElement("Group", New XAttribute("Name", g.GroupName)))
                Next
            End If
            If pProjects IsNot Nothing Then
                For Each p As XMLProject In pProjects
                    Dim el As New XElement("Project", New XAttribute("Name", p.Name), New XAttribute("Group", p.GroupName),
                                           New XAttribute("Active", p.Active), New XAttribute("RootDWF", If(p.RootDWF, "")),
                                           New XAttribute("StartFolder", p.pStartFolder))
                    For Each ds As TORTERIODataSource In p.DataSources
                        el.Add(New XElement("DataSource", New XAttribute("Name", If(ds.Name, "")), New XAttribute("Provider", If(ds.ProviderName, "")),
                                            New XAttribute("ConnectionString", If(ds.ConnStr, "")), New XAttribute("Default", ds.IsDefault)))
                    Next
                    root.Add(el)
                Next
            End If
            Return root
        End Function

        ''' <summary>Adds a new project by name, or a project object; False when the name already exists.</summary>
        Public Shared Function AddProject(project As Object) As Boolean
            If pProjects Is Nothing Then pProjects = New TORTERIOHashArrayList
            Dim prj As XMLProject = If(TypeOf project Is XMLProject, DirectCast(project, XMLProject), New XMLProject(CStr(project)))
            If String.IsNullOrEmpty(prj.Name) OrElse pProjects.ContainsKey(prj.Name) Then Return False
            pProjects.Add(prj, prj.Name)
            prj.pGroupName = ""
            prj.GroupName = prj.pPendingGroup
            Return True
        End Function

        Public Shared Sub RemoveProject(name As String)
            If pProjects Is Nothing OrElse Not pProjects.ContainsKey(name) Then Return
            Dim prj As XMLProject = pProjects.Item(name)
            prj.GroupName = ""
            pProjects.Remove(name)
            If prj Is pActiveProject Then pActiveProject = Nothing
        End Sub

        Public Shared Sub AddProjectGroup(name As String)
            If pGroups Is Nothing Then pGroups = New TORTERIOHashArrayList
            If Not pGroups.ContainsKey(name) Then pGroups.Add(New XMLProjectGroup(name), name)
        End Sub

        Public Shared Sub RemoveProjectGroup(name As String)
            If pGroups Is Nothing OrElse Not pGroups.ContainsKey(name) Then Return
            pGroups.Remove(name)
            If pActiveGroup = name Then pActiveGroup = ""
        End Sub

        Friend Shared Sub RenameGroup(oldName As String, newName As String, group As XMLProjectGroup)
            If pGroups IsNot Nothing AndAlso pGroups.ContainsKey(oldName) Then
                pGroups.ReKey(oldName, newName)
            End If
            If pProjects IsNot Nothing Then
                For Each p As XMLProject In pProjects
                    If p.pGroupName = oldName Then p.pGroupName = newName
                Next
            End If
            If pActiveGroup = oldName Then pActiveGroup = newName
        End Sub
#End Region

#Region "Project"
        Private pPendingGroup As String = ""
        Private pStartFolder As String = ""

        <Category("Projekt"), DisplayName("Name")>
        Public Property Name As String
            Get
                Return pName
            End Get
            Set(value As String)
                If value = pName OrElse String.IsNullOrEmpty(value) Then Return
                Dim old As String = pName
                If pProjects IsNot Nothing AndAlso pProjects.Item(old) Is Me Then
                    If pProjects.ContainsKey(value) Then Throw New ArgumentException("Ein Projekt mit diesem Namen existiert bereits.")
                    pProjects.ReKey(old, value)
                    Dim grp As XMLProjectGroup = Group
                    If grp IsNot Nothing Then grp.Projects(grp.Projects.IndexOf(old)) = value
                End If
                pName = value
                RaiseEvent ProjectNameChanged(Me, New ProjectNameChangedEventArgs(False, old, value))
            End Set
        End Property

        <Category("Projekt"), DisplayName("Projektgruppe"), [ReadOnly](True)>
        Public Property GroupName As String
            Get
                Return If(IsListed, pGroupName, pPendingGroup)
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If Not IsListed Then
                    pPendingGroup = value
                    Return
                End If
                Dim old As XMLProjectGroup = Group
                If old IsNot Nothing Then old.Projects.Remove(pName)
                pGroupName = value
                If value <> "" Then
                    AddProjectGroup(value)
                    Dim grp As XMLProjectGroup = Group
                    If Not grp.Projects.Contains(pName) Then grp.Projects.Add(pName)
                End If
            End Set
        End Property

        Private ReadOnly Property IsListed As Boolean
            Get
                Return pProjects IsNot Nothing AndAlso pProjects.ContainsKey(pName) AndAlso pProjects.Item(pName) Is Me
            End Get
        End Property

        Private ReadOnly Property Group As XMLProjectGroup
            Get
                If pGroups Is Nothing OrElse pGroupName = "" Then Return Nothing
                Return TryCast(pGroups.Item(pGroupName), XMLProjectGroup)
            End Get
        End Property

        ''' <summary>Setting True makes this the active project (all others inactive) and raises ActiveProjectChanged unless suspended.</summary>
        <Browsable(False)>
        Public Property Active As Boolean
            Get
                Return pActive
            End Get
            Set(value As Boolean)
                If value = pActive Then Return
                pActive = value
                If value Then
                    If pActiveProject IsNot Nothing AndAlso pActiveProject IsNot Me Then pActiveProject.pActive = False
                    pActiveProject = Me
                    If pAESuspended = 0 Then RaiseEvent ActiveProjectChanged(Me, New ActiveProjectChangedEventArgs(False))
                ElseIf pActiveProject Is Me Then
                    pActiveProject = Nothing
                End If
            End Set
        End Property

        Public Function SuspendAE() As Boolean
            pAESuspended += 1
            Return True
        End Function

        Public Function ResumeAE() As Boolean
            If pAESuspended > 0 Then pAESuspended -= 1
            Return pAESuspended = 0
        End Function

        <Category("Projekt"), DisplayName("Projektstammplan"), Description("Vollständiger Pfad des Startplans (DWF)."),
         Editor(GetType(System.Windows.Forms.Design.FileNameEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property RootDWF As String = ""

        <Browsable(False)>
        Public ReadOnly Property RootDWFPath As String
            Get
                If String.IsNullOrEmpty(RootDWF) Then Return ""
                Return Path.GetDirectoryName(RootDWF)
            End Get
        End Property

        ''' <summary>The file tree's root folder; the start plan's folder when not set.</summary>
        <Category("Projekt"), DisplayName("Startverzeichnis"),
         Editor(GetType(System.Windows.Forms.Design.FolderNameEditor), GetType(System.Drawing.Design.UITypeEditor))>
        Public Property StartFolder As String
            Get
                Return If(pStartFolder <> "", pStartFolder, RootDWFPath)
            End Get
            Set(value As String)
                pStartFolder = If(value, "")
            End Set
        End Property

        <Category("Datenquellen"), DisplayName("Datenquellen")>
        Public Property DataSources As New List(Of TORTERIODataSource)

        <Browsable(False)>
        Public ReadOnly Property DefaultDataSource As TORTERIODataSource
            Get
                Dim ds = DataSources.FirstOrDefault(Function(d) d.IsDefault)
                Return If(ds, DataSources.FirstOrDefault())
            End Get
        End Property

        Public Function GetDataSource(name As String) As TORTERIODataSource
            Dim ds = DataSources.FirstOrDefault(Function(d) String.Equals(d.Name, name, StringComparison.OrdinalIgnoreCase))
            Return If(ds, DefaultDataSource)
        End Function

        Public Overrides Function ToString() As String
            Return pName
        End Function
#End Region
    End Class

    Public Class XMLProjectGroup

        Public Shared Event ProjectNameChanged(sender As Object, e As ProjectNameChangedEventArgs)

        Private pGroupName As String

        Public Sub New(name As String)
            pGroupName = name
        End Sub

        <Category("Projektgruppe"), DisplayName("Name")>
        Public Property GroupName As String
            Get
                Return pGroupName
            End Get
            Set(value As String)
                If value = pGroupName OrElse String.IsNullOrEmpty(value) Then Return
                If XMLProject.XMLProjectGroups IsNot Nothing AndAlso XMLProject.XMLProjectGroups.ContainsKey(value) Then Throw New ArgumentException("Eine Projektgruppe mit diesem Namen existiert bereits.")
                Dim old As String = pGroupName
                pGroupName = value
                XMLProject.RenameGroup(old, value, Me)
                RaiseEvent ProjectNameChanged(Me, New ProjectNameChangedEventArgs(True, old, value))
            End Set
        End Property

        ''' <summary>Names of the group's projects.</summary>
        <Browsable(False)> Public ReadOnly Property Projects As New List(Of String)

        <Browsable(False)> Public Property LoadState As ProjectLoadState = ProjectLoadState.Unloaded
        <Browsable(False)> Public Property ErrState As ProjectLoadStateErrDesc = ProjectLoadStateErrDesc.None

        Public Overrides Function ToString() As String
            Return pGroupName
        End Function
    End Class

End Namespace
