''' <summary>
''' Provides a dialog for editing one layer setting object passed in by the caller, along with the
''' DWF layer list and the available groups. On load it copies the setting's name, texts, scale
''' limits, switched-off DWF and RKVV layer names, view entries and group into the controls. The
''' user builds the switched-off lists and the view grid by dragging names from source lists, or by
''' using context menus for new, rename and delete. cmdClose writes the fields and lists back into
''' the same setting object and renames the setting if its name changed. The view grid is written
''' back in FormClosing, so it is saved however the form is closed, while the other fields are saved
''' only through cmdClose.
''' </summary>
Public Class FLayerSettingEdit

    ''' <summary>
    ''' Items taken from the caller's DWF layer view: each item's Name is used as the layer name,
    ''' and SubItems(1) is read as its on/off state by cmdInsertCurrent_Click.
    ''' </summary>
    Private m_DWFLayerList As ListView.ListViewItemCollection
    ''' <summary>
    ''' Groups offered in cmbGroup; may be Nothing, which FillGroups tolerates by offering only the
    ''' no-group entry.
    ''' </summary>
    Private m_Groups As List(Of XMLStructure.LayerSettingGroup)
    ''' <summary>
    ''' The setting being edited in place; every save writes straight into this object rather than
    ''' into a copy.
    ''' </summary>
    Private m_LS As XMLStructure.LayerSetting
    ''' <summary>
    ''' Name as it was at load time, compared with txtName on close to decide whether RenameSetting
    ''' must run.
    ''' </summary>
    Private m_OldLSName As String

    Sub New(ByVal DWFLayerList As ListView.ListViewItemCollection, ByVal LayerSetting As XMLStructure.LayerSetting, _
            ByVal Groups As List(Of XMLStructure.LayerSettingGroup))
        InitializeComponent()
        ' Localization runs right after InitializeComponent because the controls must exist before
        ' their texts can be set.
        ApplyLocalization()
        m_DWFLayerList = DWFLayerList
        m_Groups = Groups
        ' The references are only stored here; all control filling waits for the Load event.
        m_LS = LayerSetting
    End Sub


#Region " Localization"
    Private Sub ApplyLocalization()
        ' Every caption comes from the shared resource manager under a key built from the form
        ' name, control type and control name.
        Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Fenster$Text")
        Label1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label1")
        Label10.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label10")
        Label11.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label11")
        Label12.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label12")
        Label13.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label13")
        Label14.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label14")
        Label2.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label2")
        Label3.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label3")
        Label4.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label4")
        Label5.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label5")
        Label6.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label6")
        Label7.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label7")
        Label8.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label8")
        Label9.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Label$Label9")
        tpDWFLayer.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.TabPage$tpDWFLayer")
        tpRKVVLayer.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.TabPage$tpRKVVLayer")
        tpRKVVLayerView.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.TabPage$tpRKVVLayerView")
        mnuDLDelete.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuDLDelete")
        mnuDLEdit.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuDLEdit")
        mnuDLNew.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuDLNew")
        mnuRADelete.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRADelete")
        mnuRLDelete.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRLDelete")
        mnuRLEdit.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRLEdit")
        mnuRLNew.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRLNew")
        Button1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Button$Button1")
        Button2.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Button$Button2")
        cmdClose.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Button$cmdClose")
        cmdInsertCurrent.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.Button$cmdInsertCurrent")
        colRLName.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ColumnHeader$colRLName")
        colRLPrintable.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.ColumnHeader$colRLPrintable")
        colVisible.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.DataGridViewCheckBoxColumn$colVisible")
        colName.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.DataGridViewTextBoxColumn$colName")
        GroupBox1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.GroupBox$GroupBox1")
        GroupBox2.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingEdit.GroupBox$GroupBox2")
    End Sub
#End Region

