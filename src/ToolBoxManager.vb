' Records where each named ToolStrip on a form sits, which container holds it and whether it is
' visible, and later puts the strips back there. EnumToolBars walks the control tree, fills the
' shared dtTools table and returns the strips by name. The save methods write that table to XML
' under PlugInManager.AppDataPath, and the load methods read it back and move the strips that
' exist now. SaveState and RestoreState use UserSettings\ToolBoxes.xml, which also lists hosted
' buttons and the method named by each Tag. SaveToolBars and LoadToolbars use
' ToolBoxes\Toolstrips.xml, which holds strip rows only. SaveState does nothing until ToolBoxes
' has been set.
Imports System.IO
Imports TORTERIO.PlugInLib

Public Class ToolBoxManager
    ''' <summary>
    ''' Strips by name from the last RestoreState or LoadToolbars call, or from the ToolBoxes
    ''' setter; it is Nothing until one of these runs.
    ''' </summary>
    Private pToolBoxes As Dictionary(Of String, ToolStrip)
    ''' <summary>
    ''' Values must be ToolStripButtons whose Tag is a MethodInfo or Nothing, because SaveState
    ''' casts them that way.
    ''' </summary>
    Private pHostedBtns As New Hashtable
    ''' <summary>
    ''' Shared by all methods: EnumToolBars rebuilds it, and the load methods refill it or replace
    ''' it from XML.
    ''' </summary>
    Dim dtTools As New DataTable("ToolBoxes")
    Dim dtHBtns As New DataTable("Buttons")
    ''' <summary>
    ''' Liste see all toolstrips with all properties
    ''' </summary>
    ''' <param name="Parent"></param>
    ''' <param name="Exclude"></param>
    ''' <param name="Depth"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EnumToolBars(ByRef Parent As Control, Optional ByVal Exclude() As String = Nothing, Optional ByVal Depth As Integer = 0) As Dictionary(Of String, ToolStrip)
        Dim t As New Dictionary(Of String, ToolStrip)
        ' Only the outermost call resets the table; recursive calls append to it, so each
        ' top-level call leaves exactly the rows for the strips found in that walk.
        If Depth = 0 Then
            dtTools.Columns.Clear()
            dtTools.Columns.Add("Name", GetType(String))
            dtTools.Columns.Add("LocX", GetType(Integer))
            dtTools.Columns.Add("LocY", GetType(Integer))
            dtTools.Columns.Add("Visible", GetType(Boolean))
            dtTools.Columns.Add("Parent", GetType(String))
            dtTools.Rows.Clear()
        End If
        For Each c As Control In Parent.Controls
            ' This is an exact type test, so classes derived from ToolStrip, such as MenuStrip or
            ' StatusStrip, are not listed.
            If c.GetType Is GetType(ToolStrip) Then
                ' A strip is skipped when its Tag is the string "exclude". An unnamed strip is
                ' skipped next, because the name is the dictionary key.
                If c.Tag Is Nothing OrElse c.Tag.GetType IsNot GetType(String) OrElse Not c.Tag = "exclude" Then
                    If c.Name.Length > 0 Then
                        Dim ts As ToolStrip = CType(c, ToolStrip)
                        ' Two strips with the same name anywhere in the tree make Add throw,
                        ' either here or when the child results are merged below.
                        t.Add(ts.Name, ts)
                        AddToolRow(ts)
                    End If
                End If
            End If
            If c.Controls.Count > 0 Then
                ' Each child's strips are merged into this level, so the top call returns every
                ' listed strip in the whole tree.
                Dim td As Dictionary(Of String, ToolStrip) = EnumToolBars(c, Exclude, Depth + 1)
                If td IsNot Nothing AndAlso td.Count > 0 Then
                    For Each tbx As ToolStrip In td.Values
                        t.Add(tbx.Name, tbx)
                    Next
                End If
            End If
        Next

        Return t
    End Function

    ''' <summary>One row of dtTools: the toolstrip's name, place, visibility and parent.</summary>
    Private Sub AddToolRow(ByVal ts As ToolStrip)
        Dim nr As DataRow = dtTools.NewRow
        nr("Name") = ts.Name
        nr("LocX") = ts.Location.X
        nr("LocY") = ts.Location.Y
        nr("Visible") = ts.Visible
        ' The strip must have a parent, or reading its Name throws.
        nr("Parent") = ts.Parent.Name
        dtTools.Rows.Add(nr)
    End Sub
    ''' <summary>
    ''' Save the toolbar state
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub SaveState()
        ' The saved positions are read again here from the toolstrips listed in ToolBoxes.
        If ToolBoxes IsNot Nothing Then
            dtTools.Rows.Clear()
            For Each ts As ToolStrip In ToolBoxes.Values
                ' A toolstrip taken off its form has no place to save.
                If ts.Parent IsNot Nothing Then AddToolRow(ts)
            Next
            ' The button table is rebuilt with untyped string columns on every save.
            dtHBtns.Columns.Clear()
            dtHBtns.Columns.Add("Name")
            dtHBtns.Columns.Add("Parent")
            dtHBtns.Columns.Add("InvokeMember")
            dtHBtns.Rows.Clear()
            'get all Buttons with Methods hosted
            For Each h As ToolStripButton In Me.pHostedBtns.Values
                Dim nr As DataRow = dtHBtns.NewRow
                nr("Name") = h.Name
                nr("Parent") = h.Owner.Name
                ' A Tag of any other non-null type makes this cast throw; a Nothing Tag leaves
                ' InvokeMember empty. Each button must also have an Owner.
                Dim mi As Reflection.MethodInfo = CType(h.Tag, Reflection.MethodInfo)
                If mi IsNot Nothing Then
                    nr("InvokeMember") = mi.Name
                End If
                dtHBtns.Rows.Add(nr)
            Next

            Dim rpath As String = Path.Combine(PlugInManager.AppDataPath, "UserSettings")
            If Not Directory.Exists(rpath) Then
                Directory.CreateDirectory(rpath)
            End If
            Dim ds As New DataSet("ToolBoxMan")
            ' Copies are added because a DataTable can belong to only one DataSet, which leaves
            ' the fields free to be reused on the next save.
            ds.Tables.Add(dtTools.Copy)
            ds.Tables.Add(dtHBtns.Copy)
            ' Writing the schema lets RestoreState read the columns back with their types.
            ds.WriteXml(rpath & "\ToolBoxes.xml", XmlWriteMode.WriteSchema)
        End If
    End Sub

    Public Sub RestoreState(ByVal Parent As Form)
        Dim rpath As String = Path.Combine(PlugInManager.AppDataPath, "UserSettings")
        ' ToolBoxes is set even when no file exists, so SaveState can still write later.
        ToolBoxes = EnumToolBars(Parent)

        If File.Exists(rpath & "\ToolBoxes.xml") Then
            If ToolBoxes IsNot Nothing Then
                Try
                    EnumToolBars(Parent)
                    Dim ds As New DataSet
                    ds.ReadXml(rpath & "\ToolBoxes.xml", XmlReadMode.Auto)
                    ' The loaded tables replace the fields, so later saves clear and reuse these
                    ' instances.
                    Me.dtHBtns = ds.Tables("Buttons")
                    Me.dtTools = ds.Tables("ToolBoxes")

                    For Each ro As DataRow In dtTools.Rows
                        'do the wholestuff...
                        Dim tstrip As ToolStrip = Nothing
                        ToolBoxes.TryGetValue(CStr(ro("Name")), tstrip)
                        If tstrip IsNot Nothing Then
                            ' Controls.Find searches the whole tree, and the first control with
                            ' the saved parent name becomes the new container.
                            Dim lpar As Control() = Parent.Controls.Find(ro("Parent"), True)
                            If lpar.Length > 0 Then
                                ' Parent is set before Location, so the saved coordinates apply
                                ' inside the new container.
                                tstrip.Parent = lpar(0)
                                tstrip.Location = New Point(ro("LocX"), ro("LocY"))
                                tstrip.Visible = ro("Visible")
                            End If
                        End If
                    Next
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' Persiste toolstrips in the frmserverMain
    ''' </summary>
    ''' <param name="tForm"></param>
    ''' <remarks></remarks>
    Public Sub SaveToolBars(ByVal tForm As Form)
        Dim fpath As String = Path.Combine(PlugInManager.AppDataPath, "ToolBoxes\Toolstrips.xml")
        If File.Exists(fpath) Then
            File.Delete(fpath)
        End If
        ' This refreshes dtTools from tForm and does not keep the returned dictionary. WriteXml
        ' without a schema writes only the rows.
        EnumToolBars(tForm)
        If Not Directory.Exists(Path.GetDirectoryName(fpath)) Then
            Directory.CreateDirectory(Path.GetDirectoryName(fpath))
        End If
        dtTools.WriteXml(fpath)
    End Sub
    ''' <summary>
    ''' Load Toolstrips in the frmserverMain
    ''' </summary>
    ''' <param name="tForm"></param>
    ''' <remarks></remarks>
    Public Sub LoadToolbars(ByVal tForm As Form)
        Dim dt As New DataTable
        dt.Columns.Clear()
        dt.Columns.Add("Name", GetType(String))
        dt.Columns.Add("LocX", GetType(Integer))
        dt.Columns.Add("LocY", GetType(Integer))
        dt.Columns.Add("Visible", GetType(Boolean))
        dt.Columns.Add("Parent", GetType(String))
        dt.Rows.Clear()
        Dim fpath As String = Path.Combine(PlugInManager.AppDataPath, "ToolBoxes\Toolstrips.xml")
        pToolBoxes = EnumToolBars(tForm)
        If Not File.Exists(fpath) Then
            Return
        End If
        dtTools.Rows.Clear()
        ' The rows are read into the columns EnumToolBars has just created, matched by column
        ' name.
        dtTools.ReadXml(fpath)

        For Each ro As DataRow In dtTools.Rows
            'do the wholestuff...
            Dim tstrip As ToolStrip = DirectCast(getControl(ro("Name"), tForm), ToolStrip)
            If tstrip IsNot Nothing Then
                tstrip.Location = New Point(Val(ro("LocX")), Val(ro("LocY")))
                tstrip.Visible = ro("Visible")
                ' The strip's current parent must exist. It moves only when the saved parent name
                ' differs and a control with that name is found.
                If tstrip.Parent.Name <> ro("Parent") Then
                    Dim tparent As Control = getControl(ro("Parent"), tForm)
                    If tparent IsNot Nothing Then
                        tstrip.Parent = tparent
                    End If
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' Depth-first search below Par, which is not tested itself: each child is tested, and if it
    ''' does not match, its subtree is searched before the next sibling. Returns Nothing when no
    ''' control matches. For example, with Panel1 holding ToolStrip1, a search for "ToolStrip1"
    ''' tests Panel1, recurses into it and returns ToolStrip1.
    ''' </summary>
    Private Function getControl(ByVal tname As String, ByVal Par As Control) As Control
        Dim retv As Control = Nothing
        For Each ctrl As Control In Par.Controls
            If ctrl.Name = tname Then
                retv = ctrl
                Exit For
            Else
                Dim t As Control = getControl(tname, ctrl)
                If t IsNot Nothing Then
                    retv = t
                    Exit For
                End If
            End If
        Next
        Return retv
    End Function

    Public Property HostedBtns As Hashtable
        Get
            Return pHostedBtns
        End Get
        Set(ByVal value As Hashtable)
            pHostedBtns = value
        End Set
    End Property

    ''' <summary>
    ''' SaveState reads positions from these strips, not from a fresh walk, so strips added after
    ''' the last load are not saved.
    ''' </summary>
    Public Property ToolBoxes As Dictionary(Of String, ToolStrip)
        Get
            Return pToolBoxes
        End Get
        Set(ByVal value As Dictionary(Of String, ToolStrip))
            pToolBoxes = value
        End Set
    End Property


End Class
