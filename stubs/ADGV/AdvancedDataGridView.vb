' Stand-in for the outside ADGV library (AdvancedDataGridView), which is not served: a DataGridView whose filter and sort go to the bound DataView/BindingSource.
Namespace Global.ADGV

    Public Class AdvancedDataGridView
        Inherits DataGridView

        Private ReadOnly m_ColumnFilters As New Dictionary(Of String, String)
        Private m_LoadedFilter As String = ""

        Public ReadOnly Property FilterString As String
            Get
                Dim parts As New List(Of String)
                If m_LoadedFilter <> "" Then parts.Add(m_LoadedFilter)
                parts.AddRange(m_ColumnFilters.Values)
                If parts.Count = 1 Then Return parts(0)
                Return String.Join(" AND ", parts.Select(Function(p) "(" & p & ")"))
            End Get
        End Property

        Public ReadOnly Property SortString As String
            Get
                Dim dv = BoundView()
                Return If(dv Is Nothing, "", dv.Sort)
            End Get
        End Property

        Public Sub ClearFilter(Optional fireEvent As Boolean = True, Optional column As DataGridViewColumn = Nothing)
            If column Is Nothing Then
                m_ColumnFilters.Clear()
                m_LoadedFilter = ""
            Else
                m_ColumnFilters.Remove(column.DataPropertyName)
            End If
            ApplyFilter()
        End Sub

        Public Sub LoadFilter(filter As String, sort As String)
            m_LoadedFilter = If(filter, "")
            ApplyFilter()
            If BoundView() IsNot Nothing Then BoundView().Sort = If(sort, "")
        End Sub

        Public Sub SetColumnFilter(column As DataGridViewColumn, expression As String)
            If String.IsNullOrEmpty(expression) Then
                m_ColumnFilters.Remove(column.DataPropertyName)
            Else
                m_ColumnFilters(column.DataPropertyName) = expression
            End If
            ApplyFilter()
        End Sub

        Private Function BoundView() As System.Data.DataView
            Dim src As Object = DataSource
            If TypeOf src Is BindingSource Then src = DirectCast(src, BindingSource).List
            If TypeOf src Is System.Data.DataTable Then Return DirectCast(src, System.Data.DataTable).DefaultView
            Return TryCast(src, System.Data.DataView)
        End Function

        Private Sub ApplyFilter()
            If BoundView() IsNot Nothing Then BoundView().RowFilter = FilterString
        End Sub

    End Class

End Namespace