#Region " Control Events"

    Private Sub FLayerSettingEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Loading order matters: FillGroups must bind cmbGroup's data source before
            ' SelectedValue is set on the last line, or the selection would have nothing to match.
            txtName.Text = m_LS.Name
            txtKurztext.Text = m_LS.IconShortText
            txtBeschreibung.Text = m_LS.Description
            cmbDisplayScaleLower.Text = m_LS.DisplayScaleLower
            cmbDisplayScaleUpper.Text = m_LS.DisplayScaleUpper
            ' Keeps its own copy of the loaded name so the check in cmdClose_Click still sees the
            ' original after txtName is edited.
            m_OldLSName = String.Copy(m_LS.Name)
            Call FillDLayerList()
            Call FillDLayerListOff()
            Call FillRLayerList()
            Call FillRLayerListOff()
            Call FillELDATIAViewLayerViewGrid()
            Call FillGroups()
            cmbGroup.SelectedValue = m_LS.Group
        Catch ex As Exception
            ' Any failure while filling leaves the form open with whatever was loaded so far and
            ' reports the exception.
            LogHandler.ShowError(GetType(FLayerSettingEdit), "Fehler beim Laden der Layereinstellung!", ex)
        End Try
    End Sub

    Private Sub FLayerSettingEdit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close path, including cmdClose's own Me.Close call, so grid edits are kept
        ' even when the other fields are discarded.
        Call ELDATIAVlayerViewWriteGridToList()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        ' Saving happens only when CheckString accepts the name; otherwise an error box is shown
        ' and the form stays open with nothing written back.
        If Utilites.M_Utilities.CheckString(txtName.Text) Then
            If Not m_OldLSName = txtName.Text Then
                ' The rename goes through LayerSettingsManager with old and new names instead of
                ' assigning m_LS.Name here.
                Call XMLStructure.LayerSettingsManager.RenameSetting(m_OldLSName, txtName.Text)
            End If

            m_LS.Description = txtBeschreibung.Text
            m_LS.IconShortText = txtKurztext.Text
            ' Empty description and short text fall back to m_LS.Name as it stands after the
            ' rename call, so a setting never keeps blank texts.
            If m_LS.Description Is Nothing OrElse m_LS.Description = "" Then
                m_LS.Description = m_LS.Name
            End If
            If m_LS.IconShortText Is Nothing OrElse m_LS.IconShortText = "" Then
                m_LS.IconShortText = m_LS.Name
            End If
            ' An empty combo text is stored as String.Empty; otherwise the typed or chosen scale
            ' text is stored unchanged, with no numeric check.
            If cmbDisplayScaleLower.Text <> String.Empty Then
                m_LS.DisplayScaleLower = cmbDisplayScaleLower.Text
            Else
                m_LS.DisplayScaleLower = String.Empty
            End If
            If cmbDisplayScaleUpper.Text <> String.Empty Then
                m_LS.DisplayScaleUpper = cmbDisplayScaleUpper.Text
            Else
                m_LS.DisplayScaleUpper = String.Empty
            End If

            ' The off lists are rebuilt from the list views, so removals made in the dialog take
            ' effect only here.
            Call SaveDLayersOff()
            Call SaveRLayersOff()
            ' The combo's value is the dictionary key from FillGroups, so choosing the no-group
            ' entry stores its key.
            m_LS.Group = cmbGroup.SelectedValue
            ' Close raises FormClosing, which writes the view grid into m_LS after the fields
            ' above.
            Call Me.Close()
        Else
            LogHandler.ShowError(GetType(FLayerSettingEdit), Localization.ResourceManager.Instance.GetResource( _
                "TORTERIO.FLayerSettingGroupEdit.MessageTextError$cmdClose_Click"), Localization.ResourceManager.Instance.GetResource( _
                "TORTERIO.Common.MessageTextError$ERROR_TITLE"), Nothing)
        End If

    End Sub

    Private Sub splDWFLayer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splDWFLayer.SplitterMoved
        'hack to change focus and delete selection
        Call txtDummy.Focus()
    End Sub

    Private Sub splRKVVLayer_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles splRKVVLayer.SplitterMoved
        'hack to change focus and delete selection
        Call txtDummy.Focus()
    End Sub

#End Region

