' Shows the shared project groups and projects from XMLProject in a docked window: a tree with a
' checkbox per group and project, a group combo, a project combo and a property grid for the
' clicked node. InitializeProjects must run once the project data exists. It fills the tree and
' combos, picks the project to activate, and subscribes to the shared rename and active-project
' events, which keep tree checks and combo text in step afterwards. Tree clicks, combo selections
' and the context menu go through ChangeProjectGroup and LoadProject. These switch
' XMLProject.ActiveProjectGroup and the active project, raising UnloadProject before and
' LoadActiveProject after a load. Whenever code writes to a combo it sets pDropEvent first, so the
' combo handlers don't take the change for a user's choice and load a project a second time.
Imports TORTERIO.XMLStructure
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.PlugInLib
Imports TORTERIO.Utilites
Imports System.IO

Public Class ProjectDoc : Inherits DockContent

#Region "Declarations"
    ''' <summary>
    ''' Raised before a project is loaded and when the active project is deleted, so handlers can
    ''' let go of the current project first.
    ''' </summary>
    Public Event UnloadProject(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Raised after LoadProject has marked the chosen project Active.
    ''' </summary>
    Public Event LoadActiveProject(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Raised for a double-click on any tree node, group or project alike; this class does no
    ''' loading for it itself.
    ''' </summary>
    Public Event RequestLoadThemes(sender As Object, e As EventArgs)
    ''' <summary>
    ''' Guard flag: while True, cmbProjects_SelectedIndexChanged and cmbProjGroups_TextChanged
    ''' ignore changes, so text or an index set by code is not taken for a user's choice. Code that
    ''' sets it must reset it to False, or the combos would stop reacting to the user.
    ''' </summary>
    Private pDropEvent As Boolean
#End Region

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Localized texts are applied right after InitializeComponent, since that call creates the
        ' labels and menu items they are written to.
        ApplyLocalization()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = Win32.Win32API.IconFromBitmap(My.Resources.Resources.Projekte_32)
    End Sub

    ''' <summary>
    ''' Every caption comes from the shared resource manager with keys of the form
    ''' "TORTERIO.ProjectDoc.&lt;kind&gt;$&lt;control name&gt;"; the window caption, tab text and
    ''' tooltip all use the same PluginName key.
    ''' </summary>
    Private Sub ApplyLocalization()
        lblPrgProj.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.Label$lblPrgProj")
        lblProject.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.Label$lblProject")
        lblProjGroup.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.Label$lblProjGroup")
        lblTrvProj.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.Label$lblTrvProj")

        cmsAnalyse.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.ToolStripMenuItem$cmsAnalyse")
        mnuCopy.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.ToolStripMenuItem$mnuCopy")
        mnuDeleteProject.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.ToolStripMenuItem$mnuDeleteProject")
        mnuNewProject.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.ToolStripMenuItem$mnuNewProject")
        mnuNewProjectGroup.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.ToolStripMenuItem$mnuNewProjectGroup")
        mnuReload.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.ToolStripMenuItem$mnuReload")
        mnuSaveProjects.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.ToolStripMenuItem$mnuSaveProjects")

        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.PluginName$name")
        Me.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.PluginName$name")
        Me.TabText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.PluginName$name")
    End Sub

#Region "Events"
    ''' <summary>
    ''' Initialisierung nach dem Laden der Config
    ''' </summary>
    ''' <param name="Project2Load"></param>
    ''' <remarks></remarks>
    Public Sub InitializeProjects(Optional Project2Load As String = "")
        Dim NodeProjectGroup As TreeNode
        Dim ActProject As XMLProject
        ' Both combos are cleared and enabled up front; the branch for missing data disables them
        ' again behind a placeholder.
        cmbProjects.Items.Clear()
        cmbProjects.Enabled = True

        cmbProjGroups.Items.Clear()
        cmbProjGroups.Enabled = True
        Try
            ' Both shared collections must exist; if either is Nothing the window shows the
            ' placeholder texts instead.
            If XMLProject.XMLProjects IsNot Nothing AndAlso Not XMLProject.XMLProjectGroups Is Nothing Then

                For Each Group As XMLProjectGroup In XMLProject.XMLProjectGroups
                    ' Group nodes are keyed by group name, so later Find and Nodes(name) calls
                    ' reach them by name.
                    NodeProjectGroup = trvProjects.Nodes.Add(Group.GroupName, Group.GroupName)
                    NodeProjectGroup.Tag = Group

                    cmbProjGroups.Items.Add(Group.GroupName)
                Next

                ActProject = Nothing
                For Each project As XMLProject In XMLProject.XMLProjects
                    If project IsNot Nothing Then
                        ' Find searches the whole tree for the first node keyed with the project's
                        ' group name; a project whose group has no node is left out of both the
                        ' tree and the combo.
                        Dim SearchNode() As TreeNode = trvProjects.Nodes.Find(project.GroupName, True)
                        If SearchNode.Length > 0 Then
                            Dim NodeProject As TreeNode = SearchNode(0).Nodes.Add(project.Name, project.Name)
                            NodeProject.Tag = project
                            NodeProject.Checked = project.Active
                            ' An Active project is remembered in ActProject, so with several
                            ' active projects the last one wins. Without Project2Load, each active
                            ' project is also made active again through SetActiveProject, between
                            ' SuspendAE and ResumeAE.
                            If project.Active Then
                                ActProject = project
                                project.SuspendAE()
                                If Project2Load = String.Empty Then
                                    SetActiveProject(project)
                                End If
                                project.ResumeAE()
                            End If
                            ' The project combo here lists the projects of all groups;
                            ' FillProjectCombo later narrows it to the active group.
                            cmbProjects.Items.Add(project.Name)
                        End If
                    End If
                Next

                If Project2Load <> String.Empty Then
                    'Gespeichertes Projekt laden
                    ' "Group\Name" (FProjectSelector) or a bare name (-project Name, looked up in every group).
                    Dim ToLoadProject As String = Project2Load.Split("\").Last()
                    ' Example: "Plans\Alpha" gives name "Alpha" and group "Plans"; "Alpha" alone
                    ' gives name "Alpha" and group Nothing, so FindProject accepts the first
                    ' "Alpha" in any group.
                    Dim ToLoadProjektGroup As String = If(Project2Load.Contains("\"), Project2Load.Split("\")(0), Nothing)
                    Dim ProjekttoLoad2 As XMLProject = FindProject(ToLoadProject, ToLoadProjektGroup)
                    ' Both candidates are suspended around the switch and resumed afterwards; the
                    ' ?. operators skip whichever is Nothing.
                    ProjekttoLoad2?.SuspendAE()
                    ActProject?.SuspendAE()
                    If ProjekttoLoad2 IsNot Nothing Then
                        SetActiveProject(ProjekttoLoad2)
                    ElseIf ActProject IsNot Nothing Then
                        SetActiveProject(ActProject)
                    End If
                    ProjekttoLoad2?.ResumeAE()
                    ActProject?.ResumeAE()
                End If

                ' The combo texts are set under the guard so the selection handlers neither load
                ' the project again nor switch the group.
                pDropEvent = True
                cmbProjects.Text = XMLProject.ActiveProject?.Name
                cmbProjGroups.Text = XMLProject.ActiveProjectGroup
                pDropEvent = False

            Else
                pDropEvent = True
                cmbProjects.Enabled = False

                ' The placeholder is selected under the guard, so cmbProjects_SelectedIndexChanged
                ' does not try to load a project named by the placeholder text.
                cmbProjects.Items.Add("keine Projekte vorhanden!")
                cmbProjects.SelectedIndex = 0

                cmbProjGroups.Enabled = False

                cmbProjGroups.Items.Add("keine Projektgruppen vorhanden!")
                cmbProjGroups.SelectedIndex = 0

                pDropEvent = False

                Me.SuspendLayout()
                Me.ResumeLayout()
            End If
        Catch ex As Exception
        Finally
            'Events hier anmelden
            AddHandler XMLProject.ActiveProjectChanged, AddressOf ActiveProjectChanged
            ' The handlers are added in Finally, so they are in place even when filling threw,
            ' since the empty Catch swallows any exception. ProjNameChanged takes renames from
            ' both XMLProject and XMLProjectGroup; e.IsGroup tells them apart.
            AddHandler XMLProject.ProjectNameChanged, AddressOf ProjNameChanged
            AddHandler XMLProjectGroup.ProjectNameChanged, AddressOf ProjNameChanged
        End Try
    End Sub

    ''' <summary>
    ''' Setzt das übergebene Projekt als Aktives Projekt und markiert die Gruppe
    ''' </summary>
    ''' <param name="Project"></param>
    ''' <remarks></remarks>
    Private Sub SetActiveProject(ByVal Project As XMLProject)
        ' The flag is cleared before it is set, so the True assignment always follows a False
        ' value, whatever the project held before.
        Project.Active = False
        Project.Active = True

        ' Nodes(name) looks up a root node by key, so the project's group must have a root node in
        ' the tree for the check to be set.
        XMLProject.ActiveProjectGroup = Project.GroupName
        trvProjects.Nodes(Project.GroupName).Checked = True
    End Sub

    ''' <summary>
    ''' Compares both names case-insensitively and returns the first match, or Nothing if there is
    ''' none. A GroupName of Nothing matches any group.
    ''' </summary>
    Private Function FindProject(ByVal ProjectName As String, ByVal GroupName As String) As XMLProject
        For Each prj As XMLProject In XMLProject.XMLProjects
            ' Example: "alpha" matches a project named "ALPHA"; with group "Plans" given, an
            ' "Alpha" in group "Other" is skipped.
            If prj.Name.ToLower = ProjectName.ToLower AndAlso (GroupName Is Nothing OrElse prj.GroupName.ToLower = GroupName.ToLower) Then
                Return prj
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Fordert das Laden der Themen an
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub trvProjects_NodeMouseDoubleClick(sender As Object, e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvProjects.NodeMouseDoubleClick
        RaiseEvent RequestLoadThemes(Me, New EventArgs)
    End Sub

    ''' <summary>
    ''' Markiert das Projekt als aktuelles Projekt und läd die Projekteigenschaften
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub trvProjects_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvProjects.NodeMouseClick

        ' The property grid shows whatever the clicked node carries in Tag: an XMLProjectGroup for
        ' root nodes, an XMLProject for children. cmnuProjectTree_Opening and StartAnalyse use
        ' this to tell a project from a group.
        prgProject.SelectedObject = e.Node.Tag
        trvProjects.SelectedNode = e.Node

        ' A click that leaves the active project's node unchecked checks it again, so the active
        ' project stays marked.
        If Not e.Node.Checked AndAlso XMLProject.ActiveProject IsNot Nothing Then
            If e.Node.Name = XMLProject.ActiveProject.Name Then
                e.Node.Checked = True
            End If
        End If
        ' The guard stays on for the whole handler so that MarkActiveProjektGroup and the combo
        ' updates below do not start a second group switch or load; it is cleared at the end.
        pDropEvent = True
        If e.Node.Parent Is Nothing Then 'Klick auf Projektgruppe

            ' Only a newly checked group other than the active one is switched to. If the switch
            ' fails, the previous group node is checked and selected again, the clicked node
            ' unchecked, and the previous group applied again.
            If e.Node.Checked AndAlso XMLProject.ActiveProjectGroup <> e.Node.Name Then
                Dim ActGroup As String = XMLProject.ActiveProjectGroup
                If Not ChangeProjectGroup(e.Node.Name) Then
                    Dim Nodes() As TreeNode = trvProjects.Nodes.Find(ActGroup, False)
                    ' Find with False searches only root nodes; Nodes(0) expects the previous
                    ' group to still have one.
                    Dim ActGroupNode As TreeNode = Nodes(0)

                    ActGroupNode.Checked = True
                    trvProjects.SelectedNode = ActGroupNode

                    e.Node.Checked = False
                    ChangeProjectGroup(ActGroup)
                Else
                    ' On success only the group combo follows here; the project combo keeps its
                    ' current entries.
                    cmbProjGroups.Text = e.Node.Name
                End If
            ElseIf e.Node.Name = XMLProject.ActiveProjectGroup Then

                ' Reached when the active group's node was clicked unchecked; checking it again
                ' keeps the active group marked.
                e.Node.Checked = True
            End If
        Else 'Klick auf Projekt

            ' A checked project in another group needs the user's consent, because loading it
            ' switches the active group as well.
            If e.Node.Parent.Name <> XMLProject.ActiveProjectGroup AndAlso e.Node.Checked Then
                If MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$trvProjects_NodeMouseClick"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$trvProjects_NodeMouseClick_TITLE")) = vbYes Then

                    Dim ActGroup As String = XMLProject.ActiveProjectGroup

                    ' MarkActiveProjektGroup sets the group combo's index before FillProjectCombo
                    ' runs; FillProjectCombo reads the group from the combo text, so this order
                    ' decides which group's projects are listed.
                    MarkActiveProjektGroup(e.Node.Parent.Name)
                    ' The project is looked up by the node's name, and its own GroupName becomes
                    ' the active group.
                    If XMLProject.XMLProjects IsNot Nothing Then XMLProject.ActiveProjectGroup = CType(XMLProject.XMLProjects(e.Node.Name), XMLProject).GroupName
                    LoadProject(e.Node.Name)
                    FillProjectCombo(False)

                    Dim ProjektIndex As Integer = GetCmbIndexFromProject(e.Node.Name)

                    pDropEvent = True
                    cmbProjects.SelectedIndex = ProjektIndex
                    pDropEvent = False

                    ' LoadProject sets the group to Unloaded when it fails, so this test catches a
                    ' failed load; the tree, the active group and both combos are then put back to
                    ' the previous group.
                    If XMLProject.ActiveProjectGroupClass.LoadState = ProjectLoadState.Unloaded Then
                        Try
                            Dim Nodes() As TreeNode = trvProjects.Nodes.Find(ActGroup, False)
                            Dim ActGroupNode As TreeNode = Nodes(0)

                            ActGroupNode.Checked = True
                            trvProjects.SelectedNode = ActGroupNode

                            e.Node.Checked = False
                            XMLProject.ActiveProjectGroup = ActGroup
                            ' FillProjectCombo reads the group from the combo, so it shows the
                            ' previous group first.
                            pDropEvent = True
                            cmbProjGroups.Text = ActGroup
                            FillProjectCombo(False)
                        Catch ex As Exception

                        End Try
                    End If
                Else
                    ' Declining unchecks the project node again and changes nothing else.
                    e.Node.Checked = False
                End If
            Else
                If e.Node.Checked Then
                    ' Only a project other than the active one, or any project while none is
                    ' active, is loaded; clicking the active project does nothing more.
                    If (XMLProject.ActiveProject IsNot Nothing AndAlso e.Node.Name <> XMLProject.ActiveProject.Name) OrElse XMLProject.ActiveProject Is Nothing Then
                        ' The combo is moved first under the guard, so its SelectedIndexChanged
                        ' does not load the project a second time.
                        Dim ProjektIndex As Integer = GetCmbIndexFromProject(e.Node.Name)
                        pDropEvent = True
                        cmbProjects.SelectedIndex = ProjektIndex
                        pDropEvent = False

                        ' A failed load unchecks the node; the combo keeps the index set above.
                        If Not LoadProject(e.Node.Name) Then
                            e.Node.Checked = False
                        End If
                    End If

                End If
            End If

        End If

        pDropEvent = False
    End Sub

    ''' <summary>
    ''' Removes the selected node's project by the node's Text and writes the project list to
    ''' Projects\Projects.xml under the application data path right away.
    ''' </summary>
    Private Sub cmdDelProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If trvProjects.SelectedNode IsNot Nothing Then
            XMLProject.RemoveProject(trvProjects.SelectedNode.Text)
            trvProjects.Nodes.Remove(trvProjects.SelectedNode)
            XMLProject.SaveProjects(Path.Combine(PlugInManager.AppDataPath, "Projects\Projects.xml"))
            ' Only when the tree is left empty is the property grid cleared.
            If trvProjects.Nodes.Count = 0 Then prgProject.SelectedObject = Nothing
            trvProjects.Focus()
        End If

    End Sub

    Private Sub cmbProjects_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbProjects.SelectedIndexChanged
        If Not pDropEvent Then
            ' A user's choice loads the project named by the combo's display text; changes made by
            ' code are filtered out by pDropEvent.
            LoadProject(cmbProjects.Text)
        End If
    End Sub

    Private Sub cmbProjGroups_TextChanged(sender As Object, e As EventArgs) Handles cmbProjGroups.TextChanged, cmbProjGroups.SelectedIndexChanged
        ' Mono raises no TextChanged for a selection in a DropDownList, .NET raises both events.
        If Not pDropEvent AndAlso cmbProjGroups.Text <> XMLProject.ActiveProjectGroup Then
            ' Comparing with ActiveProjectGroup also stops the second of the two events: after the
            ' first succeeds, the active group already equals the combo text. On success the
            ' project combo is refilled and its first project loaded; on failure the combo text is
            ' set back to the active group under the guard.
            If ChangeProjectGroup(cmbProjGroups.Text) Then
                FillProjectCombo(True)
            Else
                pDropEvent = True
                cmbProjGroups.Text = XMLProject.ActiveProjectGroup
                pDropEvent = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wechselt die Projektgruppe
    ''' </summary>
    ''' <param name="NewGroup">Neue Projektgruppe</param>
    ''' <returns>Projektgruppe geändert?</returns>
    ''' <remarks></remarks>
    Private Function ChangeProjectGroup(ByVal NewGroup As String) As Boolean
        Dim Retval As Boolean = False
        Dim ActGroup As String = XMLProject.ActiveProjectGroup
        Try
            ' The new name is written before it is checked. ActiveProjectGroupClass is read
            ' afterwards, and if it is Nothing for that name, the previous group name is written
            ' back and False returned.
            XMLProject.ActiveProjectGroup = NewGroup
            If XMLProject.ActiveProjectGroupClass IsNot Nothing Then

                Select Case XMLProject.ActiveProjectGroupClass.LoadState
                End Select
                Retval = True

            Else
                LogHandler.ShowError(GetType(ProjectDoc), Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$ChangeProjectGroup"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ChangeProjectGroup_TITLE"), Nothing)
                'Fehler: Projektgruppe nicht verfügbar
                XMLProject.ActiveProjectGroup = ActGroup
                Retval = False
            End If

        Catch ex As Exception
            Retval = False
        End Try
        Return Retval
    End Function

#End Region

#Region "private Methods"
    ''' <summary>
    ''' Markiert die Projektgruppe als aktiv
    ''' </summary>
    ''' <param name="PrjName"></param>
    ''' <remarks></remarks>
    Private Sub MarkActiveProjektGroup(ByVal PrjName As String)
        ' Example: with groups "A" and "B" in the combo, "B" gives index 1.
        ' GetCmbIndexFromProjectGroup returns -1 only for an empty combo, which clears the
        ' selection; a name that is not listed gives 0.
        Dim Index As Integer = GetCmbIndexFromProjectGroup(PrjName)
        cmbProjGroups.SelectedIndex = Index
        ' Walks the child nodes of the tree's TopNode, checking the one named PrjName and
        ' unchecking all others.
        If trvProjects.TopNode.Nodes IsNot Nothing AndAlso trvProjects.TopNode.Nodes.Count > 0 Then
            For i As Integer = 0 To trvProjects.TopNode.Nodes.Count - 1
                If trvProjects.TopNode.Nodes.Item(i).Name <> PrjName Then
                    trvProjects.TopNode.Nodes.Item(i).Checked = False
                Else
                    trvProjects.TopNode.Nodes.Item(i).Checked = True
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Füllt die Projektcombo mit den Projekten und lädt das erste Projekt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillProjectCombo(ByVal LoadFirstProject As Boolean)
        pDropEvent = True
        ' ActiveProjectGroup is taken from the group combo's current text, so callers set that
        ' text first.
        XMLProject.ActiveProjectGroup = cmbProjGroups.Text
        cmbProjects.Items.Clear()
        cmbProjects.Enabled = True
        If XMLProject.XMLProjects IsNot Nothing Then
            ' Only projects whose GroupName equals the active group are listed, in XMLProjects
            ' order.
            For Each p As XMLProject In XMLProject.XMLProjects
                If p.GroupName = XMLProject.ActiveProjectGroup Then
                    cmbProjects.Items.Add(p.Name)
                End If
            Next
        End If

        pDropEvent = False

        If cmbProjects.Items.Count > 0 Then
            cmbProjects.Enabled = True
            pDropEvent = True
            ' The guard is held across LoadProject and the text update, so neither counts as a
            ' user's choice. Items(0) is the group's first project in XMLProjects order;
            ' afterwards the combo shows the active project, or nothing if none is active.
            If LoadFirstProject Then LoadProject(cmbProjects.Items(0))
            If XMLProject.ActiveProject IsNot Nothing Then
                cmbProjects.Text = XMLProject.ActiveProject.Name
            Else
                cmbProjects.Text = ""
            End If
            pDropEvent = False
        Else
            ' An empty group is marked Unloaded, and the combo is disabled behind a placeholder
            ' that is selected under the guard, so no load is attempted.
            If XMLProject.ActiveProjectGroupClass IsNot Nothing Then XMLProject.ActiveProjectGroupClass.LoadState = ProjectLoadState.Unloaded
            pDropEvent = True
            cmbProjects.Items.Add("keine Projekte gefunden!")
            cmbProjects.SelectedIndex = 0
            cmbProjects.Enabled = False
            pDropEvent = False
        End If
    End Sub

    ''' <summary>
    ''' Gibt den Index der Combo zurück
    ''' </summary>
    ''' <param name="Name">Name des Projektes</param>
    ''' <returns>Index der Projektcombo</returns>
    ''' <remarks></remarks>
    Private Function GetCmbIndexFromProject(ByVal Name As String) As Integer

        ' Items are compared with the name; example: items "Alpha" and "Beta" with "Beta" give 1.
        ' -1 is returned only for an empty combo; a name not found falls through the loop, and the
        ' function returns Integer's default 0.
        If cmbProjects.Items.Count > 0 Then
            For i As Integer = 0 To cmbProjects.Items.Count - 1
                If cmbProjects.Items(i) = Name Then
                    Return i
                End If
            Next
        Else
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Gibt den Index der Combo zurück
    ''' </summary>
    ''' <param name="Name">Projektgruppe</param>
    ''' <returns>Index der Projektgruppencombo</returns>
    ''' <remarks></remarks>
    Private Function GetCmbIndexFromProjectGroup(ByVal Name As String) As Integer
        ' Same approach on the group combo: -1 for an empty combo, 0 when the name is missing.
        If cmbProjGroups.Items.Count > 0 Then
            For i As Integer = 0 To cmbProjGroups.Items.Count - 1
                If cmbProjGroups.Items(i) = Name Then
                    Return i
                End If
            Next
        Else
            Return -1

        End If
    End Function

    ''' <summary>
    ''' Loads a project by name. The project's RootDWF file must exist. On success, UnloadProject is
    ''' raised (the main window offers to save changed data), the project is set Active,
    ''' LoadActiveProject is raised, and the group that is active at call time is marked Loaded.
    ''' On failure, the group gets Unloaded, an ErrState and an error message, and the method
    ''' returns False.
    ''' </summary>
    Private Function LoadProject(ByVal Name As String) As Boolean
        Dim Project As XMLProject = DirectCast(XMLProject.XMLProjects(Name), XMLProject)
        Dim ActGroup As XMLProjectGroup = DirectCast(XMLProject.XMLProjectGroups(XMLProject.ActiveProjectGroup), XMLProjectGroup)

        If Project IsNot Nothing Then
            ' File.Exists also returns False for an empty or Nothing path, so a project without a
            ' RootDWF takes the error branch.
            If File.Exists(Project.RootDWF) Then
                UnloadProjectfunc()
                ' The project is set Active only after UnloadProject has been raised, so unloading
                ' handlers run before the new project is marked.
                DirectCast(XMLProject.XMLProjects(Name), XMLProject).Active = True

                RaiseEvent LoadActiveProject(Me, EventArgs.Empty)
                If ActGroup IsNot Nothing Then ActGroup.LoadState = ProjectLoadState.Loaded
                Return True
            Else
                LogHandler.ShowError(GetType(ProjectDoc), Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$LoadProject"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$LoadProject_TITLE"), Nothing)
                'Fehler Projektstammplan nicht gefunden

                ActGroup.LoadState = ProjectLoadState.Unloaded
                ActGroup.ErrState = ProjectLoadStateErrDesc.Err_MasterPLan_Not_Avail
                Return False
            End If
        Else
            ActGroup.LoadState = ProjectLoadState.Unloaded
            ActGroup.ErrState = ProjectLoadStateErrDesc.Err_Project_Not_Avail
            LogHandler.ShowError(GetType(ProjectDoc), Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$LoadProject_1"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$LoadProject_1_TITLE"), Nothing)
            Return False
        End If
    End Function

    Private Sub UnloadProjectfunc()
        RaiseEvent UnloadProject(Me, New EventArgs)
    End Sub
#End Region

#Region "Context Menue"
    ''' <summary>
    ''' Auswahl des Kontextmenüs im TreeView
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmnuProjectTree_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmnuProjectTree.ItemClicked
        ' The menu is closed first, so it is gone before any InputBox or message box below opens.
        CType(sender, ToolStripDropDown).Close()
        ' The clicked item is identified by comparing its Name with each menu item's Name in turn.
        Dim sDevice As String = e.ClickedItem.Name
        If sDevice = Me.mnuNewProjectGroup.Name Then 'neue Projektgruppe
            Dim sGroupName As String = InputBox("Bitte einen Namen für die Projektgruppen angeben", "Projektverwaltung")

            ' An existing group name is refused like an invalid one; the tree and combo would list it twice.
            If M_Utilities.CheckString(sGroupName) AndAlso (XMLProject.XMLProjectGroups Is Nothing OrElse Not XMLProject.XMLProjectGroups.ContainsKey(sGroupName)) Then
                XMLProject.AddProjectGroup(sGroupName)
                Dim newProjectGroup As XMLProjectGroup = DirectCast(XMLProject.XMLProjectGroups(sGroupName), XMLProjectGroup)
                Dim NodeProjektgruppe As TreeNode = trvProjects.Nodes.Add(sGroupName, sGroupName)
                NodeProjektgruppe.Tag = XMLProject.XMLProjectGroups(sGroupName)
                trvProjects.SelectedNode = NodeProjektgruppe

                ' A disabled group combo holds only the placeholder, so it is emptied, and the new
                ' group is selected under the guard; otherwise the name is just appended.
                If cmbProjGroups.Enabled = False Then
                    cmbProjGroups.Items.Clear()
                    cmbProjGroups.Enabled = True
                    pDropEvent = True
                    cmbProjGroups.Items.Add(sGroupName)
                    cmbProjGroups.Text = sGroupName
                    pDropEvent = False
                Else
                    cmbProjGroups.Items.Add(sGroupName)
                End If

                ' The first group created while no group is active becomes the active group.
                If XMLProject.ActiveProjectGroup.Length = 0 Then XMLProject.ActiveProjectGroup = sGroupName
            Else
                M_Declarations.NameErrorMsgBox()
            End If

        ElseIf sDevice = Me.mnuNewProject.Name Then 'neues Projekt
            ' A new project needs a group node selected in the tree; the three checks refuse an
            ' empty tree, no selection and a selected project node.
            If trvProjects.Nodes.Count = 0 Then
                MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_1"), MsgBoxStyle.Information Or MsgBoxStyle.Question, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_1_TITLE"))
                Exit Sub
            End If

            If trvProjects.SelectedNode Is Nothing Then
                MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_2"), MsgBoxStyle.Information Or MsgBoxStyle.Question, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_2_TITLE"))
                'keine Projektgruppe markiert, neues Projekt nicht möglich
                Exit Sub
            End If

            If trvProjects.SelectedNode.Parent IsNot Nothing Then
                MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_3"), MsgBoxStyle.Information Or MsgBoxStyle.Question, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_3_TITLE"))
                'es muß eine Projektgruppe markiert sein, neues Projekt nicht möglich
                Exit Sub
            End If

            Dim sProjectName As String = InputBox("Bitte einen Namen für das Projekt angeben", Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_1_TITLE"), "")
            If M_Utilities.CheckString(sProjectName) Then
                If XMLProject.AddProject(sProjectName) Then
                    Try
                        ' The hint appears only when the new project is the only one in
                        ' XMLProjects.
                        If XMLProject.XMLProjects.Count = 1 Then MsgBox("Das ist das erste angelegete Projekt, bitte stellen Sie den Projektstammplan ein." & vbNewLine & "Wenn der Plan eingestellt wurde, dann bitte bei diesem Projekt auf 'Neu laden' drücken.", MsgBoxStyle.Information, "Projektverwaltung...")
                        Dim NodeProjekt As TreeNode = trvProjects.SelectedNode.Nodes.Add(sProjectName, sProjectName)
                        NodeProjekt.Tag = XMLProject.XMLProjects(sProjectName)
                        NodeProjekt.EnsureVisible()

                        Dim ProjektIndex As Integer = -1

                        ' The project enters the combo only when it was created in the active
                        ' group; a disabled combo is first emptied of its placeholder, so the new
                        ' name gets index 0.
                        If trvProjects.SelectedNode.Name = XMLProject.ActiveProjectGroup Then
                            If cmbProjects.Enabled = False Then cmbProjects.Items.Clear()
                            ProjektIndex = cmbProjects.Items.Add(sProjectName)
                        End If

                        ' GroupName is set after the node and combo entry; it puts the project
                        ' into the group selected in the tree.
                        CType(XMLProject.XMLProjects(sProjectName), XMLProject).GroupName = trvProjects.SelectedNode.Name

                        ' ProjektIndex is 0 only when the combo held nothing else, so the first
                        ' project of the active group becomes Active if none was. It is marked
                        ' Active without LoadProject, so neither UnloadProject nor
                        ' LoadActiveProject is raised.
                        If XMLProject.ActiveProject Is Nothing AndAlso ProjektIndex = 0 Then
                            pDropEvent = True
                            cmbProjects.SelectedIndex = ProjektIndex
                            pDropEvent = False
                            CType(XMLProject.XMLProjects(sProjectName), XMLProject).Active = True
                        End If

                        cmbProjects.Enabled = True
                    Catch ex As Exception

                    End Try
                End If
            Else
                M_Declarations.NameErrorMsgBox()
            End If
        ElseIf sDevice = mnuDeleteProject.Name Then
            'Projekt Löschen
            If trvProjects.SelectedNode IsNot Nothing Then
                If trvProjects.SelectedNode.Parent IsNot Nothing Then
                    If MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_6"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_6_TITLE")) = vbYes Then
                        Dim SelProjNext As Boolean = False
                        'Projekt
                        If XMLProject.ActiveProject IsNot Nothing AndAlso trvProjects.SelectedNode.Name = XMLProject.ActiveProject.Name Then 'Wenn aktives Projekt
                            MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_7"), MsgBoxStyle.Information, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_7_TITLE"))

                            RaiseEvent UnloadProject(Me, New EventArgs)

                            ' Deleting the active project raises UnloadProject first. SelProjNext
                            ' is set when the group's project count, read before the removal, is
                            ' above 1, so another project is loaded afterwards.
                            If XMLProject.ActiveProjectGroupClass.Projects.Count > 1 Then SelProjNext = True

                        End If
                        pDropEvent = True

                        ' The combo entry goes first, under the guard, so selecting index 0 loads
                        ' nothing; with no entries left the placeholder is shown and the combo
                        ' disabled.
                        cmbProjects.Items.Remove(trvProjects.SelectedNode.Name) 'Projekt aus Combo entfernen
                        If cmbProjects.Items.Count = 0 Then
                            cmbProjects.Items.Add("keine Projekte vorhanden!")
                            cmbProjects.SelectedIndex = 0
                            cmbProjects.Enabled = False
                        Else
                            cmbProjects.SelectedIndex = 0
                        End If

                        ' The shared list and the tree node are removed by the node's Name, which
                        ' is the project's name key.
                        XMLProject.RemoveProject(trvProjects.SelectedNode.Name)
                        trvProjects.SelectedNode.Remove()

                        pDropEvent = False

                        ' Projects(0) of the active group is loaded to replace the deleted active
                        ' project.
                        If SelProjNext Then LoadProject(XMLProject.ActiveProjectGroupClass.Projects(0))
                    End If
                Else
                    If MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_8"), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_8_TITLE")) = vbYes Then
                        'Projektgruppe
                        Dim GroupName As String = trvProjects.SelectedNode.Name
                        ' The child nodes are copied into a list first, since removing nodes from
                        ' the collection being enumerated would break the loop. Each project of
                        ' the group leaves the shared list before the group itself is removed.
                        For Each node As TreeNode In trvProjects.Nodes.Item(GroupName).Nodes.Cast(Of TreeNode)().ToList() 'Projekte löschen

                            XMLProject.RemoveProject(node.Name)
                            trvProjects.Nodes.Remove(node)
                        Next
                        XMLProject.RemoveProjectGroup(GroupName)
                        trvProjects.Nodes.Remove(trvProjects.SelectedNode)
                        cmbProjGroups.Items.Remove(GroupName)

                    End If
                End If
            End If
        ElseIf sDevice = mnuSaveProjects.Name Then 'Speichern
            ' Saves to the same file as cmdDelProject_Click: Projects\Projects.xml under
            ' PlugInManager.AppDataPath.
            XMLProject.SaveProjects(Path.Combine(PlugInManager.AppDataPath, "Projects\Projects.xml"))
        ElseIf sDevice = mnuReload.Name Then 'Neu laden
            ' Reloading works only for project nodes; with no selection the ?. yields Nothing and
            ' nothing happens. LoadProject raises UnloadProject before loading the project again.
            If trvProjects.SelectedNode?.Parent IsNot Nothing Then '------------------neu Laden-- für Projekt (inkl Projektgruppe..)---------------------------------
                LoadProject(trvProjects.SelectedNode.Name)
            End If
        ElseIf sDevice = mnuCopy.Name Then 'Projekt Kopieren
            Try
                ' Only project nodes open the copy wizard; a group node carries an XMLProjectGroup
                ' and is ignored.
                If trvProjects.SelectedNode.Tag IsNot Nothing AndAlso TypeOf (trvProjects.SelectedNode.Tag) Is XMLProject Then
                    Dim frm As New CopyProjectWizard(CType(trvProjects.SelectedNode.Tag, XMLProject))
                    If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then 'Projekt wurde hinzugefügt
                        Dim NewProject As XMLProject = frm.GetCopyProject()
                        If XMLProject.AddProject(NewProject) Then
                            ' The new node goes under the root node keyed by the copy's GroupName,
                            ' which must exist in the tree.
                            Dim NodeProjekt As TreeNode = trvProjects.Nodes.Item(NewProject.GroupName).Nodes.Add(NewProject.Name, NewProject.Name)
                            NodeProjekt.Tag = XMLProject.XMLProjects(NewProject.Name)
                            NodeProjekt.EnsureVisible()
                            trvProjects.SelectedNode = NodeProjekt
                            If frm.CopyStartPlan Then
                                ' Files in the source project's folder are copied when their names
                                ' start with the copy's RootDWF base name. Example: a RootDWF
                                ' "Plan.dwf" gives the pattern "Plan*", which also matches
                                ' "Plan.bak" or "Plan_old.dwf". Files already in the new folder
                                ' are overwritten.
                                Dim GVZDateien() As String = Directory.GetFiles(frm.SourceProject.RootDWFPath, Path.GetFileNameWithoutExtension(NewProject.RootDWF) & "*", SearchOption.TopDirectoryOnly)
                                For Each File As String In GVZDateien
                                    Dim one As New FileInfo(File)
                                    one.CopyTo(Path.Combine(NewProject.RootDWFPath, one.Name), True)
                                Next
                            End If
                            ' The "_Projekt_AppData" folder is copied only when the wizard asked
                            ' for it and the source project has one.
                            If frm.CopyProjectAppdata AndAlso Directory.Exists(Path.Combine(frm.SourceProject.RootDWFPath, "_Projekt_AppData")) Then
                                My.Computer.FileSystem.CopyDirectory(Path.Combine(frm.SourceProject.RootDWFPath, "_Projekt_AppData"), Path.Combine(NewProject.RootDWFPath, "_Projekt_AppData"))
                            End If

                        End If
                    End If
                    ' The wizard is disposed once its results have been read, whether or not OK
                    ' was chosen.
                    frm.Dispose()
                End If
            Catch ex As Exception
                LogHandler.ShowError(GetType(ProjectDoc), Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_9"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE"), ex)
            End Try
        End If
    End Sub

    Private Sub trvProjects_MouseUp(sender As Object, e As MouseEventArgs) Handles trvProjects.MouseUp
        ' A right-click opens the tree's context menu at the mouse position, given in tree
        ' coordinates.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            cmnuProjectTree.Show(trvProjects, New Point(e.X, e.Y))
        End If
    End Sub
#End Region

#Region "Events"
    Private Sub ActiveProjectChanged(sender As Object, e As ActiveProjectChangedEventArgs)
        Try
            ' For a group change only root nodes are touched: the node named like
            ' ActiveProjectGroup is checked, all others unchecked.
            If e.IsGroup Then
                For Each group As TreeNode In trvProjects.Nodes
                    If group.Name <> XMLProject.ActiveProjectGroup Then
                        group.Checked = False
                    Else
                        group.Checked = True
                    End If
                Next
            Else
                'Reset aller Projecte
                For Each group As TreeNode In trvProjects.Nodes
                    ' Every project checkbox is cleared first; then the first node anywhere in the
                    ' tree keyed with the active project's name is checked.
                    For Each prj As TreeNode In group.Nodes
                        prj.Checked = False
                    Next
                Next

                'Setze das aktive Projekt und Projektgruppe
                Dim ProjName As String = XMLProject.ActiveProject.Name
                Dim ProjNodes() As TreeNode = trvProjects.Nodes.Find(ProjName, True)
                If ProjNodes IsNot Nothing AndAlso ProjNodes.Length > 0 Then
                    ProjNodes(0).Checked = True
                End If

                ' The combo text follows under the guard so no load is triggered. Any exception,
                ' such as ActiveProject being Nothing, is swallowed by the empty Catch.
                pDropEvent = True
                cmbProjects.Text = XMLProject.ActiveProject.Name
                pDropEvent = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ProjNameChanged(sender As Object, e As ProjectNameChangedEventArgs)
        ' Renames reach the combo and the tree. In the combo the old entry is removed and the new
        ' name appended, so a renamed entry moves to the end; Add returns its new index, which is
        ' used to reselect it if the combo showed the old name.
        If e.IsGroup Then
            For i As Integer = 0 To cmbProjGroups.Items.Count - 1
                If cmbProjGroups.Items(i) = e.OldName Then
                    Dim Text As String = cmbProjGroups.Text
                    cmbProjGroups.Items.Remove(cmbProjGroups.Items(i))

                    i = cmbProjGroups.Items.Add(e.NewName)
                    If Text = e.OldName Then
                        pDropEvent = True
                        cmbProjGroups.SelectedIndex = i
                        pDropEvent = False
                    End If
                    ' The loop is left right after the swap, since both i and the item list have
                    ' changed.
                    Exit For
                End If
            Next

            ' The first node keyed with the old name gets the new key and caption, so later
            ' lookups by name such as Nodes(name) and Find keep working.
            Dim SearchResults() As TreeNode = trvProjects.Nodes.Find(e.OldName, True)
            If SearchResults IsNot Nothing AndAlso SearchResults.Length > 0 Then
                SearchResults(0).Name = e.NewName
                SearchResults(0).Text = e.NewName
            End If
        Else
            ' Same swap as for groups, on the project combo.
            For i As Integer = 0 To cmbProjects.Items.Count - 1
                If cmbProjects.Items(i) = e.OldName Then
                    Dim Text As String = cmbProjects.Text
                    cmbProjects.Items.Remove(cmbProjects.Items(i))

                    i = cmbProjects.Items.Add(e.NewName)

                    If Text = e.OldName Then
                        pDropEvent = True
                        cmbProjects.SelectedIndex = i
                        pDropEvent = False
                    End If
                    Exit For
                End If
            Next
            Dim SearchResults() As TreeNode = trvProjects.Nodes.Find(e.OldName, True)
            If SearchResults IsNot Nothing AndAlso SearchResults.Length > 0 Then
                SearchResults(0).Name = e.NewName
                SearchResults(0).Text = e.NewName
            End If
        End If
    End Sub
#End Region

    Private Sub ProjectDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user's close is turned into hiding, so the window and its event handlers stay
        ' alive and can be shown again; closes for any other reason go ahead.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub StartAnalyse()

        Try
            ' Only a project shown in the property grid starts the tool; for a group nothing
            ' happens.
            If TypeOf (prgProject.SelectedObject) Is XMLProject Then
                Dim tool As New AnalyseTool.FMain
                tool.StartPosition = FormStartPosition.CenterParent
                tool.AnalyseTool.AbfrageVisible = False
                Dim prj As XMLProject = CType(prgProject.SelectedObject, XMLProject)
                If prj.DataSources IsNot Nothing Then
                    ' Each data source of the project becomes one connection, named after the
                    ' source.
                    For Each ds As TORTERIODataSource In prj.DataSources
                        Dim DBCon As New AnalyseTool.DBConnection(ds, ds.Name)
                        If DBCon IsNot Nothing Then tool.AnalyseTool.DBs.Add(DBCon)
                    Next
                End If
                tool.AnalyseTool.Files.Add(prj.RootDWFPath)
                ' The project folder is always passed; the start folder is added only when it
                ' differs, so the same folder is not listed twice.
                If prj.RootDWFPath <> prj.StartFolder Then tool.AnalyseTool.Files.Add(prj.StartFolder)
                ' Show opens the tool without blocking this window.
                tool.Show()
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(ProjectDoc), Localization.ResourceManager.Instance.GetResource("TORTERIO.ProjectDoc.MessageTextError$StartAnalyse"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$StartAnalyse_TITLE"), ex)
        End Try
    End Sub

    Private Sub AnalyseStartenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles cmsAnalyse.Click
        StartAnalyse()
    End Sub

    Private Sub cmnuProjectTree_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles cmnuProjectTree.Opening
        Try
            ' The analysis entry is visible only while the property grid holds a project, which is
            ' the case after a project node was last clicked.
            If TypeOf (prgProject.SelectedObject) Is XMLProject Then
                cmsAnalyse.Visible = True
            Else
                cmsAnalyse.Visible = False
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
