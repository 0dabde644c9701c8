' Builds a report window over the graph nodes of the current drawing that carry a theme. Choosing
' a theme and optional category leads to QueryData, which rebuilds a DataTable with one row per
' matching node, keyed by the node's element name in a GID column, and binds it to the main grid.
' A second grid mirrors the main grid's columns: its first row picks an aggregate per column and
' its second row shows the result. Edits in the main grid are written back to the node's theme
' field values. A context menu ANDs conditions into a DataView filter, and the section tree
' toggles column visibility in both grids.
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIOCollections
Imports System.Windows.Forms
Imports System.Reflection

Public Class FThemeReport

#Region "Declarations"
    ''' <summary>
    ''' Document whose graph objects QueryData enumerates; Load only sets up the controls when it
    ''' has been assigned, though the theme lists themselves are read from XMLDoc.MainXMLDoc and
    ''' XMLDoc.CurrentXMLDoc.
    ''' </summary>
    Dim pXMLDoc As XMLDocument.XMLDoc
    ''' <summary>
    ''' Table rebuilt by each QueryData call: GID first, then one string column per shown theme
    ''' field, then one per report property not yet present; BuildAggTemplate clones its schema for
    ''' the aggregate grid.
    ''' </summary>
    Dim dtNodes As New DataTable
    ''' <summary>
    ''' Theme field values per node, stored under the element name that also fills GID;
    ''' dgTheme_CellEndEdit writes back only for rows found here.
    ''' </summary>
    Dim pFieldValuesArr As TORTERIOHashArrayList
    ''' <summary>
    ''' True while the theme handler fills the category combo with its placeholder, so the category
    ''' handler does not run a second query for that selection.
    ''' </summary>
    Dim pDropEvent As Boolean = False
    ''' <summary>
    ''' Unfiltered table from the last query; every filter builds a DataView over it, and removing
    ''' the filter rebinds it directly.
    ''' </summary>
    Dim pCurrData As DataTable
    ''' <summary>
    ''' RowFilter expression built so far; conditions are joined with AND, and empty means the grid
    ''' shows pCurrData unfiltered.
    ''' </summary>
    Dim pFilter As String = ""
    ''' <summary>
    ''' Row of the cell the context menu was opened on, or -1 when it was opened on a header.
    ''' </summary>
    Dim pFilterRow As Integer = -1
    ''' <summary>
    ''' Grid column names that took part in the current filter; their cells are painted yellow after
    ''' each filter step.
    ''' </summary>
    Dim pFilterCols As New Specialized.StringCollection
    ''' <summary>
    ''' Theme name to preselect on load; when not blank it wins over the theme of the selected
    ''' object.
    ''' </summary>
    Public ShowTheme As String = ""
    Dim pSections As New Dictionary(Of String, List(Of DataColumn))
#End Region

#Region "Form Events"

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' F1 help for this form opens the report page below the plug-in manager's online help
        ' base.
        HelpProvider1.HelpNamespace = PlugInLib.PlugInManager.OnlineHelpURL & "Themenbericht/Themenbericht"
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub


    Private Sub FThemeReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Keeps the window's on-top state in line with the menu check, also on each reload.
            Me.TopMost = mnuOnTop.Checked
            ' The section tree starts hidden; mnuShowSections_Click opens it.
            splNav.Panel1Collapsed = True

            If Not pXMLDoc Is Nothing Then
                With dgTheme
                    ' Data Property
                    .AutoGenerateColumns = False
                End With

                With dgAgg
                    .AutoGenerateColumns = False
                End With

                With trvSections
                    ' Category and property nodes in the section tree are kept ordered by their
                    ' text.
                    .TreeViewNodeSorter = New NodeSorter
                End With

                With cmbThemes
                    .Enabled = True
                    .Text = ""
                    .ResetText()
                    .Items.Clear()

                End With

                ' Old columns go before the combo is refilled, since selecting a theme below runs
                ' QueryData again and rebuilds them.
                dgTheme.Columns.Clear()
                dgAgg.Columns.Clear()
                dtNodes = Nothing

                ' Without any theme in the main document there is nothing to report, so the window
                ' hides after the message.
                If XMLDoc.MainXMLDoc.Themes Is Nothing OrElse XMLDoc.MainXMLDoc.Themes.Count = 0 Then
                    MsgBox("Es sind noch keine Themen definiert. Bevor Sie Themenberichte ausführen erstellen Sie bitte zumindest 1 Thema!", MsgBoxStyle.OkOnly, "Keine Themen definiert")
                    Me.Hide()
                Else
                    ' Opening with objects selected and no requested theme starts in show-selected
                    ' mode, so only those nodes become rows.
                    If Not XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects Is Nothing AndAlso XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 AndAlso Me.ShowTheme = "" Then
                        mnuShowSelected.Checked = True
                    End If
                    ' Lists only themes that at least one graph object uses, not every defined
                    ' theme.
                    FillThemeCombo()

                    ' A placeholder item keeps the combo readable; with both grids disabled the
                    ' form stays empty.
                    If cmbThemes.Items.Count = 0 Then
                        cmbThemes.Items.Add("keine Themen gefunden!")
                        cmbThemes.SelectedIndex = 0
                        cmbThemes.Enabled = False
                        dgTheme.Enabled = False
                        dgAgg.Enabled = False
                    Else
                        dgTheme.Enabled = True
                        dgAgg.Enabled = True
                        ' Setting SelectedIndex fires cmbThemes_SelectedIndexChanged, which fills
                        ' the categories and selects "Keine", whose handler then runs QueryData
                        ' with all theme fields; otherwise the theme of the first selected object
                        ' is chosen by text.
                        If XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects Is Nothing OrElse _
                            XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count = 0 OrElse _
                            XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0).AttachedObjects.theme Is Nothing Then
                            cmbThemes.SelectedIndex = 0
                        Else
                            cmbThemes.Text = XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0).AttachedObjects.theme.themename
                        End If
                      
                        ' An explicit ShowTheme is applied last, so it replaces whatever the
                        ' selection chose.
                        If ShowTheme.Trim.Length > 0 Then
                            cmbThemes.Text = ShowTheme
                        End If
                    End If
                End If

            End If
            ' Load runs again from DrawingChanged and SelectionChanged; removing before adding
            ' keeps the handler attached once.
            RemoveHandler tstxtFilter.LostFocus, AddressOf FilterTextChanged
            AddHandler tstxtFilter.LostFocus, AddressOf FilterTextChanged
        Catch ex As Exception

        End Try
    End Sub

    Public Property CurrentXMLDoc() As XMLDocument.XMLDoc
        Get
            Return pXMLDoc
        End Get
        Set(ByVal value As XMLDocument.XMLDoc)
            pXMLDoc = value
        End Set
    End Property

    ''' <summary>
    ''' Reloads the form for another document while keeping the user's theme and category when the
    ''' new lists still contain them.
    ''' </summary>
    Public Sub DrawingChanged(ByVal doc As XMLDoc)
        Try
            Dim OldTheme As String
            Dim OldCategory As String

            ' Unset, the strings stay Nothing, which VB compares equal to String.Empty, so the
            ' restore loops below are skipped.
            If cmbThemes.Enabled AndAlso cmbThemes.Text <> String.Empty Then OldTheme = cmbThemes.Text
            If cmbCategories.Enabled AndAlso cmbCategories.Text <> String.Empty Then OldCategory = cmbCategories.Text

            Me.pXMLDoc = doc
            ' Full reload: the theme combo is refilled and the first or selected theme is queried
            ' before the old choice is restored.
            FThemeReport_Load(Me, EventArgs.Empty)

            If OldTheme <> String.Empty Then
                ' Match ignores case; setting SelectedIndex fires the combo's handler and queries
                ' again with the restored theme.
                For i As Integer = 0 To cmbThemes.Items.Count - 1
                    If cmbThemes.GetItemText(cmbThemes.Items(i)).ToLower = OldTheme.ToLower Then
                        cmbThemes.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

            ' Restoring the category also fires its handler, so the grid ends up showing the old
            ' theme and category.
            If OldCategory <> String.Empty Then
                For i As Integer = 0 To cmbCategories.Items.Count - 1
                    If cmbCategories.GetItemText(cmbCategories.Items(i)).ToLower = OldCategory.ToLower Then
                        cmbCategories.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selection changes matter only in show-selected mode; then the whole setup reruns and the
    ''' theme of the newly selected object is preselected.
    ''' </summary>
    Public Sub SelectionChanged()
        If mnuShowSelected.Checked Then
            FThemeReport_Load(Nothing, Nothing)
        End If
    End Sub

#End Region

#Region "Funktions"

    ''' <summary>
    ''' Walks every graph object and collects the theme names attached to them; the SortedList keys
    ''' give each name once in sorted order, e.g. nodes with themes B, A, B yield A then B. Items
    ''' are only added, so callers clear the combo first.
    ''' </summary>
    Private Sub FillThemeCombo()
        Dim cThemes As New SortedList(Of String, Integer)

        If Not XMLDoc.CurrentXMLDoc Is Nothing AndAlso Not XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
            For Each gNode As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                If Not gNode.AttachedObjects Is Nothing AndAlso _
                        Not CType(gNode.AttachedObjects, XMLStructure.TORTERIOGraphNode).Theme Is Nothing Then
                    Dim ThemeName As String = CType(gNode.AttachedObjects, XMLStructure.TORTERIOGraphNode).Theme.ThemeName
                    If Not cThemes.ContainsKey(ThemeName) Then
                        cThemes.Add(ThemeName, 1)
                    Else
                        cThemes(ThemeName) += 1
                    End If
                End If
            Next

        End If

        For Each key As String In cThemes.Keys
            cmbThemes.Items.Add(key)
        Next

    End Sub

    Private Sub cmbThemes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbThemes.SelectedIndexChanged
        ' The placeholder text "keine Themen gefunden!" finds no theme, so tm is Nothing and
        ' QueryData below returns without building anything.
        Dim tm As TORTERIOTheme = XMLDoc.MainXMLDoc.Themes.Item(cmbThemes.Text)

        cmbCategories.Items.Clear()

        If Not tm Is Nothing AndAlso Not tm.Categories Is Nothing AndAlso tm.Categories.Count > 0 Then
            cmbCategories.Enabled = True
            ' "Keine" stays at index 0 and means all theme fields; selecting it fires the category
            ' handler, which runs the query.
            cmbCategories.Items.Add("Keine")
            For Each Category As TORTERIOCategory In tm.Categories
                cmbCategories.Items.Add(Category.Name)
            Next
            cmbCategories.SelectedIndex = 0

        Else
            'kein Categorien
            pDropEvent = True
            cmbCategories.Items.Add("keine Kategorien vorhanden!")
            cmbCategories.SelectedIndex = 0
            cmbCategories.Enabled = False
            QueryData(tm, New TORTERIOCategory("keine", "keine"))
            pDropEvent = False
        End If
    End Sub

    Private Sub cmbCategories_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCategories.SelectedIndexChanged
        ' Skips the selection change made while the theme handler sets up its placeholder.
        If pDropEvent Then Exit Sub

        Dim tm As TORTERIOTheme = XMLDoc.MainXMLDoc.Themes.Item(cmbThemes.Text)
        Dim CNode As TORTERIOCategory = XMLDoc.MainXMLDoc.Themes.Item(tm.ThemeName).Categories.Item(cmbCategories.Text)
        ' Both "Keine" and the placeholder text start with "keine" and match no real category, so
        ' they map to the synthetic category that QueryData reads as all fields.
        If CNode Is Nothing AndAlso cmbCategories.Text.Substring(0, 5).ToLower = "keine" Then                    ' Wegen der Biblioteke musste ich den Namen zusammensetzen 
            CNode = New TORTERIOCategory("keine", "keine")
        End If

        QueryData(tm, CNode)
    End Sub

    ''' <summary>
    ''' Rebuilds columns and rows for one theme. Every shown theme field adds one main column, one
    ''' aggregate column and one table column in the same order, and each report property later adds
    ''' one of each too. Because of this pairing, column width sync can match the two grids by
    ''' index.
    ''' </summary>
    Private Sub QueryData(ByRef Theme As TORTERIOTheme, ByRef Category As TORTERIOCategory)
        If Not Theme Is Nothing Then

            ' Everything from the previous query is dropped, including section nodes and stored
            ' field values, before the new schema is built.
            dgTheme.Columns.Clear()
            dgAgg.Columns.Clear()

            dtNodes = New DataTable
            dtNodes.Columns.Clear()
            dtNodes.Rows.Clear()
            trvSections.Nodes.Clear()

            pFieldValuesArr = New TORTERIOHashArrayList

            ' GID holds the graph element name; it has no grid column and is how edits and field
            ' values are traced back to a node.
            Dim c As New DataColumn
            c.ColumnName = "GID"
            c.DataType = GetType(String)
            dtNodes.Columns.Add(c)

            For Each Row As DataRow In Theme.FieldTable.Rows

                If Not Category Is Nothing Then

                    ' With a real category only fields listed in its ReleatedFields are shown; the
                    ' synthetic "keine" category lets every field through.
                    If Not Category.ReleatedFields.Item(Row.Item(TORTERIOTheme.ThemeFieldCols.Name)) Is Nothing OrElse Category.Name = "keine" Then

                        ' Suggestion fields become combo columns whose choices come from the
                        ' default value split on ';', e.g. "a;b;c" gives three items.
                        If Row.Item(TORTERIOTheme.ThemeFieldCols.TypeInt).ToString = TORTERIOTheme.ThemeFieldDataTyp.SuggestionField Then
                            'Add a combo
                            Dim myCombo As New DataGridViewComboBoxColumn
                            With myCombo
                                .Name = Row.Item(TORTERIOTheme.ThemeFieldCols.Name).ToString
                                .HeaderText = myCombo.Name
                                .DataPropertyName = myCombo.Name

                                ' The aggregate column is added here, before the main column,
                                ' while the text branch adds it after; both add one of each, so
                                ' the indices stay paired.
                                AddAggCol(myCombo.Name, Row.Item(TORTERIOTheme.ThemeFieldCols.Format).ToString)

                                'Und die Standardwerte eintrage
                                If Row.Item(TORTERIOTheme.ThemeFieldCols.StdValue).ToString.Length > 0 Then
                                    Dim arr() As String = Row.Item(TORTERIOTheme.ThemeFieldCols.StdValue).ToString.Split(";")
                                    For i As Integer = 0 To arr.Length - 1
                                        myCombo.Items.Add(arr(i))
                                    Next
                                End If


                                dgTheme.Columns.Add(myCombo)
                            End With
                            ' The table column carries the field name so the grid column's
                            ' DataPropertyName binds to it.
                            dtNodes.Columns.Add(Row.Item(TORTERIOTheme.ThemeFieldCols.Name).ToString).DataType = GetType(String)

                            ' A missing read-only flag is written back into the theme's field
                            ' table as False before it is used.
                            If IsDBNull(Row.Item(TORTERIOTheme.ThemeFieldCols.ReadOnlyF)) Then Row.Item(TORTERIOTheme.ThemeFieldCols.ReadOnlyF) = False
                            myCombo.ReadOnly = Row.Item(TORTERIOTheme.ThemeFieldCols.ReadOnlyF)

                        Else
                            Dim myTextBox As New DataGridViewTextBoxColumn
                            With myTextBox
                                .Name = Row.Item(TORTERIOTheme.ThemeFieldCols.Name).ToString
                                .HeaderText = myTextBox.Name
                                .DataPropertyName = myTextBox.Name
                                dgTheme.Columns.Add(myTextBox)
                                ' Text fields get their aggregate column right after the main
                                ' column, with the field's format string.
                                AddAggCol(myTextBox.Name, Row.Item(TORTERIOTheme.ThemeFieldCols.Format).ToString)
                            End With
                            dtNodes.Columns.Add(Row.Item(TORTERIOTheme.ThemeFieldCols.Name).ToString).DataType = GetType(String)

                            If IsDBNull(Row.Item(TORTERIOTheme.ThemeFieldCols.ReadOnlyF)) Then Row.Item(TORTERIOTheme.ThemeFieldCols.ReadOnlyF) = False
                            myTextBox.ReadOnly = Row.Item(TORTERIOTheme.ThemeFieldCols.ReadOnlyF)
                        End If

                    End If
                End If
            Next

            ' Each graph object with an element becomes a row when its theme has this theme's name
            ' and, in show-selected mode, its element is selected; And/Or here evaluate both
            ' sides.
            Dim NodeDetail As TORTERIOTypeDescriptor
            For Each n As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In pXMLDoc.GraphDoc.GraphObjects
                Dim GNode As TORTERIOGraphNode = n.AttachedObjects
                If Not GNode Is Nothing AndAlso Not GNode.GElement Is Nothing Then
                    If (mnuShowSelected.Checked And GNode.GElement.Selected _
                    Or Not mnuShowSelected.Checked) AndAlso Not GNode.Theme Is Nothing AndAlso GNode.Theme.ThemeName = Theme.ThemeName Then

                        Dim newRow As DataRow = dtNodes.NewRow

                        ' The report descriptor yields properties grouped by category; each
                        ' category becomes a top-level tree node keyed by its uppercased name, and
                        ' only "Themenfelder" starts checked.
                        NodeDetail = GNode.ThemeFieldValuesReport
                        For Each p As TORTERIOTypeDescriptor.cTORTERIOProperty In NodeDetail.GetProperties
                            If Not trvSections.Nodes.ContainsKey(p.Category.ToUpper) Then
                                trvSections.Nodes.Add(p.Category.ToUpper, p.Category)
                                trvSections.Nodes(p.Category.ToUpper).Checked = IIf(p.Category.ToUpper = "Themenfelder".ToUpper, True, False)
                            End If
                            If Not trvSections.Nodes(p.Category.ToUpper).Nodes.ContainsKey(p.Name) Then
                                With trvSections.Nodes(p.Category.ToUpper)
                                    ' Child nodes are keyed by the uppercased property name, the
                                    ' same name the grid column gets below, so a check in the tree
                                    ' can find that column; a child starts with its parent's check
                                    ' state.
                                    .Nodes.Add(p.Name.ToUpper, p.DisplayName).Checked = .Checked
                                End With
                            End If
                            ' Properties whose name already is a table column, such as theme
                            ' fields added above, only get their value filled; new ones add a
                            ' read-only column, hidden unless they belong to "Themenfelder", plus
                            ' a matching aggregate column.
                            If Not dtNodes.Columns.Contains(p.Name) Then
                                'Spalten hinzufügen
                                dtNodes.Columns.Add(p.Name, GetType(String))
                                Dim newCol As New DataGridViewTextBoxColumn
                                newCol.Name = p.Name.ToUpper
                                newCol.HeaderText = p.DisplayName
                                newCol.DataPropertyName = newCol.Name
                                newCol.ReadOnly = True
                                newCol.Visible = IIf(p.Category.ToUpper = "Themenfelder".ToUpper, True, False)
                                dgTheme.Columns.Add(newCol)
                                AddAggCol(newCol.Name, GetType(String).ToString, newCol.Visible, p.DisplayName)
                            End If

                            ' All values are stored as strings, matching the String type of every
                            ' table column.
                            Dim val As String = p.GetValue(NodeDetail)
                            newRow.Item(p.Name) = val
                        Next
                        newRow.Item("GID") = GNode.GElement.Name
                        ' Keeps the node's field values under its element name so an edit can be
                        ' written back.
                        pFieldValuesArr.Add(GNode.ThemeFieldValues, GNode.GElement.Name)
                        dtNodes.Rows.Add(newRow)
                    End If
                End If
            Next

            ' Binding happens after all columns exist; BuildAggTemplate needs the finished table
            ' and aggregate columns.
            dgTheme.DataSource = dtNodes
            pCurrData = dtNodes
            BuildAggTemplate()
        End If
    End Sub


    Private Sub PresentData(ByVal data As Object)
        'nicht mehr verwendet
    End Sub

    Private Sub dgTheme_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTheme.CellClick
    End Sub

    ''' <summary>
    ''' Writes an edited cell back to its graph node: the bound DataRow gives GID, the node's
    ''' ThemeFieldValues are fetched again by that element name, and the property named like the
    ''' edited column takes the cell value. Report columns are read-only, so only theme field
    ''' columns reach this.
    ''' </summary>
    Private Sub dgTheme_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgTheme.CellEndEdit
        Dim ThemeCell As DataGridViewCell = dgTheme.Rows(e.RowIndex).Cells(e.ColumnIndex)
        Dim ThemeRow As DataRow = CType(ThemeCell.OwningRow.DataBoundItem, DataRowView).Row

        'update the Themefieldvalues
        Dim arr As TORTERIOTypeDescriptor = pFieldValuesArr(ThemeRow("GID").ToString)
        If Not arr Is Nothing Then
            arr = CType(pXMLDoc.GraphDoc.GraphObjects(ThemeRow("GID").ToString).AttachedObjects, TORTERIOGraphNode).ThemeFieldValues
            arr.GetProperties.Item(ThemeCell.OwningColumn.Name).SetValue(arr, ThemeCell.Value)
        End If
    End Sub

    ''' <summary>
    ''' An empty handler keeps the grid from showing its default error dialog, e.g. for a combo cell
    ''' whose value is not among its items.
    ''' </summary>
    Private Sub dgTheme_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgTheme.DataError
        'stop errors
    End Sub

    Private Sub dgTheme_CellContextMenuStripNeeded(ByVal sender As Object, ByVal e As DataGridViewCellContextMenuStripNeededEventArgs) Handles dgTheme.CellContextMenuStripNeeded
        tsbHideCol.Visible = e.RowIndex = -1 And 0
        tsbShowCol.Visible = e.RowIndex = -1 And 0
        tsbShowAllCols.Visible = e.RowIndex = -1 And 0
        ToolStripSeparator1.Visible = e.RowIndex = -1 And 0

        ' Copy is offered only when cells are selected.
        tsbCopy.Enabled = dgTheme.SelectedCells.Count > 0

        ' The menu remembers the column and row it was opened on; cmnuFilter_ItemClicked reads
        ' both to build its condition.
        cmnuFilter.Tag = e.ColumnIndex
        pFilterRow = e.RowIndex
        e.ContextMenuStrip = cmnuFilter

    End Sub


    ''' <summary>
    ''' Adds the aggregate column paired with a main column. Its six choices must match the
    ''' lowercase cases in dgAgg_CellEndEdit, and the header shows the display name when one is
    ''' given, otherwise the column name.
    ''' </summary>
    Private Sub AddAggCol(ByVal Name As String, Optional ByVal Format As String = "", Optional ByVal Visible As Boolean = True, Optional ByVal DisplayName As String = "")
        'Add a combo
        Dim myCombo As New DataGridViewComboBoxColumn
        myCombo.Name = Name
        myCombo.Items.Add("keine")
        myCombo.Items.Add("Minimum")
        myCombo.Items.Add("Maximum")
        myCombo.Items.Add("Durchschnitt")
        myCombo.Items.Add("Summe")
        myCombo.Items.Add("Anzahl")
        myCombo.DefaultCellStyle.Format = Format
        myCombo.Visible = Visible
        If DisplayName <> String.Empty Then myCombo.HeaderText = DisplayName

        dgAgg.Columns.Add(myCombo)

    End Sub

    ''' <summary>
    ''' Fills the aggregate grid with two rows over an empty copy of dtNodes' schema: row 0 holds
    ''' the chosen function per column, row 1 receives the result.
    ''' </summary>
    Private Sub BuildAggTemplate()
        Dim tbJoker As DataTable = dtNodes.Clone
        tbJoker.Rows.Add(tbJoker.NewRow)
        tbJoker.Rows.Add(tbJoker.NewRow)

        dgAgg.DataSource = tbJoker

        'Fill first Row
        If dgAgg.Rows.Count > 1 Then
            Dim myRow As DataGridViewRow = dgAgg.Rows(0)
            ' Every column starts at "keine", which shows no result.
            For Each Cell As DataGridViewCell In myRow.Cells
                Cell.Value = "keine"
            Next


            'diables second row
            myRow = dgAgg.Rows(1)
            ' Row 1 cells are swapped for read-only text cells, so results show as plain text and
            ' cannot be edited or opened as combos.
            For i As Integer = 0 To myRow.Cells.Count - 1
                Dim newCell As New DataGridViewTextBoxCell
                myRow.Cells(i) = newCell
                CType(myRow.Cells(i), DataGridViewTextBoxCell).ReadOnly = True
            Next
        End If

    End Sub

    ''' <summary>
    ''' Computes the chosen aggregate over all rows the main grid shows now, which is the filtered
    ''' view while a filter is active, and writes it into the row below. The aggregate column has
    ''' the same name as the main column, and that name is used to read each bound DataRow.
    ''' </summary>
    Private Sub dgAgg_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgAgg.CellEndEdit
        Dim itm As String
        Dim ThemeCell As DataGridViewComboBoxCell = CType(dgAgg.Rows(e.RowIndex).Cells(e.ColumnIndex), DataGridViewComboBoxCell)
        itm = ThemeCell.Value.ToString.ToLower
        Select Case itm
            Case "keine"
                ' "keine" clears a result shown earlier.
                dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = ""
            Case "minimum"
                Try
                    ' Starts at the largest Double so the first value replaces it; e.g. values 3,
                    ' 7 and 5 leave 3, shown with two decimals.
                    Dim Value As Double = Double.MaxValue
                    Dim fieldname As String = dgAgg.Columns(e.ColumnIndex).Name
                    For Each row As DataGridViewRow In dgTheme.Rows
                        Dim DVRow As DataRow = CType(row.DataBoundItem, DataRowView).Row
                        If MyVal(DVRow(fieldname), 0) < Value Then
                            Value = MyVal(DVRow(fieldname), 0)
                        End If
                    Next
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = Format(Value, "N2")
                Catch ex As Exception
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = "nicht möglich"
                End Try

            Case "maximum"
                Try
                    ' Starts at the smallest Double so any value replaces it; e.g. 3, 7 and 5 give
                    ' 7.
                    Dim Value As Double = Double.MinValue
                    Dim fieldname As String = dgAgg.Columns(e.ColumnIndex).Name
                    For Each row As DataGridViewRow In dgTheme.Rows
                        Dim DVRow As DataRow = CType(row.DataBoundItem, DataRowView).Row
                        If MyVal(DVRow(fieldname), 0) > Value Then
                            Value = MyVal(DVRow(fieldname), 0)
                        End If
                    Next
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = Format(Value, "N2")
                Catch ex As Exception
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = "nicht möglich"
                End Try
            Case "durchschnitt"
                Try
                    Dim sum As Double
                    Dim fieldname As String = dgAgg.Columns(e.ColumnIndex).Name
                    For Each row As DataGridViewRow In dgTheme.Rows
                        Dim DVRow As DataRow = CType(row.DataBoundItem, DataRowView).Row
                        sum += MyVal(DVRow(fieldname), 0)
                    Next
                    ' The divisor is the number of grid rows, so every row counts; e.g. values 2,
                    ' 4 and 6 give 4 with two decimals.
                    Dim avg As Double = sum / dgTheme.Rows.Count()
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = Format(avg, "N2")
                Catch ex As Exception
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = "nicht möglich"
                End Try
            Case "summe"
                Try
                    Dim sum As Double
                    Dim fieldname As String = dgAgg.Columns(e.ColumnIndex).Name
                    For Each row As DataGridViewRow In dgTheme.Rows
                        Dim DVRow As DataRow = CType(row.DataBoundItem, DataRowView).Row
                        ' DBNull cells are skipped; every other value is added after MyVal with
                        ' default 0.
                        If DVRow(fieldname) IsNot DBNull.Value Then sum += MyVal(DVRow(fieldname), 0)
                    Next
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = Format(sum, "N2")
                Catch ex As Exception
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = "nicht möglich"
                End Try
            Case "anzahl"
                Try
                    Dim count As Integer
                    Dim fieldname As String = dgAgg.Columns(e.ColumnIndex).Name
                    For Each row As DataGridViewRow In dgTheme.Rows
                        Dim DVRow As DataRow = CType(row.DataBoundItem, DataRowView).Row
                        ' Counts cells that are neither DBNull nor empty text; e.g. "x", "" and
                        ' DBNull give 1. A failure here leaves the result cell as it was.
                        If DVRow(fieldname) IsNot DBNull.Value AndAlso DVRow(fieldname).ToString.Length > 0 Then count += 1
                    Next
                    dgAgg.Rows(e.RowIndex + 1).Cells(e.ColumnIndex).Value = count
                Catch ex As Exception

                End Try


        End Select

    End Sub
    Private Sub dgAgg_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles dgAgg.Invalidated

    End Sub

    ''' <summary>
    ''' Toggling show-selected queries the current theme and category again, so rows follow the new
    ''' mode.
    ''' </summary>
    Private Sub chkShowSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowSelected.Click
        Dim tm As TORTERIOTheme = XMLDoc.MainXMLDoc.Themes.Item(cmbThemes.Text)
        If tm Is Nothing Then Exit Sub
        Dim CNode As TORTERIOCategory = XMLDoc.MainXMLDoc.Themes.Item(tm.ThemeName).Categories.Item(cmbCategories.Text)
        ' Same mapping as the category handler: "Keine" and the placeholder become the synthetic
        ' category with all fields.
        If CNode Is Nothing AndAlso cmbCategories.Text.Substring(0, 5).ToLower = "keine" Then                    ' Wegen der Biblioteke musste ich den Namen zusammensetzen 
            CNode = New TORTERIOCategory("keine", "keine")
        End If

        QueryData(tm, CNode)
    End Sub


    Private Sub mnuOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOnTop.Click
        Me.TopMost = mnuOnTop.Checked
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuExcelExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExcelExport.Click
        Export2XML()
    End Sub

    ''' <summary>
    ''' Writes the bound data into a copy of the report template from the app data folder and saves
    ''' it to the chosen file, replacing any existing file.
    ''' </summary>
    Private Sub Export2XML()

        Dim fd As New SaveFileDialog
        fd.Filter = "Excel XML Document |*.xml"
        fd.CheckPathExists = True
        If fd.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                If IO.File.Exists(fd.FileName) Then IO.File.Delete(fd.FileName)
                Dim excelDoc As New XLMLDocument(IO.Path.Combine(PlugInLib.PlugInManager.AppDataPath, "Templates\Themenreport_template.xml"))
                ' The grid is bound to the table when unfiltered and to a DataView while a filter
                ' is active; the view's underlying table is used then.
                Dim dt As DataTable = TryCast(dgTheme.DataSource, DataTable)
                If dt Is Nothing Then
                    dt = TryCast(dgTheme.DataSource, DataView).Table
                End If


                Dim newRow As DataRow = dt.NewRow
                ' Table column 0 is GID, so grid column i lines up with table column i + 1; header
                ' texts go into a temporary first row.
                For i As Integer = 0 To dgTheme.Columns.Count - 1
                    newRow.Item(i + 1) = dgTheme.Columns(i).HeaderText
                Next
                dt.Rows.InsertAt(newRow, 0)
                excelDoc.FillXML(dt)
                ' The header row is removed right after FillXML, so the table the grid is bound to
                ' ends as it was.
                dt.Rows.RemoveAt(0)

                'bearbeite noch die Anzahl der Spalten und Zeilen
                excelDoc.Worksheets(0).Table.ExpandedColCount = dgTheme.ColumnCount + 2
                excelDoc.Worksheets(0).Table.ExpandedRowCount = dt.Rows.Count + 2

                excelDoc.XMLDoc.Save(fd.FileName)
            Catch ex As Exception
                MsgBox("Fehler beim exportieren der Daten!", MsgBoxStyle.Critical, "Themenreport...")
            End Try
        End If
    End Sub

    Private Sub mnuShowSections_Click(sender As Object, e As EventArgs) Handles mnuShowSections.Click
        ' Shows or hides the section tree panel to match the menu check.
        splNav.Panel1Collapsed = Not mnuShowSections.Checked
    End Sub