#Region "DWF Layer"

    Private Sub FillDLayerList()
        ' The source list gets plain name items without keys; it only feeds drags into
        ' lstDLayerOff.
        For Each lItem As ListViewItem In m_DWFLayerList
            Call lstDLayers.Items.Add(lItem.Name)
        Next

        ' Setting Sorting keeps the list ordered for later inserts as well as for this one Sort
        ' call.
        lstDLayers.Sorting = SortOrder.Ascending
        lstDLayers.Sort()
    End Sub

    Private Sub FillDLayerListOff()
        For Each sLayer As String In m_LS.DWFLayerNames
            ' Items in the off lists are added with key equal to text, so ContainsKey and
            ' RemoveByKey can work on the layer name; the rename and add paths keep this Name =
            ' Text rule.
            Call lstDLayerOff.Items.Add(sLayer, sLayer, "")
        Next

        lstDLayerOff.Sorting = SortOrder.Ascending
        lstDLayerOff.Sort()
    End Sub

    Private Sub SaveDLayersOff()
        ' Clearing first makes the list view the single source: after saving, DWFLayerNames holds
        ' exactly its items in display (ascending) order.
        m_LS.DWFLayerNames.Clear()

        For Each lItem As ListViewItem In lstDLayerOff.Items
            Call m_LS.DWFLayerNames.Add(lItem.Text)
        Next
    End Sub

    Private Sub lstDLayers_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstDLayers.ItemDrag
        ' Der Dragvorgang wird gestartet
        Dim result As DragDropEffects = lstDLayers.DoDragDrop(lstDLayers.SelectedItems, DragDropEffects.Move)
    End Sub

    Private Sub lstDLayerOff_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDLayerOff.DragDrop
        e.Effect = DragDropEffects.None

        ' Only a move drag whose first data format is the SelectedListViewItemCollection type name
        ' is accepted; that is the format a DataObject gets when built from such a collection, as
        ' in the ItemDrag handlers.
        If e.AllowedEffect = DragDropEffects.Move Then
            Dim formats As String() = e.Data.GetFormats
            If Not formats Is Nothing AndAlso formats.Length > 0 AndAlso formats(0) = GetType(ListView.SelectedListViewItemCollection).FullName Then
                e.Effect = DragDropEffects.Move
                Dim selectedItems As ListView.SelectedListViewItemCollection = e.Data.GetData(GetType(ListView.SelectedListViewItemCollection))
                If Not selectedItems Is Nothing AndAlso selectedItems.Count > 0 Then
                    For Each lItem As ListViewItem In selectedItems
                        ' Duplicates are rejected one by one: with three dropped names of which
                        ' one is already present, two are added and one warning box appears.
                        If Not lstDLayerOff.Items.ContainsKey(lItem.Text) Then
                            Call lstDLayerOff.Items.Add(lItem.Text, lItem.Text, "")
                        Else
                            MsgBox("Layer (" & lItem.Text & ") bereits vorhanden!", MsgBoxStyle.Exclamation, "Layer hinzufügen...")
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub lstDLayerOff_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDLayerOff.DragEnter
        ' DragEnter applies the same format test as DragDrop so the cursor only shows Move for
        ' drops that DragDrop will accept.
        e.Effect = DragDropEffects.None
        If e.AllowedEffect = DragDropEffects.Move Then
            Dim formats As String() = e.Data.GetFormats
            If Not formats Is Nothing AndAlso formats.Length > 0 AndAlso formats(0) = GetType(ListView.SelectedListViewItemCollection).FullName Then
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub

    Private Sub cmnuDLayerAdd_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuDLayerAdd.ItemClicked
        ' The menu is closed first so it does not remain open behind the InputBox or message box
        ' shown below.
        CType(sender, ToolStripDropDown).Close()
        Dim sName As String = e.ClickedItem.Name

        If sName = mnuDLDelete.Name Then
            ' The loop runs once per selected item but always removes SelectedItems(0); each
            ' removal shrinks the selection, so the next pass finds the next item at index 0.
            For i As Integer = lstDLayerOff.SelectedItems.Count - 1 To 0 Step -1
                lstDLayerOff.Items.RemoveByKey(lstDLayerOff.SelectedItems(0).Name)
            Next
        ElseIf sName = mnuDLEdit.Name Then
            ' The Edit entry is enabled only for exactly one selected item (see the Opening
            ' handler), so SelectedItems(0) exists here.
            Dim sAnswer As String = InputBox("Bitte neuen Layernamen eingeben:", "Layer ändern...", lstDLayerOff.SelectedItems(0).Text)
            ' InputBox returns an empty string on cancel, so an empty answer leaves the item
            ' unchanged.
            If sAnswer <> String.Empty Then
                If Not lstDLayerOff.Items.ContainsKey(sAnswer) Then
                    lstDLayerOff.SelectedItems(0).Text = sAnswer
                    ' Text and Name are changed together so the key used by ContainsKey and
                    ' RemoveByKey stays equal to the shown name.
                    lstDLayerOff.SelectedItems(0).Name = sAnswer
                Else
                    MsgBox("Layer (" & sAnswer & ") bereits vorhanden!", MsgBoxStyle.Exclamation, "Layer ändern...")
                End If
                Exit Sub
            End If
        ElseIf sName = mnuDLNew.Name Then
            Dim sAnswer As String = InputBox("Bitte Layernamen eingeben:", "Layer hinzufügen...", "")
            ' An empty answer, including a cancelled InputBox, adds nothing.
            If sAnswer = String.Empty Then Exit Sub
            If Not lstDLayerOff.Items.ContainsKey(sAnswer) Then
                lstDLayerOff.Items.Add(sAnswer, sAnswer, "")
            Else
                MsgBox("Layer (" & sAnswer & ") bereits vorhanden!", MsgBoxStyle.Exclamation, "Layer hinzufügen...")
            End If
        End If
    End Sub

    Private Sub cmnuDLayerAdd_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuDLayerAdd.Opening
        ' Delete needs at least one selected item; Edit needs exactly one, since renaming several
        ' to one name would collide.
        mnuDLDelete.Enabled = lstDLayerOff.SelectedItems.Count > 0
        mnuDLEdit.Enabled = lstDLayerOff.SelectedItems.Count = 1
    End Sub

    Private Sub cmdInsertCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsertCurrent.Click
        For Each item As ListViewItem In m_DWFLayerList
            ' Adds every DWF layer whose second column reads "aus" in any letter case and is not
            ' already listed; for example a layer showing "AUS" is added once, and pressing the
            ' button again adds nothing.
            If item.SubItems.Item(1).Text.ToString.ToLower = "aus" AndAlso Not lstDLayerOff.Items.ContainsKey(item.Name) Then
                Call lstDLayerOff.Items.Add(item.Name, item.Name, "")
            End If
        Next
    End Sub

