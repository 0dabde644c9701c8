Imports System.ComponentModel
Imports System.Globalization
Imports System.Xml.Serialization

''' <summary>
''' A grid over a DataTable with a category tree that shows and hides columns. A column's category is its
''' ExtendedProperties("Category"), else DefaultCategoryName. The grid menu filters by the current cell's value
''' and groups by the current column; a grouped table maps each of its rows (ExtendedProperties) to the list of
''' source DataRowViews in the group.
''' </summary>
Public Class DataVisualizer
    Inherits UserControl

    Public Class SerializeableDataVisualizer
        Public Property Thema As String
        Public Property FilterString As String
        Public Property SortString As String
        Public Property GroupColumn As String
        Public Property Columns As New List(Of ColumnLayout)

        Public Class ColumnLayout
            <XmlAttribute> Public Property Name As String
            <XmlAttribute> Public Property Visible As Boolean
            <XmlAttribute> Public Property Width As Integer
            <XmlAttribute> Public Property DisplayIndex As Integer
        End Class
    End Class

    Private Const CountColumnName As String = "Anzahl"

    Public Event DataChanged(sender As Object, e As DataGridViewCellEventArgs)
    Public Event MainGridOpening(sender As Object, e As CancelEventArgs)

    Private WithEvents m_Grid As New ADGV.AdvancedDataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False}
    Private WithEvents m_Tree As New TreeView With {.Dock = DockStyle.Fill, .CheckBoxes = True}
    Private WithEvents m_Menu As New ContextMenuStrip
    Private ReadOnly m_EditableColumnNames As New List(Of String)
    Private m_Table As DataTable
    Private m_GroupColumn As String
    Private m_ShowEmptyColumns As Boolean = True
    Private m_IsReadOnly As Boolean
    Private m_UpdatingTree As Boolean
    Private ReadOnly mnuFilterValue As New ToolStripMenuItem("Nach Zellwert filtern")
    Private ReadOnly mnuClearColumnFilter As New ToolStripMenuItem("Filter der Spalte entfernen")
    Private ReadOnly mnuClearFilter As New ToolStripMenuItem("Alle Filter entfernen")
    Private ReadOnly mnuGroup As New ToolStripMenuItem("Nach Spalte gruppieren")
    Private ReadOnly mnuUngroup As New ToolStripMenuItem("Gruppierung aufheben")

    Public Sub New()
        Dim split As New SplitContainer With {.Size = New Size(800, 400), .FixedPanel = FixedPanel.Panel1}
        split.SplitterDistance = 200
        split.Dock = DockStyle.Fill
        split.Panel1.Controls.Add(m_Tree)
        split.Panel2.Controls.Add(m_Grid)
        Controls.Add(split)
        m_Menu.Items.AddRange({mnuFilterValue, mnuClearColumnFilter, mnuClearFilter, New ToolStripSeparator, mnuGroup, mnuUngroup})
        For Each item In {mnuFilterValue, mnuClearColumnFilter, mnuClearFilter, mnuGroup, mnuUngroup}
            AddHandler item.Click, AddressOf MenuItem_Click
        Next
        m_Grid.ContextMenuStrip = m_Menu
    End Sub

    Public Property DefaultCategoryName As String = "Allgemein"

    ''' <summary>Whether the columns of a category other than DefaultCategoryName, and columns a loaded layout does not know, are shown.</summary>
    Public Property NewColumnVisibility As Boolean

    Public ReadOnly Property MainGrid As ADGV.AdvancedDataGridView
        Get
            Return m_Grid
        End Get
    End Property

    Public ReadOnly Property MainGridMenu As ContextMenuStrip
        Get
            Return m_Menu
        End Get
    End Property

    Public ReadOnly Property CategoryTree As TreeView
        Get
            Return m_Tree
        End Get
    End Property

    ''' <summary>Columns the user may edit while IsReadOnly is False.</summary>
    Public ReadOnly Property EditableColumnNames As List(Of String)
        Get
            Return m_EditableColumnNames
        End Get
    End Property

    Public ReadOnly Property IsGrouped As Boolean
        Get
            Return m_GroupColumn IsNot Nothing
        End Get
    End Property

    Public Property DataSource As Object
        Get
            Return m_Table
        End Get
        Set(value As Object)
            m_Table = TryCast(value, DataTable)
            m_GroupColumn = Nothing
            BuildCategoryTree()
            Bind(m_Table)
        End Set
    End Property

    Public Property ShowEmptyColumns As Boolean
        Get
            Return m_ShowEmptyColumns
        End Get
        Set(value As Boolean)
            m_ShowEmptyColumns = value
            ApplyColumnState()
        End Set
    End Property

    ''' <summary>Setting it (also to the same value) reapplies EditableColumnNames.</summary>
    Public Property IsReadOnly As Boolean
        Get
            Return m_IsReadOnly
        End Get
        Set(value As Boolean)
            m_IsReadOnly = value
            ApplyColumnState()
        End Set
    End Property

    Private Sub Bind(table As DataTable)
        m_Grid.DataSource = If(table Is Nothing, Nothing, New BindingSource With {.DataSource = table})
        m_Grid.ClearFilter(False)
        ApplyColumnState()
    End Sub

    Private Sub BuildCategoryTree()
        m_UpdatingTree = True
        m_Tree.Nodes.Clear()
        If m_Table IsNot Nothing Then
            For Each col As DataColumn In m_Table.Columns
                Dim category = CStr(If(col.ExtendedProperties("Category"), ""))
                If category = "" Then category = DefaultCategoryName
                Dim root = m_Tree.Nodes(category)
                If root Is Nothing Then
                    root = m_Tree.Nodes.Add(category, category)
                    root.Checked = category = DefaultCategoryName OrElse NewColumnVisibility
                End If
                root.Nodes.Add(col.ColumnName, col.Caption).Checked = root.Checked
            Next
        End If
        m_UpdatingTree = False
    End Sub

    Private Function ColumnNode(name As String) As TreeNode
        Return m_Tree.Nodes.Cast(Of TreeNode).SelectMany(Function(r) r.Nodes.Cast(Of TreeNode)).FirstOrDefault(Function(n) n.Name = name)
    End Function

    Private Function BoundTable() As DataTable
        Dim bs = TryCast(m_Grid.DataSource, BindingSource)
        Return If(bs Is Nothing, Nothing, TryCast(bs.DataSource, DataTable))
    End Function

    Private Shared Function IsEmptyColumn(table As DataTable, name As String) As Boolean
        Dim index = table.Columns.IndexOf(name)
        If index < 0 Then Return False
        Return table.Rows.Cast(Of DataRow).All(Function(r) r.RowState = DataRowState.Deleted OrElse IsDBNull(r(index)) OrElse r(index).ToString().Trim() = "")
    End Function

    Private Sub ApplyColumnState()
        Dim table = BoundTable()
        If table Is Nothing Then Return
        For Each gc As DataGridViewColumn In m_Grid.Columns
            Dim name = gc.DataPropertyName
            Dim node = ColumnNode(name)
            Dim visible = node Is Nothing OrElse node.Checked OrElse name = m_GroupColumn
            If Not m_ShowEmptyColumns AndAlso IsEmptyColumn(table, name) Then visible = False
            If gc.Visible <> visible Then gc.Visible = visible
            gc.ReadOnly = m_IsReadOnly OrElse IsGrouped OrElse Not m_EditableColumnNames.Contains(name) OrElse
                (table.Columns.Contains(name) AndAlso table.Columns(name).ReadOnly)
        Next
    End Sub

    Private Sub m_Grid_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles m_Grid.DataBindingComplete
        ApplyColumnState()
    End Sub

    Private Sub m_Tree_AfterCheck(sender As Object, e As TreeViewEventArgs) Handles m_Tree.AfterCheck
        If m_UpdatingTree Then Return
        m_UpdatingTree = True
        For Each child As TreeNode In e.Node.Nodes
            child.Checked = e.Node.Checked
        Next
        m_UpdatingTree = False
        ApplyColumnState()
    End Sub

    Private Sub m_Grid_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles m_Grid.CellValueChanged
        If e.RowIndex < 0 OrElse IsGrouped Then Return
        Dim drv = TryCast(m_Grid.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If drv Is Nothing OrElse Not IsHandleCreated Then
            RaiseEvent DataChanged(Me, e)
            Return
        End If
        ' Raised once the grid has finished the edit, at the row's index after committing it.
        BeginInvoke(New MethodInvoker(
            Sub()
                Dim bs = TryCast(m_Grid.DataSource, BindingSource)
                If bs IsNot Nothing Then bs.EndEdit()
                Dim row = m_Grid.Rows.Cast(Of DataGridViewRow).FirstOrDefault(Function(r) TypeOf r.DataBoundItem Is DataRowView AndAlso DirectCast(r.DataBoundItem, DataRowView).Row Is drv.Row)
                If row IsNot Nothing Then RaiseEvent DataChanged(Me, New DataGridViewCellEventArgs(e.ColumnIndex, row.Index))
            End Sub))
    End Sub

    Private Sub m_Menu_Opening(sender As Object, e As CancelEventArgs) Handles m_Menu.Opening
        Dim hasCell = m_Grid.CurrentCell IsNot Nothing
        mnuFilterValue.Enabled = hasCell
        mnuClearColumnFilter.Enabled = hasCell
        mnuClearFilter.Enabled = m_Grid.FilterString <> ""
        mnuGroup.Enabled = hasCell AndAlso Not IsGrouped
        mnuUngroup.Enabled = IsGrouped
        RaiseEvent MainGridOpening(Me, e)
    End Sub

    Private Sub MenuItem_Click(sender As Object, e As EventArgs)
        Dim cell = m_Grid.CurrentCell
        If sender Is mnuFilterValue AndAlso cell IsNot Nothing Then
            m_Grid.SetColumnFilter(cell.OwningColumn, FilterExpression(cell.OwningColumn.DataPropertyName, cell.Value))
        ElseIf sender Is mnuClearColumnFilter AndAlso cell IsNot Nothing Then
            m_Grid.ClearFilter(True, cell.OwningColumn)
        ElseIf sender Is mnuClearFilter Then
            m_Grid.ClearFilter(True)
        ElseIf sender Is mnuGroup AndAlso cell IsNot Nothing Then
            GroupBy(cell.OwningColumn.DataPropertyName)
        ElseIf sender Is mnuUngroup Then
            m_GroupColumn = Nothing
            Bind(m_Table)
        End If
    End Sub

    Private Shared Function FilterExpression(column As String, value As Object) As String
        Dim name = "[" & column.Replace("\", "\\").Replace("]", "\]") & "]"
        If value Is Nothing OrElse IsDBNull(value) Then Return name & " IS NULL"
        Select Case Type.GetTypeCode(value.GetType())
            Case TypeCode.String, TypeCode.Char
                Return name & " = '" & value.ToString().Replace("'", "''") & "'"
            Case TypeCode.DateTime
                Return name & " = #" & CDate(value).ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) & "#"
            Case TypeCode.Boolean
                Return name & " = " & If(CBool(value), "true", "false")
            Case TypeCode.Object
                Return "Convert(" & name & ", 'System.String') = '" & value.ToString().Replace("'", "''") & "'"
            Case Else
                Return name & " = " & Convert.ToString(value, CultureInfo.InvariantCulture)
        End Select
    End Function

    Private Sub GroupBy(column As String)
        If m_Table Is Nothing OrElse Not m_Table.Columns.Contains(column) Then Return
        Dim grouped As New DataTable(m_Table.TableName)
        grouped.Columns.Add(column, m_Table.Columns(column).DataType)
        grouped.Columns.Add(If(column = CountColumnName, CountColumnName & "_", CountColumnName), GetType(Integer))
        Dim groups As New Dictionary(Of Object, DataRow)
        For Each drv As DataRowView In New DataView(m_Table)
            Dim key = drv(column)
            Dim row As DataRow = Nothing
            If Not groups.TryGetValue(key, row) Then
                row = grouped.Rows.Add(key, 0)
                groups.Add(key, row)
                grouped.ExtendedProperties(row) = New List(Of DataRowView)
            End If
            DirectCast(grouped.ExtendedProperties(row), List(Of DataRowView)).Add(drv)
            row(1) = CInt(row(1)) + 1
        Next
        grouped.AcceptChanges()
        m_GroupColumn = column
        Bind(grouped)
    End Sub

    ''' <summary>Applies the grouping, column widths, order and shown columns of a saved layout (not its filter and sort).</summary>
    Public Sub LoadNewLayout(layout As SerializeableDataVisualizer)
        If layout Is Nothing OrElse m_Table Is Nothing Then Return
        m_GroupColumn = Nothing
        If Not String.IsNullOrEmpty(layout.GroupColumn) AndAlso m_Table.Columns.Contains(layout.GroupColumn) Then
            GroupBy(layout.GroupColumn)
        Else
            Bind(m_Table)
        End If
        m_UpdatingTree = True
        For Each root As TreeNode In m_Tree.Nodes
            For Each child As TreeNode In root.Nodes
                Dim saved = layout.Columns.FirstOrDefault(Function(c) c.Name = child.Name)
                child.Checked = If(saved Is Nothing, NewColumnVisibility, saved.Visible)
            Next
            root.Checked = root.Nodes.Cast(Of TreeNode).Any(Function(n) n.Checked)
        Next
        m_UpdatingTree = False
        For Each saved In layout.Columns.OrderBy(Function(c) c.DisplayIndex)
            Dim gc = m_Grid.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) c.DataPropertyName = saved.Name)
            If gc Is Nothing Then Continue For
            If saved.Width > 0 Then gc.Width = saved.Width
            If saved.DisplayIndex >= 0 Then gc.DisplayIndex = Math.Min(saved.DisplayIndex, m_Grid.Columns.Count - 1)
        Next
        ApplyColumnState()
    End Sub

    Public Function GetSerializeableDV() As SerializeableDataVisualizer
        Dim result As New SerializeableDataVisualizer With {.Thema = If(m_Table Is Nothing, "", m_Table.TableName),
            .FilterString = m_Grid.FilterString, .SortString = m_Grid.SortString, .GroupColumn = m_GroupColumn}
        For Each root As TreeNode In m_Tree.Nodes
            For Each child As TreeNode In root.Nodes
                Dim gc = m_Grid.Columns.Cast(Of DataGridViewColumn).FirstOrDefault(Function(c) c.DataPropertyName = child.Name)
                result.Columns.Add(New SerializeableDataVisualizer.ColumnLayout With {.Name = child.Name, .Visible = child.Checked,
                    .Width = If(gc Is Nothing, 0, gc.Width), .DisplayIndex = If(gc Is Nothing, -1, gc.DisplayIndex)})
            Next
        Next
        Return result
    End Function

End Class
