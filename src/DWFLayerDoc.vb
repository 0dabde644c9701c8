' A form lists layers by name with an "Ein"/"Aus" state column, and each row's Tag holds the layer
' object whose Visible property the form sets. FillDWFLayerList builds the rows. Item activation,
' the context menu and SetLayerVisible then change the row text and the layer's Visible together,
' and the two handlers also force a redraw of the current graph document. Clicking a column header
' re-sorts through the nested comparer. A user close only hides the form, so the instance and its
' rows survive.
Imports WeifenLuo.WinFormsUI.Docking

Public Class DWFLayerDoc

    ''' <summary>
    ''' Holds each layer name added by FillDWFLayerList once, and is emptied together with the rows
    ''' when Clear is True.
    ''' </summary>
    Private m_DWFLayer As New System.Collections.Specialized.StringCollection
    ''' <summary>
    ''' The value -1 matches no column, so the first header click on any column sorts ascending.
    ''' </summary>
    Private m_SortColumnIndex As Integer = -1



    Public Sub New()

        InitializeComponent()

        HelpProvider1.HelpNamespace = PlugInLib.PlugInManager.OnlineHelpURL & "dwf-layer/dwf-layer"
        Me.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.DWFLayer_32)
    End Sub

#Region " Properties "

    Public ReadOnly Property DWFLayerList() As System.Collections.Specialized.StringCollection
        Get
            Return m_DWFLayer
        End Get
    End Property

    ''' <summary>
    ''' These are the live rows, not a copy, and each row's Tag is a layer object.
    ''' </summary>
    Public ReadOnly Property DWFLayerListCollection() As System.Windows.Forms.ListView.ListViewItemCollection
        Get
            Return lstDWFLayers.Items
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Layers is late-bound. It must expose Count, and each element must expose name and Visible.
    ''' </summary>
    Public Sub FillDWFLayerList(ByVal Layers As Object, Optional ByVal Clear As Boolean = True)

        Dim Layer As Object
        Dim item As ListViewItem

        Me.SuspendLayout()
        If Clear Then
            Me.lstDWFLayers.Items.Clear()
            Me.m_DWFLayer.Clear()
        End If

        If Layers IsNot Nothing Then
            ' The loop is skipped when the row count already equals Layers.Count. For example, a
            ' second call with Clear False and the same 5 layers leaves the rows and their states
            ' untouched.
            If Me.lstDWFLayers.Items.Count <> Layers.Count Then
                Me.lstDWFLayers.Sorting = SortOrder.Ascending
                For Each Layer In Layers
                    ' Rows are keyed by layer name, so a layer whose name already has a row
                    ' updates that row, and its name is added to m_DWFLayer only once.
                    If Me.lstDWFLayers.Items.ContainsKey(Layer.name) Then
                        item = Me.lstDWFLayers.Items.Item(Layer.name)
                        item.SubItems(1).Text = IIf(Layer.Visible, "Ein", "Aus")
                    Else
                        item = Me.lstDWFLayers.Items.Add(Layer.name, Layer.name, "")
                        item.SubItems.Add(IIf(Layer.Visible, "Ein", "Aus"))
                    End If
                    item.Tag = Layer
                    If Not Me.m_DWFLayer.Contains(Layer.name) Then Me.m_DWFLayer.Add(Layer.name)
                Next Layer
            End If
        End If
        Me.lstDWFLayers.Sort()
        Me.ResumeLayout(False)
    End Sub

#End Region

#Region " Events "

#Region " Form Methods "
    ''' <summary>
    ''' Only the first selected row is toggled. The text is lowercased so that "Ein" and "ein" both
    ''' count as on.
    ''' </summary>
    Private Sub lstDWFLayers_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDWFLayers.ItemActivate

        Dim item As ListViewItem

        If Me.lstDWFLayers.SelectedItems.Count > 0 Then
            item = Me.lstDWFLayers.SelectedItems(0)

            If item.SubItems(1).Text.ToLower = "ein" Then
                item.SubItems(1).Text = "Aus"
                item.Tag.Visible = False
            Else
                item.SubItems(1).Text = "Ein"
                item.Tag.Visible = True
            End If
            ' The redraw makes the drawing show the changed visibility.
            XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ForceRedraw()
        End If
    End Sub


    Private Sub DWFLayerDoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close is cancelled and turned into a hide; other close reasons close the
        ' form normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub


    Private Sub mnuTabClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTabClose.Click
        Me.Hide()
    End Sub


    Private Sub cmnuList_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuList.ItemClicked
        Dim item As ListViewItem

        ' Only menu items whose name starts with "mnulayer", in any case, are handled. The clicked
        ' item's Tag carries the visibility: 0 means off, and any other value means on.
        If e.ClickedItem.Name.ToLower Like "mnulayer*" Then
            For Each item In Me.lstDWFLayers.SelectedItems
                item.Tag.Visible = e.ClickedItem.Tag
                item.SubItems(1).Text = IIf(e.ClickedItem.Tag = 0, "Aus", "Ein")
            Next
            XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.ForceRedraw()
        End If
    End Sub

#End Region


    ''' <summary>
    ''' The row is found by its key, the layer name, so unknown names do nothing. Errors are
    ''' swallowed, and unlike the menu handlers this method forces no redraw.
    ''' </summary>
    Public Sub SetLayerVisible(ByVal Name As String, ByVal Visible As Boolean)
        Dim item As ListViewItem

        Try
            If lstDWFLayers.Items.ContainsKey(Name) Then
                item = lstDWFLayers.Items.Item(Name)
                item.SubItems(1).Text = IIf(Visible = False, "Aus", "Ein")
                item.Tag.Visible = Visible
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clicking the same column again flips the order, while a new column starts ascending. For
    ''' example, clicking column 0 twice sorts ascending and then descending. The comparer receives
    ''' the resulting order.
    ''' </summary>
    Private Sub lstDWFLayers_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lstDWFLayers.ColumnClick
        Try
            If (e.Column <> m_SortColumnIndex) Then
                m_SortColumnIndex = e.Column
                Me.lstDWFLayers.Sorting = System.Windows.Forms.SortOrder.Ascending
            Else
                If (Me.lstDWFLayers.Sorting = System.Windows.Forms.SortOrder.Ascending) Then
                    Me.lstDWFLayers.Sorting = System.Windows.Forms.SortOrder.Descending
                Else
                    Me.lstDWFLayers.Sorting = System.Windows.Forms.SortOrder.Ascending
                End If
            End If


            ' Call the sort method to manually sort.
            Me.lstDWFLayers.Sort()
            ' Set the ListViewItemSorter property to a new ListViewItemComparer
            ' object to sort the items in the ListView.
            Me.lstDWFLayers.ListViewItemSorter = New DWFLayerDoc.ListViewItemComparer(e.Column, _
                 Me.lstDWFLayers.Sorting)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Orders rows by the text of one column using String.Compare and reverses the result for
    ''' descending.
    ''' </summary>
    Public Class ListViewItemComparer
        Implements System.Collections.IComparer
        Private col As Integer
        Private order As SortOrder
        Public Sub New()
            col = 0
            order = Windows.Forms.SortOrder.Ascending
        End Sub
        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            col = column
            Me.order = order
        End Sub
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
            Implements System.Collections.IComparer.Compare
            ' -1 remains the result when either object is not a ListViewItem or has fewer than 2
            ' subitems. Such pairs count as less, or as greater once reversed.
            Dim returnVal As Integer = -1
            If TypeOf x Is ListViewItem AndAlso TypeOf y Is ListViewItem Then

                ' The rows built in this form always have 2 subitems, name and state, so both pass
                ' this check.
                If CType(x, ListViewItem).SubItems.Count > 1 AndAlso CType(y, ListViewItem).SubItems.Count > 1 Then

                    returnVal = String.Compare(CType(x, ListViewItem). _
                        SubItems(col).Text, _
                        CType(y, ListViewItem).SubItems(col).Text)
                End If
            End If

            ' Reverse object value if the order is descending.
            If (order = SortOrder.Descending) Then
                ' For example, "A" against "B" gives -1 ascending and 1 descending.
                returnVal *= -1
            End If
            Return returnVal
        End Function
    End Class


#End Region

End Class