#End Region

#Region "ELDATIA Layer"

#Region "RKVV-View"

    Private Sub FillRLayerList()
        Try
            ' The source names come from the current document's layer manager, not from the
            ' setting being edited.
            Dim colAllRLayers As TORTERIOCollections.TORTERIOHashArrayList = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.AllLayers
            If colAllRLayers IsNot Nothing Then
                ' The array is sized to the collection's count; a count of zero gives an empty
                ' array and empty lists.
                Dim arrNames(colAllRLayers.Count - 1) As String
                Dim i As Integer = 0
                For Each DLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer In colAllRLayers
                    arrNames(i) = DLayer.Name
                    i += 1
                Next
                ' Names are sorted before adding because these two lists are filled without a
                ' Sorting setting.
                Array.Sort(arrNames)
                For Each sLayer As String In arrNames
                    Call lstRLayer.Items.Add(sLayer)
                    ' The same names feed both tabs: lstRLayer for the switched-off list and
                    ' lstRLayer2 for the view grid.
                    Call lstRLayer2.Items.Add(sLayer)
                Next
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub FillRLayerListOff()
        ' Same pattern as the DWF off list: key equals text and the list stays sorted ascending.
        For Each sLayer As String In m_LS.RKVVLayerNames
            Call lstRLayerOff.Items.Add(sLayer, sLayer, "")
        Next

        lstRLayerOff.Sorting = SortOrder.Ascending
        lstRLayerOff.Sort()
    End Sub

    Private Sub SaveRLayersOff()
        ' Rebuilt from scratch on save, like the DWF list, so RKVVLayerNames mirrors lstRLayerOff
        ' exactly.
        m_LS.RKVVLayerNames.Clear()

        For Each lItem As ListViewItem In lstRLayerOff.Items
            Call m_LS.RKVVLayerNames.Add(lItem.Text)
        Next
    End Sub

    Private Sub lstRLayers_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstRLayer.ItemDrag
        ' Der Dragvorgang wird gestartet
        Dim result As DragDropEffects = lstRLayer.DoDragDrop(lstRLayer.SelectedItems, DragDropEffects.Move)
    End Sub

    Private Sub lstRLayerOff_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstRLayerOff.DragDrop
        e.Effect = DragDropEffects.None

        If e.AllowedEffect = DragDropEffects.Move Then
            Dim formats As String() = e.Data.GetFormats
            If Not formats Is Nothing AndAlso formats.Length > 0 AndAlso formats(0) = GetType(ListView.SelectedListViewItemCollection).FullName Then
                e.Effect = DragDropEffects.Move
                Dim selectedItems As ListView.SelectedListViewItemCollection = e.Data.GetData(GetType(ListView.SelectedListViewItemCollection))
                If Not selectedItems Is Nothing AndAlso selectedItems.Count > 0 Then
                    For Each lItem As ListViewItem In selectedItems
                        ' Each dropped name is checked on its own; already listed names cause one
                        ' warning each while the others are still added.
                        If Not lstRLayerOff.Items.ContainsKey(lItem.Text) Then
                            Call lstRLayerOff.Items.Add(lItem.Text, lItem.Text, "")
                        Else
                            MsgBox("Ebene (" & lItem.Text & ") bereits vorhanden!", MsgBoxStyle.Exclamation, "Ebene hinzufügen...")
                        End If
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub lstRLayerOff_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstRLayerOff.DragEnter
        ' The same format and effect test as in the DragDrop handler above.
        e.Effect = DragDropEffects.None
        If e.AllowedEffect = DragDropEffects.Move Then
            Dim formats As String() = e.Data.GetFormats
            If Not formats Is Nothing AndAlso formats.Length > 0 AndAlso formats(0) = GetType(ListView.SelectedListViewItemCollection).FullName Then
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub

    Private Sub cmnuRLayerAdd_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles cmnuRLayerAdd.ItemClicked
        Dim sName As String = e.ClickedItem.Name

        If sName = mnuRLDelete.Name Then
            ' Removes SelectedItems(0) once per selected item, as each removal moves the next
            ' selected item to index 0.
            For i As Integer = lstRLayerOff.SelectedItems.Count - 1 To 0 Step -1
                lstRLayerOff.Items.RemoveByKey(lstRLayerOff.SelectedItems(0).Name)
            Next
        ElseIf sName = mnuRLEdit.Name Then
            Dim sAnswer As String = InputBox("Bitte neuen Ebenennamen eingeben:", "Ebene ändern...", lstRLayerOff.SelectedItems(0).Text)
            If sAnswer <> String.Empty Then
                If Not lstRLayerOff.Items.ContainsKey(sAnswer) Then
                    ' The item is fetched by key using the selected item's text, which works only
                    ' while each item's Name equals its Text.
                    Dim LayerNameItem As ListViewItem = lstRLayerOff.Items(lstRLayerOff.SelectedItems(0).Text)
                    LayerNameItem.Text = sAnswer
                    ' Both properties change so the key keeps matching the shown name for later
                    ' lookups.
                    LayerNameItem.Name = sAnswer
                Else
                    MsgBox("Ebene (" & sAnswer & ") bereits vorhanden!", MsgBoxStyle.Exclamation, "Ebene ändern...")
                End If
                Exit Sub
            End If
        ElseIf sName = mnuRLNew.Name Then
            Dim sAnswer As String = InputBox("Bitte Ebenenamen eingeben:", "Ebene hinzufügen...", "")
            ' A cancelled or empty InputBox ends the handler without adding anything.
            If sAnswer = String.Empty Then Exit Sub
            If Not lstRLayerOff.Items.ContainsKey(sAnswer) Then
                lstRLayerOff.Items.Add(sAnswer, sAnswer, "")
            Else
                MsgBox("Ebene (" & sAnswer & ") bereits vorhanden!", MsgBoxStyle.Exclamation, "Ebene hinzufügen...")
            End If
        End If
    End Sub

    Private Sub cmnuRLayerAdd_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cmnuRLayerAdd.Opening
        ' Delete needs a selection; Edit needs exactly one item, which the Edit branch relies on
        ' when it reads SelectedItems(0).
        mnuRLDelete.Enabled = lstRLayerOff.SelectedItems.Count > 0
        mnuRLEdit.Enabled = lstRLayerOff.SelectedItems.Count = 1
    End Sub

