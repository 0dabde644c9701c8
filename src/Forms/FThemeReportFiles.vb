Imports System.IO
Imports TORTERIO.PlugInLib

''' <summary>
''' Lets the user check the plan files (*.dwf) below the active project's start folder. Files
''' holds the full paths of the checked files; the search box narrows the tree to matching names.
''' </summary>
Public Class FThemeReportFiles

    Private ReadOnly m_Callback As EventHandler(Of TreeViewEventArgs)
    Private m_Filling As Boolean

    Public Sub New(plugInManager As PlugInManager, Optional callbackNodesSelected As EventHandler(Of TreeViewEventArgs) = Nothing)
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FThemeReportFiles.Fenster$Text")
        lblSearch.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FThemeReportFiles.Label$lblSearch")
        cmdOK.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FThemeReportFiles.Button$cmdOK")
        cmdCancel.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FThemeReportFiles.Button$cmdCancel")
        m_Callback = callbackNodesSelected
    End Sub

    Public ReadOnly Property Files As New List(Of String)

    Private Sub FThemeReportFiles_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FillTree()
    End Sub

    Private Sub FillTree()
        m_Filling = True
        trvFiles.BeginUpdate()
        trvFiles.Nodes.Clear()
        Dim root As String = XMLStructure.XMLProject.ActiveProject?.StartFolder
        If Not String.IsNullOrEmpty(root) AndAlso Directory.Exists(root) Then
            AddFolder(trvFiles.Nodes, root, txtSearch.Text.Trim())
            If txtSearch.Text.Trim() <> String.Empty Then trvFiles.ExpandAll()
        End If
        trvFiles.EndUpdate()
        m_Filling = False
    End Sub

    Private Function AddFolder(nodes As TreeNodeCollection, folder As String, search As String) As Boolean
        Dim node As New TreeNode(Path.GetFileName(folder.TrimEnd(Path.DirectorySeparatorChar)))
        Try
            For Each subFolder As String In Directory.GetDirectories(folder).OrderBy(Function(s) s)
                AddFolder(node.Nodes, subFolder, search)
            Next
            For Each file As String In Directory.GetFiles(folder, "*.dwf").OrderBy(Function(s) s)
                If search <> String.Empty AndAlso Path.GetFileName(file).IndexOf(search, StringComparison.OrdinalIgnoreCase) < 0 Then Continue For
                Dim fileNode As TreeNode = node.Nodes.Add(Path.GetFileName(file))
                fileNode.Tag = file
                fileNode.Checked = Files.Contains(file, StringComparer.OrdinalIgnoreCase)
            Next
        Catch ex As UnauthorizedAccessException
        End Try
        If node.Nodes.Count = 0 Then Return False
        nodes.Add(node)
        Return True
    End Function

    Private Sub trvFiles_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles trvFiles.AfterCheck
        If m_Filling Then Return
        If e.Node.Tag Is Nothing Then
            For Each child As TreeNode In e.Node.Nodes
                child.Checked = e.Node.Checked
            Next
            Return
        End If
        Dim file As String = CStr(e.Node.Tag)
        Files.RemoveAll(Function(f) String.Equals(f, file, StringComparison.OrdinalIgnoreCase))
        If e.Node.Checked Then Files.Add(file)
        m_Callback?.Invoke(sender, e)
    End Sub

    Private Sub txtSearch_KeyDown(sender As Object, e As KeyEventArgs) Handles txtSearch.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True
            FillTree()
        End If
    End Sub

End Class
