Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Threading

''' <summary>
''' The files and folders under BaseDir. Every change of BaseDir or a filter reloads the tree: in the background
''' once the handle exists (the newest request wins), synchronously before that. A folder is shown only when it
''' holds a shown file. Each node's Tag is a NodeInfo with the full path.
''' </summary>
Public Class AsyncTreeView
    Inherits TreeView

    Public Class NodeInfo
        Public Property FileName As String

        Public Sub New(fileName As String)
            Me.FileName = fileName
        End Sub
    End Class

    Private Class LoadRequest
        Public BaseDir As String
        Public Include, Exclude As List(Of Regex)
        Public NameFilter, InfoFilter As Regex
        Public ImageKeys As HashSet(Of String)
        Public Generation As Integer
    End Class

    Private m_BaseDir As String = ""
    Private m_FileFilter As String = ""
    Private m_FileInfoFilter As String = ""
    Private m_FilesInclude As String = "*"
    Private m_FilesExclude As String = ""
    Private m_Generation As Integer
    Private m_ReloadQueued As Boolean

    Public Sub New()
        ShowNodeToolTips = True
    End Sub

    Public Property BaseDir As String
        Get
            Return m_BaseDir
        End Get
        Set(value As String)
            m_BaseDir = If(value, "")
            RequestReload()
        End Set
    End Property

    ''' <summary>Text filter on file names: a wildcard pattern, or else a part of the name.</summary>
    Public Property FileFilter As String
        Get
            Return m_FileFilter
        End Get
        Set(value As String)
            m_FileFilter = If(value, "")
            RequestReload()
        End Set
    End Property

    ''' <summary>Same as FileFilter, on the file's info text (last change and size, the node's tool tip).</summary>
    Public Property FileInfoFilter As String
        Get
            Return m_FileInfoFilter
        End Get
        Set(value As String)
            m_FileInfoFilter = If(value, "")
            RequestReload()
        End Set
    End Property

    ''' <summary>Wildcard patterns separated by ";", e.g. "*.dwf;*.pdf". Empty shows every file.</summary>
    Public Property FilesInclude As String
        Get
            Return m_FilesInclude
        End Get
        Set(value As String)
            m_FilesInclude = If(value, "")
            RequestReload()
        End Set
    End Property

    ''' <summary>Wildcard patterns separated by ";" of files that are not shown.</summary>
    Public Property FilesExclude As String
        Get
            Return m_FilesExclude
        End Get
        Set(value As String)
            m_FilesExclude = If(value, "")
            RequestReload()
        End Set
    End Property

    Private Sub RequestReload()
        If Not IsHandleCreated Then
            Fill(BuildNodes(CreateRequest()))
        ElseIf Not m_ReloadQueued Then
            m_ReloadQueued = True
            BeginInvoke(New MethodInvoker(AddressOf StartLoad))
        End If
    End Sub

    Private Sub StartLoad()
        m_ReloadQueued = False
        Dim request = CreateRequest()
        Task.Run(Function() BuildNodes(request)).ContinueWith(
            Sub(t)
                If t.Status <> TaskStatus.RanToCompletion OrElse IsDisposed OrElse Not IsHandleCreated Then Return
                Try
                    BeginInvoke(New MethodInvoker(Sub() If request.Generation = m_Generation Then Fill(t.Result)))
                Catch ex As InvalidOperationException
                End Try
            End Sub)
    End Sub

    Private Function CreateRequest() As LoadRequest
        Dim keys As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        If ImageList IsNot Nothing Then keys.UnionWith(ImageList.Images.Keys.Cast(Of String))
        Return New LoadRequest With {.BaseDir = m_BaseDir, .Include = Patterns(m_FilesInclude), .Exclude = Patterns(m_FilesExclude),
            .NameFilter = TextFilter(m_FileFilter), .InfoFilter = TextFilter(m_FileInfoFilter), .ImageKeys = keys,
            .Generation = Interlocked.Increment(m_Generation)}
    End Function

    Private Shared Function Wildcard(pattern As String) As Regex
        Return New Regex("^" & Regex.Escape(pattern).Replace("\*", ".*").Replace("\?", ".") & "$", RegexOptions.IgnoreCase)
    End Function

    Private Shared Function Patterns(text As String) As List(Of Regex)
        Return text.Split({";"c, ","c}).Select(Function(p) p.Trim()).Where(Function(p) p <> "").Select(AddressOf Wildcard).ToList()
    End Function

    Private Shared Function TextFilter(text As String) As Regex
        text = text.Trim()
        If text = "" OrElse text = "*" Then Return Nothing
        If text.IndexOfAny({"*"c, "?"c}) < 0 Then text = "*" & text & "*"
        Return Wildcard(text)
    End Function

    Private Shared Function InfoText(file As FileInfo) As String
        Return String.Format("{0:dd.MM.yyyy HH:mm}, {1:N0} KB", file.LastWriteTime, Math.Ceiling(file.Length / 1024.0))
    End Function

    Private Function BuildNodes(request As LoadRequest) As TreeNode()
        If request.BaseDir = "" OrElse Not Directory.Exists(request.BaseDir) Then Return New TreeNode() {}
        Return BuildDir(New DirectoryInfo(request.BaseDir), request).ToArray()
    End Function

    Private Function BuildDir(dir As DirectoryInfo, request As LoadRequest) As List(Of TreeNode)
        Dim result As New List(Of TreeNode)
        If request.Generation <> Volatile.Read(m_Generation) Then Return result
        Dim subDirs As DirectoryInfo(), files As FileInfo()
        Try
            subDirs = dir.GetDirectories()
            files = dir.GetFiles()
        Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
            Return result
        End Try
        For Each subDir In subDirs.OrderBy(Function(d) d.Name, StringComparer.OrdinalIgnoreCase)
            If subDir.Attributes.HasFlag(FileAttributes.ReparsePoint) Then Continue For
            Dim children = BuildDir(subDir, request)
            If children.Count = 0 Then Continue For
            Dim node As New TreeNode(subDir.Name) With {.Tag = New NodeInfo(subDir.FullName), .ImageKey = "DirClosed", .SelectedImageKey = "DirClosed"}
            node.Nodes.AddRange(children.ToArray())
            result.Add(node)
        Next
        For Each file In files.OrderBy(Function(f) f.Name, StringComparer.OrdinalIgnoreCase)
            If request.Include.Count > 0 AndAlso Not request.Include.Any(Function(r) r.IsMatch(file.Name)) Then Continue For
            If request.Exclude.Any(Function(r) r.IsMatch(file.Name)) Then Continue For
            If request.NameFilter IsNot Nothing AndAlso Not request.NameFilter.IsMatch(file.Name) Then Continue For
            Dim info = InfoText(file)
            If request.InfoFilter IsNot Nothing AndAlso Not request.InfoFilter.IsMatch(info) Then Continue For
            Dim ext = file.Extension.TrimStart("."c).ToLowerInvariant()
            Dim key = If(request.ImageKeys.Contains(ext), ext, "default")
            result.Add(New TreeNode(file.Name) With {.Tag = New NodeInfo(file.FullName), .ToolTipText = info, .ImageKey = key, .SelectedImageKey = key})
        Next
        Return result
    End Function

    Private Sub Fill(nodes As TreeNode())
        BeginUpdate()
        Me.Nodes.Clear()
        Me.Nodes.AddRange(nodes)
        EndUpdate()
    End Sub

    Protected Overrides Sub OnAfterExpand(e As TreeViewEventArgs)
        If e.Node.ImageKey = "DirClosed" Then e.Node.ImageKey = "DirOpen" : e.Node.SelectedImageKey = "DirOpen"
        MyBase.OnAfterExpand(e)
    End Sub

    Protected Overrides Sub OnAfterCollapse(e As TreeViewEventArgs)
        If e.Node.ImageKey = "DirOpen" Then e.Node.ImageKey = "DirClosed" : e.Node.SelectedImageKey = "DirClosed"
        MyBase.OnAfterCollapse(e)
    End Sub

End Class