#End Region

#Region "RKVV-View"

    Private Sub FillELDATIAViewLayerViewGrid()
        ' A setting without display entries leaves the grid empty. ELDATIAVlayerViewWriteGridToList
        ' creates the list on close.
        If Not m_LS.RKVVLayerView Is Nothing Then
            For Each LayerView As XMLStructure.LayerSettingELDATIAView In m_LS.RKVVLayerView
                ' Each row holds the entry's name in column 0 and its visible flag in column 1;
                ' ELDATIAVlayerViewWriteGridToList reads them back in the same order.
                Call dgRKVVLayerView.Rows.Add(LayerView.Name, LayerView.Visible)
            Next
        End If
    End Sub

    Private Sub ELDATIAVlayerViewWriteGridToList()
        ' The list is created when missing, so after any close the setting has a view list, empty
        ' if the grid had no rows.
        If m_LS.RKVVLayerView Is Nothing Then
            m_LS.RKVVLayerView = New List(Of XMLStructure.LayerSettingELDATIAView)
        End If
        ' The grid replaces the list completely: rows deleted in the grid disappear from the
        ' setting.
        m_LS.RKVVLayerView.Clear()

        For Each r As DataGridViewRow In dgRKVVLayerView.Rows
            ' Cell values are assigned directly to Name and Visible, so a row with an empty cell
            ' passes that value through as it is.
            m_LS.RKVVLayerView.Add(New XMLStructure.LayerSettingELDATIAView() With _
                {.Name = r.Cells(0).Value, .Visible = r.Cells(1).Value})
        Next
    End Sub

    Private Sub lstRLayers2_ItemDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles lstRLayer2.ItemDrag
        ' Der Dragvorgang wird gestartet
        Dim result As DragDropEffects = lstRLayer2.DoDragDrop(lstRLayer2.SelectedItems, DragDropEffects.Move)
    End Sub

    Private Sub dgRKVVLayerView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgRKVVLayerView.DragDrop
        e.Effect = DragDropEffects.None

        If e.AllowedEffect = DragDropEffects.Move Then
            Dim formats As String() = e.Data.GetFormats
            If Not formats Is Nothing AndAlso formats.Length > 0 AndAlso formats(0) = GetType(ListView.SelectedListViewItemCollection).FullName Then
                e.Effect = DragDropEffects.Move
                Dim selectedItems As ListView.SelectedListViewItemCollection = e.Data.GetData(GetType(ListView.SelectedListViewItemCollection))
                If Not selectedItems Is Nothing AndAlso selectedItems.Count > 0 Then
                    For Each lItem As ListViewItem In selectedItems
                        ' Unlike the off lists, the grid takes duplicate names without a check,
                        ' and each new row starts visible.
                        dgRKVVLayerView.Rows.Add(lItem.Text, True)
                    Next
                End If
            End If
        End If
    End Sub

    Private Sub dgRKVVLayerView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgRKVVLayerView.DragEnter
        ' The same acceptance test as the grid's DragDrop handler.
        e.Effect = DragDropEffects.None
        If e.AllowedEffect = DragDropEffects.Move Then
            Dim formats As String() = e.Data.GetFormats
            If Not formats Is Nothing AndAlso formats.Length > 0 AndAlso formats(0) = GetType(ListView.SelectedListViewItemCollection).FullName Then
                e.Effect = DragDropEffects.Move
            End If
        End If
    End Sub