#End Region

#Region "Filtering"

    ''' <summary>
    ''' Runs the text filter as if the text box had been clicked in the menu; an empty box does
    ''' nothing.
    ''' </summary>
    Private Sub FilterTextChanged(sender As System.Object, e As System.EventArgs)
        If tstxtFilter.Text.Length > 0 Then cmnuFilter_ItemClicked(Nothing, New ToolStripItemClickedEventArgs(tstxtFilter))
    End Sub

    Private Sub tstxtFilter_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles tstxtFilter.KeyDown
        ' Enter applies the filter and closes the menu.
        If e.KeyCode = Keys.Enter Then
            FilterTextChanged(sender, e)
            cmnuFilter.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Builds one condition from the chosen menu item and ANDs it onto pFilter; e.g. keeping "rot"
    ''' in column Farbe, then excluding "A'B" in Typ gives "[Farbe] = 'rot' AND [Typ] &lt;&gt;
    ''' 'A''B'".
    ''' </summary>
    Private Sub cmnuFilter_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuFilter.ItemClicked
        Dim myname As String = ""
        Dim myvalue As String = ""
        Dim filter As String = ""
        Dim oldFilter As String = pFilter
        GetSelectCell_ValueAndColName(myname, myvalue)
        ' The column comes from the clicked cell, and the value from the same column in the
        ' clicked row (or the selected cell's row when a header was clicked).
        If cmnuFilter.Tag >= 0 Then
            myname = dgTheme.Columns(cmnuFilter.Tag).name
            Dim filterRow As Integer = pFilterRow
            If filterRow < 0 AndAlso dgTheme.SelectedCells.Count > 0 Then filterRow = dgTheme.SelectedCells(0).RowIndex
            If filterRow >= 0 AndAlso filterRow < dgTheme.Rows.Count Then myvalue = Convert.ToString(dgTheme.Rows(filterRow).Cells(cmnuFilter.Tag).Value)
        End If
        ' An empty cell may hold DBNull, which no text equals; IsNull lets it match ''.
        Dim column As String = FilterColumn(myname)
        If myvalue.Length = 0 Then column = "IsNull(" & column & ", '')"


        Select Case e.ClickedItem.Name
            Case tsbSelectFilter.Name
                If myname.Length > 0 Then
                    ' Apostrophes are doubled so the value stays one string literal in the
                    ' DataView expression.
                    filter = column & " = '" & Replace(myvalue, "'", "''") & "'"
                End If
            Case tscDisSelectFilter.Name
                If myname.Length > 0 Then
                    filter = column & " <> '" & Replace(myvalue, "'", "''") & "'"
                End If
            Case tstxtFilter.Name
                If myname.Length > 0 AndAlso tstxtFilter.Text.Length > 0 Then
                    ' The text filter replaces earlier conditions; '=' and apostrophes are
                    ' stripped and the rest goes into Like, so "ab*" becomes "[Name] Like 'ab*'".
                    pFilter = ""
                    Dim Search As String = tstxtFilter.Text.Replace("=", "").Replace("'", "")
                    Search = " Like '" & Search & "'"

                    filter = FilterColumn(myname) & Search
                End If
            Case tsbRemoveFilter.Name
                ' Removing the filter rebinds the unfiltered table and resets the cell styles and
                ' the highlight list.
                dgTheme.DataSource = pCurrData
                pFilter = ""
                For Each c As DataGridViewColumn In dgTheme.Columns
                    c.DefaultCellStyle = dgTheme.RowsDefaultCellStyle
                Next
                pFilterCols.Clear()
        End Select


        ' The first condition starts the filter, later ones are joined with AND.
        If filter.Length > 0 AndAlso pFilter.Length = 0 Then
            pFilter = filter
        ElseIf filter.Length > 0 Then
            pFilter &= " AND " & filter
        End If


        ' Only a newly built condition rebuilds the view; Remove and empty input end here.
        If pFilter.Length > 0 AndAlso filter.Length > 0 Then

            Try
                pFilterCols.Add(myname)
                Dim dv As New DataView(pCurrData, pFilter, "", DataViewRowState.CurrentRows)
                dgTheme.DataSource = dv

                For Each r As DataGridViewRow In dgTheme.Rows
                    For Each filterCol As String In pFilterCols
                        ' Each cell of every filtered column is painted yellow as a visual cue.
                        r.Cells(filterCol).Style.BackColor = Color.Yellow
                    Next
                Next
            Catch ex As Exception
                ' An expression the DataView rejects restores the previous filter and drops the
                ' column just added, leaving the grid as it was.
                pFilter = oldFilter
                pFilterCols.Remove(myname)

            End Try

        End If
    End Sub

    ''' <summary>
    ''' Falls back to the first selected cell's column and value; with no selection both ByRef
    ''' arguments keep their values.
    ''' </summary>
    Private Sub GetSelectCell_ValueAndColName(ByRef Name As String, ByRef Value As String)
        If dgTheme.SelectedCells.Count > 0 Then
            Dim C As DataGridViewCell = dgTheme.SelectedCells(0)
            Value = Convert.ToString(C.Value)
            Name = C.OwningColumn.Name
        End If
    End Sub

    ''' <summary>
    ''' Brackets a column name for a DataView expression, escaping backslash and ']'; e.g. "a]b"
    ''' becomes "[a\]b]".
    ''' </summary>
    Private Function FilterColumn(ByVal name As String) As String
        Return "[" & name.Replace("\", "\\").Replace("]", "\]") & "]"
    End Function


    ''' <summary>
    ''' Draws "gefiltert" centred over the grid in semi-transparent black while a filter is set.
    ''' </summary>
    Private Sub DrawFilterText()
        If pFilter.Length > 0 Then
            Dim g As Graphics = dgTheme.CreateGraphics
            Dim size As SizeF = g.MeasureString("gefiltert", lblFontHolder.Font)
            Dim x As Integer = dgTheme.Left + dgTheme.Width / 2 - size.Width / 2
            Dim y As Integer = dgTheme.Top + dgTheme.Height / 2 - size.Height / 2
            g.DrawString("gefiltert", lblFontHolder.Font, New SolidBrush(Color.FromArgb(130, 0, 0, 0)), x, y)
        End If
    End Sub

    Private Sub FThemeReport_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Repaints the grid after the window is resized.
        dgTheme.Invalidate()
    End Sub

    Private Sub dgTheme_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgTheme.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            ' Horizontal scrolling is mirrored into the aggregate grid, whose columns line up with
            ' the main grid's.
            dgAgg.HorizontalScrollingOffset = e.NewValue
        End If
    End Sub

    Private Sub dgTheme_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgTheme.ColumnWidthChanged
        ' Columns are matched by index, which works because QueryData adds main and aggregate
        ' columns in pairs.
        dgAgg.Columns(e.Column.Index).Width = e.Column.Width
    End Sub

    Private Sub dgagg_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgAgg.Scroll
        If e.ScrollOrientation = ScrollOrientation.HorizontalScroll Then
            dgTheme.HorizontalScrollingOffset = e.NewValue
        End If
    End Sub

    Private Sub dgagg_Scroll_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgAgg.ColumnWidthChanged
        ' The reverse direction, so resizing a column in either grid resizes both.
        dgTheme.Columns(e.Column.Index).Width = e.Column.Width
    End Sub

    Private Sub tsmHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmHelp.Click
        PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/themenbericht.chm::/themenbericht.htm#themerep_desc")
    End Sub

    ''' <summary>
    ''' Copies the selected cells as tab-separated text with a header line. Cells are grouped by row
    ''' and then by display position, both sorted, so the output follows the on-screen order
    ''' whatever the selection order; e.g. cells in rows 2 and 0 at display positions 1 and 3 give
    ''' the header line, then row 0, then row 2.
    ''' </summary>
    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        Try


            Dim theColList As New List(Of String)
            Dim res As String = ""
            Dim RowList As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, String))
            Dim SelRow As SortedDictionary(Of Integer, String)
            Dim first As Boolean = True

            For Each cl As DataGridViewCell In dgTheme.SelectedCells
                If Not RowList.ContainsKey(cl.RowIndex) Then
                    RowList.Add(cl.RowIndex, New SortedDictionary(Of Integer, String))
                End If
                ' Cells in hidden columns are left out of the copy.
                If dgTheme.Columns(cl.ColumnIndex).Visible Then  'nur wenn sichtbar!
                    RowList(cl.RowIndex).Add(dgTheme.Columns(cl.ColumnIndex).DisplayIndex, cl.FormattedValue)
                End If
            Next

            For Each RowNr As Integer In RowList.Keys
                If first Then
                    ' The header line is built from the display positions of the first row only,
                    ' looking up each column by its DisplayIndex.
                    For Each RowColNr As Integer In RowList(RowNr).Keys
                        For Each col As DataGridViewColumn In dgTheme.Columns    'Spaltenname der SelektionsSpalte ermitteln
                            If col.DisplayIndex = RowColNr Then
                                res &= col.HeaderText & vbTab
                                Exit For
                            End If
                        Next
                    Next
                    res = res.TrimEnd(vbTab)
                    theColList.Add(res)
                    res = ""
                    first = False
                End If

                For Each colNr As Integer In RowList(RowNr).Keys
                    res &= RowList(RowNr)(colNr) & vbTab
                Next
                res = res.TrimEnd(vbTab)
                ' A row whose selected cells are all hidden is dropped.
                If RowList(RowNr).Count > 0 Then
                    theColList.Add(res)
                End If
                res = ""

            Next
            ' Lines are joined with CRLF before going to the clipboard.
            TORTERIO.Utilites.Clipboard.SetText(String.Join(vbCrLf, theColList.ToArray))
        Catch ex As Exception

        End Try


    End Sub

    Private Sub tsbHideCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHideCol.Click

    End Sub

    Private Sub tsbShowCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowCol.Click

    End Sub

    Private Sub tsbShowAllCols_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbShowAllCols.Click

    End Sub

    Private Sub trvSections_NodeMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvSections.NodeMouseClick

    End Sub
    Private Sub trvSections_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvSections.AfterCheck
        ' Checking a category node sets all its children; each of those changes raises this event
        ' again and runs the child branch.
        If e.Node.Parent Is Nothing Then                            '-> Node Parent
            For Each subnode As TreeNode In e.Node.Nodes
                subnode.Checked = e.Node.Checked
            Next
        Else                                                        '-> Node Child
            ' A child's key is the uppercased property name that QueryData gave its grid column,
            ' so checking it shows or hides that column in both grids.
            If dgTheme.Columns.Contains(e.Node.Name) Then
                dgTheme.Columns(e.Node.Name).Visible = e.Node.Checked
            End If
            If dgAgg.Columns.Contains(e.Node.Name) Then
                dgAgg.Columns(e.Node.Name).Visible = e.Node.Checked
            End If

        End If
    End Sub

    Private Sub dgTheme_ColumnDisplayIndexChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgTheme.ColumnDisplayIndexChanged
        ' Keeps the aggregate column in the same display position as the main column with the same
        ' name.
        If dgAgg.Columns.Contains(e.Column.Name) Then
            dgAgg.Columns(e.Column.Name).DisplayIndex = e.Column.DisplayIndex
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Orders section tree nodes by their Text; equal texts compare as 0.
    ''' </summary>
    Private Class NodeSorter
        Implements System.Collections.IComparer
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim sorting As Integer
            Dim tx As TreeNode = CType(x, TreeNode)
            Dim ty As TreeNode = CType(y, TreeNode)
            If tx.Text < ty.Text Then
                sorting = -1
            ElseIf tx.Text = ty.Text Then
                sorting = 0
            ElseIf tx.Text > ty.Text Then
                sorting = 1
            End If
            Return sorting

        End Function

    End Class

End Class