#End Region

#End Region
    Private Sub FillGroups()
        Dim dict As New Dictionary(Of String, String)
        ' The fixed first entry, shown as "keine Gruppe", lets the user clear the group; its key
        ' is what cmdClose stores when it is chosen.
        dict.Add("", "keine Gruppe")
        If Not m_Groups Is Nothing Then
            For Each grp As XMLStructure.LayerSettingGroup In m_Groups
                ' Dictionary.Add throws on a repeated key, so repeated group names are skipped and
                ' each name is listed once.
                If Not dict.ContainsKey(grp.Name) Then
                    Call dict.Add(grp.Name, grp.Name)
                End If
            Next
        End If
        ' Binding through a BindingSource exposes each KeyValuePair, so Key becomes the stored
        ' value and Value the shown text.
        cmbGroup.DataSource = New BindingSource(dict, Nothing)
        cmbGroup.ValueMember = "Key"
        cmbGroup.DisplayMember = "Value"

        Return


    End Sub

    Private Sub mnuRADelete_Click(sender As Object, e As EventArgs) Handles mnuRADelete.Click
        Try
            If dgRKVVLayerView.SelectedRows.Count > 0 Then
                ' Removes every selected row from the grid; any exception during removal is caught
                ' and reported below instead of ending the handler unhandled.
                For Each lItem As DataGridViewRow In dgRKVVLayerView.SelectedRows
                    dgRKVVLayerView.Rows.Remove(lItem)
                Next
            End If
        Catch EX As Exception
            ' Errors are reported through LogHandler, and the grid keeps whatever rows remain.
            LogHandler.ShowError(GetType(FLayerSettingEdit), "Fehler Löschen der ELDATIAView-Ebene!", EX)
        End Try


    End Sub


End Class
