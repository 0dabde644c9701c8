' Lets the user maintain the layer settings and layer setting groups held by LayerSettingsManager,
' through two owner-drawn list views that mirror the manager's dictionaries. Each button handler
' changes the manager's objects directly, reaching them through the Tag of the selected
' ListViewItem. It then either rebuilds the list from the manager with RefreshLayerSettingsList or
' RefreshGroupList, or invalidates it so the draw handlers repaint icons and checkmarks. AllowEdit
' must be set before the form loads, because Load disables the buttons once from it and the
' selection handlers keep consulting it afterwards. Changes stay on the manager's objects until
' cmdSave asks the manager to write settings and groups.
Imports System.IO
Imports TORTERIO.XMLStructure
Imports System.ComponentModel

Public Class FLayerSettings
    ''' <summary>
    ''' Kept only so it can be handed to FLayerSettingEdit when a single setting is edited; this
    ''' form never reads it itself.
    ''' </summary>
    Private m_DWFLayerList As ListView.ListViewItemCollection
    ''' <summary>
    ''' Defaults to True, so a caller that never sets AllowEdit gets a fully editable form.
    ''' </summary>
    Private m_AllowEdit As Boolean = True

    ''' <summary>
    ''' Read by LoadBerechtigung during Load and by both SelectedIndexChanged handlers, so set it
    ''' before showing the form; setting it later does not re-disable buttons that Load already left
    ''' enabled.
    ''' </summary>
    Public Property AllowEdit() As Boolean
        Set(ByVal value As Boolean)
            m_AllowEdit = value
        End Set
        Get
            Return m_AllowEdit
        End Get
    End Property

    Sub New(ByVal DWFLayerList As ListView.ListViewItemCollection)

        ' Initializes the form.
        '
        InitializeComponent()
        ' Runs after InitializeComponent because it writes to the Text of controls and column
        ' headers that only exist once the designer code has built them.
        ApplyLocalization()

        ' The collection is stored as received, so later changes the caller makes to it are seen
        ' when the edit dialog is opened.
        m_DWFLayerList = DWFLayerList

        Me.Icon = Win32.Win32API.IconFromBitmap(My.Resources.Resources.Layerschaltung_32)

    End Sub

    Private Sub ApplyLocalization()
        ' Every caption comes from the resource manager under a key built from the form name, the
        ' control kind and the control name, so renaming a control here also needs the matching
        ' resource key.
        tbLayerSettings.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.TabPage$tbLayerSettings")

        tpGroups.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.TabPage$tpGroups")

        cmdEdit.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdEdit")
        cmdDelete.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdDelete")
        cmdOnOff.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdOnOff")
        cmdShowIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdShowIcon")
        cmdIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdIcon")
        cmdDeleteIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdDeleteIcon")

        cmdGroupnew.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdGroupnew")
        cmdGroupEdit.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdGroupEdit")
        cmdGroupDelete.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdGroupDelete")
        cmdGroupIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdGroupIcon")
        cmdGroupOnOff.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdGroupOnOff")
        cmdGroupDeleteIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdGroupDeleteIcon")
        cmdGroupShowIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdGroupShowIcon")

        cmdClose.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdClose")
        cmdSave.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdSave")
        cmdNew.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Button$cmdNew")

        colGroupOnOff.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colGroupOnOff")
        colGroupShowIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colGroupShowIcon")
        colGroupName.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colGroupName")
        colGroupIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colGroupIcon")
        colGroupIconShortText.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colGroupIconShortText")
        colGroupDesc.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colGroupDesc")

        colName.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colName")
        colDesc.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colDesc")
        colOnOff.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colOnOff")
        colShowIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colShowIcon")
        colIcon.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colIcon")
        colIconShortText.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colIconShortText")
        colGroup.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.ColumnHeader$colGroup")

        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.Fenster$Text")
    End Sub

    ''' <summary>
    ''' Startup order matters: column names first, then both lists filled from the manager, then
    ''' button enablement from AllowEdit.
    ''' </summary>
    Private Sub FLayerSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'init columns with name
            colShowIcon.Name = "colShowIcon"
            colOnOff.Name = "colOnOff"
            colName.Name = "colName"
            colIcon.Name = "colIcon"
            colDesc.Name = "colDesc"

            colGroupShowIcon.Name = "colGroupShowIcon"
            colGroupOnOff.Name = "colGroupOnOff"
            colGroupName.Name = "colGroupName"
            colGroupIcon.Name = "colGroupIcon"
            colGroupDesc.Name = "colGroupDesc"

            ' Both lists start empty, so this first refresh takes the add branch for every
            ' non-system entry.
            RefreshLayerSettingsList()
            RefreshGroupList()

            LoadBerechtigung()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only ever disables; with AllowEdit True it leaves the designer's enablement as it is. Each
    ''' button is switched back on later by the SelectedIndexChanged handlers according to the
    ''' selection count.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            ' When editing is not allowed, every layer and group button is switched off, including
            ' New, which no selection handler ever re-enables.
            If m_AllowEdit = False Then
                'Layerschaltungen buttons
                cmdNew.Enabled = False
                cmdEdit.Enabled = False
                cmdDelete.Enabled = False
                cmdOnOff.Enabled = False
                cmdIcon.Enabled = False
                cmdShowIcon.Enabled = False
                cmdDeleteIcon.Enabled = False
                'Gruppen buttons
                cmdGroupnew.Enabled = False
                cmdGroupEdit.Enabled = False
                cmdGroupDelete.Enabled = False
                cmdGroupOnOff.Enabled = False
                cmdGroupIcon.Enabled = False
                cmdGroupShowIcon.Enabled = False
                cmdGroupDeleteIcon.Enabled = False
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.MessageTextError$LoadBerechtigung") & vbNewLine & ex.Message, ex)
        End Try
    End Sub

#Region "Layer Settings"

    ''' <summary>
    ''' A new setting is created through the manager first, and its fields are then filled from the
    ''' dialog.
    ''' </summary>
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Dim dlg As New FLayerSettingNew
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' A Nothing result is treated as a refused name and reported below; the list is left
            ' untouched in that case.
            Dim newLayerSetting As LayerSetting = LayerSettingsManager.AddSetting(dlg.LayerSettingName)
            If newLayerSetting IsNot Nothing Then
                newLayerSetting.Name = dlg.LayerSettingName
                newLayerSetting.Description = dlg.LayerSettingDesc
                newLayerSetting.IconShortText = dlg.LayerSettingShort
                ' A blank description or short text falls back to the name, so with name "Roads",
                ' description "" and short text "R", the setting ends up with description "Roads"
                ' and short text "R".
                If newLayerSetting.Description Is Nothing OrElse newLayerSetting.Description = "" Then
                    newLayerSetting.Description = newLayerSetting.Name
                End If
                If newLayerSetting.IconShortText Is Nothing OrElse newLayerSetting.IconShortText = "" Then
                    newLayerSetting.IconShortText = newLayerSetting.Name
                End If
                ' The refresh adds the new entry as a new list row, provided the manager does not
                ' mark it as system.
                RefreshLayerSettingsList()
            Else
                LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.MessageTextError$cmdNew_Click"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmdNew_Click_TITLE"), Nothing)
            End If
        End If
        ' Runs whether the dialog was confirmed or cancelled.
        dlg.Dispose()
    End Sub
    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        Try
            ' Reads SelectedItems(0), so this relies on exactly one row being selected, which the
            ' selection handler enforces by enabling Edit only for a count of 1. The dialog gets
            ' the stored layer list, the setting itself and the non-system groups as a list.
            Dim dlg As New FLayerSettingEdit(Me.m_DWFLayerList, CType(lstLayerSettings.SelectedItems(0).Tag, LayerSetting), LayerSettingsManager.LayerSettingGroupsNoneSystem.Values.ToList)
            dlg.ShowDialog(Me)
            dlg.Dispose()
            ' Refreshing after the dialog closes shows edits made on the setting object, including
            ' a changed Group text.
            RefreshLayerSettingsList()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The settings are removed from the manager first, then their rows are removed from the list
    ''' in a second pass.
    ''' </summary>
    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            Dim i As Integer
            For Each itm As System.Windows.Forms.ListViewItem In lstLayerSettings.SelectedItems
                LayerSettingsManager.RemoveSetting(itm.Tag)
            Next
            ' The loop count is fixed at the start, and each pass removes whatever row is
            ' currently first in SelectedItems, which shrinks the selection by one. With three
            ' selected rows, i runs 2, 1, 0, and three rows are removed.
            For i = lstLayerSettings.SelectedItems.Count - 1 To 0 Step -1
                If lstLayerSettings.SelectedItems(0).Selected Then
                    lstLayerSettings.Items.RemoveAt(lstLayerSettings.SelectedItems(0).Index)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The row's image key is the source of truth: "on" becomes "off" and the reverse, and Status
    ''' is set to match. Rows with any other key are left alone.
    ''' </summary>
    Private Sub cmdOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOnOff.Click
        Try
            For Each itm As System.Windows.Forms.ListViewItem In lstLayerSettings.SelectedItems
                If itm.ImageKey = "on" Then
                    itm.ImageKey = "off"
                    CType(itm.Tag, LayerSetting).Status = LayerSettingStatusEnum.OFF
                ElseIf itm.ImageKey = "off" Then
                    itm.ImageKey = "on"
                    CType(itm.Tag, LayerSetting).Status = LayerSettingStatusEnum.ON
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Flips each selected setting's ShowIcon flag; Invalidate then makes DrawSubItem repaint the
    ''' show-icon cells from the new values.
    ''' </summary>
    Private Sub cmdShowIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowIcon.Click
        For Each itm As System.Windows.Forms.ListViewItem In lstLayerSettings.SelectedItems
            Dim tempLayerSetting As LayerSetting = CType(itm.Tag, LayerSetting)
            tempLayerSetting.ShowIcon = Not (tempLayerSetting.ShowIcon)
        Next

        lstLayerSettings.Invalidate()
    End Sub
    ''' <summary>
    ''' Loads one image file and assigns it to every selected layer setting, after checking its
    ''' size.
    ''' </summary>
    Private Sub cmdIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIcon.Click
        Try

            Dim dlg As New OpenFileDialog
            dlg.Multiselect = False
            dlg.Filter = "Bilder *.png,*.jpg,*.bmp,*.gif,*.ico|*.png;*.jpg;*.bmp;*.gif;*.ico"

            If dlg.ShowDialog(Me) = DialogResult.OK Then
                Dim ext As String = System.IO.Path.GetExtension(dlg.FileName)
                Dim img As Image
                Try
                    ' If the file cannot be read as an image, the exception goes to the inner
                    ' Catch, which shows its own error message.
                    img = Image.FromFile(dlg.FileName)

                    ' Only images of exactly 16 by 16 pixels are accepted; any other size is
                    ' reported and the image disposed, so nothing is assigned.
                    If img.Size.Width <> 16 OrElse img.Height <> 16 Then
                        LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.MessageTextError$cmdIcon_Click"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmdIcon_Click_TITLE"), Nothing)
                        img.Dispose()
                    Else
                        ' All selected settings receive the same Image instance rather than
                        ' copies, which is why cmdDeleteIcon_Click checks for other holders before
                        ' disposing.
                        For Each itm As System.Windows.Forms.ListViewItem In lstLayerSettings.SelectedItems
                            Dim tempLayerSetting As LayerSetting = CType(itm.Tag, LayerSetting)
                            tempLayerSetting.Icon = img
                        Next

                        lstLayerSettings.Invalidate()
                    End If
                Catch ex As Exception
                    LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.MessageTextError$cmdIcon_Click_1"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmdGroupnew_Click_TITLE"), ex)
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Removes the icon from each selected setting and disposes it only when no setting in the
    ''' manager still uses it.
    ''' </summary>
    Private Sub cmdDeleteIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeleteIcon.Click
        For Each itm As System.Windows.Forms.ListViewItem In lstLayerSettings.SelectedItems
            Dim tempLayerSetting As LayerSetting = CType(itm.Tag, LayerSetting)
            If Not tempLayerSetting.Icon Is Nothing Then
                ' One icon assignment gives every selected item the same image, so it is disposed
                ' only when no other setting still holds it.
                Dim oldIcon As Image = tempLayerSetting.Icon
                ' The reference is cleared before the check so that the setting being processed
                ' does not count as a remaining holder of its own icon.
                tempLayerSetting.Icon = Nothing
                ' The search covers every setting in the manager, not only the selected rows, so
                ' an icon shared with an unselected setting stays alive.
                If Not LayerSettingsManager.LayerSettings.Values.Any(Function(s) s.Icon Is oldIcon) Then oldIcon.Dispose()
            End If
            tempLayerSetting.Icon = Nothing
        Next

        lstLayerSettings.Invalidate()
    End Sub
    ''' <summary>
    ''' Paints the show-icon and icon columns itself and lets every other cell use default drawing.
    ''' </summary>
    Private Sub lstLayerSettings_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lstLayerSettings.DrawSubItem
        Dim tempLayerSetting As LayerSetting = CType(e.Item.Tag, LayerSetting)
        ' Default drawing is the fallback, so text columns and cells with nothing to show are
        ' drawn normally.
        e.DrawDefault = True

        ' Draws the "checked" image from imgLayer only when ShowIcon is set; when it is not, the
        ' cell falls back to default drawing of its subitem text.
        If e.Header.Name = colShowIcon.Name AndAlso tempLayerSetting.ShowIcon Then
            ' Subtracting 8 centres a 16-pixel-wide image horizontally: for a cell at X 100 and
            ' width 60, the image starts at 100 + 30 - 8 = 122. The top edge is used unchanged.
            Dim location As New Point(e.Bounds.Location.X + (e.Bounds.Width / 2) - 8, e.Bounds.Location.Y)
            e.Graphics.DrawImageUnscaled(imgLayer.Images("checked"), location)
            e.DrawDefault = False
        ElseIf e.Header.Name = colIcon.Name AndAlso Not tempLayerSetting.Icon Is Nothing Then
            Dim location As New Point(e.Bounds.Location.X + (e.Bounds.Width / 2) - 8, e.Bounds.Location.Y)
            ' DrawImageUnscaled keeps the stored icon at its own size, the 16 by 16 that
            ' cmdIcon_Click enforces.
            e.Graphics.DrawImageUnscaled(tempLayerSetting.Icon, location)
            e.DrawDefault = False
        End If
    End Sub
    ''' <summary>
    ''' Only the row background and focus rectangle are drawn here; the cell contents come from
    ''' DrawSubItem.
    ''' </summary>
    Private Sub lstLayerSettings_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lstLayerSettings.DrawItem
        e.DrawDefault = False
        e.DrawBackground()
        e.DrawFocusRectangle()
    End Sub
    ''' <summary>
    ''' Headers keep standard drawing even though the list view is owner drawn.
    ''' </summary>
    Private Sub lstLayerSettings_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lstLayerSettings.DrawColumnHeader
        e.DrawDefault = True
    End Sub
    ''' <summary>
    ''' With editing off, only On/Off follows the selection, so a view-only user can still switch
    ''' settings on and off. With editing on, every action needs at least one row, and Edit needs
    ''' exactly one.
    ''' </summary>
    Private Sub lstLayerSettings_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstLayerSettings.SelectedIndexChanged

        Try
            If m_AllowEdit = False Then
                cmdOnOff.Enabled = (lstLayerSettings.SelectedItems.Count > 0)
            Else
                cmdShowIcon.Enabled = (lstLayerSettings.SelectedItems.Count > 0)
                cmdIcon.Enabled = (lstLayerSettings.SelectedItems.Count > 0)
                cmdDeleteIcon.Enabled = (lstLayerSettings.SelectedItems.Count > 0)
                ' Exactly one row, because cmdEdit_Click opens the dialog for SelectedItems(0)
                ' only.
                cmdEdit.Enabled = (lstLayerSettings.SelectedItems.Count = 1)
                cmdDelete.Enabled = (lstLayerSettings.SelectedItems.Count > 0)
                cmdOnOff.Enabled = (lstLayerSettings.SelectedItems.Count > 0)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE") & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Synchronises the list with the manager in two passes: update or add from the manager's
    ''' settings, then remove rows whose key the manager no longer has.
    ''' </summary>
    Private Sub RefreshLayerSettingsList()
        Try
            For Each l As XMLStructure.LayerSetting In XMLStructure.LayerSettingsManager.LayerSettings.Values
                ' Rows are keyed by the setting's Key through the ListViewItem name, so an
                ' existing row is updated in place and keeps its Tag.
                If lstLayerSettings.Items.ContainsKey(l.Key) Then
                    Dim lvItem As System.Windows.Forms.ListViewItem = lstLayerSettings.Items(l.Key)
                    lvItem.SubItems("NAME").Text = l.Name
                    lvItem.SubItems("DESC").Text = l.Description
                    lvItem.SubItems("ICONST").Text = l.IconShortText
                    lvItem.SubItems("GRUPPE").Text = l.Group
                    lvItem.Name = l.Key
                    ' A status of 0 shows the "on" image and any other value shows "off", which
                    ' cmdOnOff_Click later reads back as the current state.
                    lvItem.ImageKey = IIf(l.Status = 0, "on", "off")
                Else
                    ' System settings are never added, so they never appear in this list.
                    If l.IsSystem = False Then
                        ' The item text is empty and the initial image key "on" is replaced below
                        ' from the status.
                        Dim lvItem As System.Windows.Forms.ListViewItem = lstLayerSettings.Items.Add(l.Key, "", "on")
                        ' Blank subitems hold positions so the named ones line up with their
                        ' columns; the named subitems are what the update branch looks up by name.
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add(l.Name).Name = "NAME"
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add(l.IconShortText).Name = "ICONST"
                        lvItem.SubItems.Add(l.Description).Name = "DESC"
                        lvItem.SubItems.Add(l.Group).Name = "GRUPPE"
                        lvItem.ImageKey = IIf(l.Status = 0, "on", "off")
                        ' The Tag links the row to the manager's object; every button handler and
                        ' the draw handler cast it back to LayerSetting.
                        lvItem.Tag = l
                    End If
                End If
            Next

            ' Walks backwards so that RemoveAt does not shift rows not yet checked.
            For i As Integer = lstLayerSettings.Items.Count - 1 To 0 Step -1
                ' The lookup uses the row name upper-cased against the manager's keys.
                If Not XMLStructure.LayerSettingsManager.LayerSettings.ContainsKey(lstLayerSettings.Items(i).Name.ToUpper) Then
                    lstLayerSettings.Items.RemoveAt(i)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Layer Settings Groups"

    ''' <summary>
    ''' Same flow as cmdNew_Click, but the dialog is opened in its group mode and the object comes
    ''' from AddSettingGroup.
    ''' </summary>
    Private Sub cmdGroupnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupnew.Click
        Dim dlg As New FLayerSettingNew(True)
        If dlg.ShowDialog(Me) = DialogResult.OK Then
            ' A Nothing result is reported below and the group list is left unchanged.
            Dim newLayerSettingGroup As LayerSettingGroup = LayerSettingsManager.AddSettingGroup(dlg.LayerSettingName)
            If newLayerSettingGroup IsNot Nothing Then
                newLayerSettingGroup.Name = dlg.LayerSettingName
                newLayerSettingGroup.Description = dlg.LayerSettingDesc
                newLayerSettingGroup.IconShortText = dlg.LayerSettingShort
                ' A blank description or short text falls back to the group name, as for settings.
                If newLayerSettingGroup.Description Is Nothing OrElse newLayerSettingGroup.Description = "" Then
                    newLayerSettingGroup.Description = newLayerSettingGroup.Name
                End If
                If newLayerSettingGroup.IconShortText Is Nothing OrElse newLayerSettingGroup.IconShortText = "" Then
                    newLayerSettingGroup.IconShortText = newLayerSettingGroup.Name
                End If
                RefreshGroupList()
            Else
                LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.MessageTextError$cmdGroupnew_Click"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmdGroupnew_Click_TITLE"), Nothing)
            End If
        End If
        dlg.Dispose()
    End Sub

    ''' <summary>
    ''' Depends on exactly one selected group, as the group selection handler enforces for the Edit
    ''' button.
    ''' </summary>
    Private Sub cmdGroupEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupEdit.Click
        Try
            Dim dlg As New FLayerSettingGroupEdit(CType(lstGroups.SelectedItems(0).Tag, LayerSettingGroup))
            dlg.ShowDialog(Me)
            dlg.Dispose()
            RefreshGroupList()
            ' The layer list is refreshed too because it shows each setting's Group text, so any
            ' change that reaches a setting's Group becomes visible.
            RefreshLayerSettingsList()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Groups are removed from the manager first, then their rows from the list.
    ''' </summary>
    Private Sub cmdGroupDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupDelete.Click
        Try
            Dim i As Integer
            For Each itm As System.Windows.Forms.ListViewItem In lstGroups.SelectedItems
                LayerSettingsManager.RemoveSettingGroup(itm.Tag)
            Next
            ' The loop count is fixed at the start and each pass removes the row currently first
            ' in SelectedItems; two selected groups give two removals.
            For i = lstGroups.SelectedItems.Count - 1 To 0 Step -1
                If lstGroups.SelectedItems(0).Selected Then
                    lstGroups.Items.RemoveAt(lstGroups.SelectedItems(0).Index)
                End If
            Next

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The row image key decides the new state, and the group's Status is set to match; rows with
    ''' any other key are skipped.
    ''' </summary>
    Private Sub cmdGroupOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupOnOff.Click
        Try
            For Each itm As System.Windows.Forms.ListViewItem In lstGroups.SelectedItems
                If itm.ImageKey = "on" Then
                    itm.ImageKey = "off"
                    CType(itm.Tag, LayerSettingGroup).Status = LayerSettingStatusEnum.OFF
                ElseIf itm.ImageKey = "off" Then
                    itm.ImageKey = "on"
                    CType(itm.Tag, LayerSettingGroup).Status = LayerSettingStatusEnum.ON
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Flips ShowIcon on each selected group and repaints so lstGroups_DrawSubItem shows the
    ''' change.
    ''' </summary>
    Private Sub cmdGroupShowIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupShowIcon.Click
        For Each itm As System.Windows.Forms.ListViewItem In lstGroups.SelectedItems
            Dim tempLayerSettingGroup As LayerSettingGroup = CType(itm.Tag, LayerSettingGroup)
            tempLayerSettingGroup.ShowIcon = Not (tempLayerSettingGroup.ShowIcon)
        Next

        lstGroups.Invalidate()
    End Sub
    ''' <summary>
    ''' Loads one 16 by 16 image and assigns it to every selected group, following the same steps as
    ''' cmdIcon_Click.
    ''' </summary>
    Private Sub cmdGroupIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupIcon.Click
        Try

            Dim dlg As New OpenFileDialog
            dlg.Multiselect = False
            dlg.Filter = "Bilder *.png,*.jpg,*.bmp,*.gif,*.ico|*.png;*.jpg;*.bmp;*.gif;*.ico"

            If dlg.ShowDialog(Me) = DialogResult.OK Then
                Dim ext As String = System.IO.Path.GetExtension(dlg.FileName)
                Dim img As Image
                Try
                    img = Image.FromFile(dlg.FileName)

                    ' Any size other than 16 by 16 is reported and the image disposed without
                    ' being assigned.
                    If img.Size.Width <> 16 OrElse img.Height <> 16 Then
                        LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.MessageTextError$cmdGroupIcon_Click"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$cmdGroupIcon_Click_TITLE"), Nothing)
                        img.Dispose()
                    Else
                        ' Every selected group gets the same Image instance, which
                        ' cmdGroupDeleteIcon_Click accounts for before disposing.
                        For Each itm As System.Windows.Forms.ListViewItem In lstGroups.SelectedItems
                            Dim tempLayerSettingGroup As LayerSettingGroup = CType(itm.Tag, LayerSettingGroup)
                            tempLayerSettingGroup.Icon = img
                        Next

                        lstGroups.Invalidate()

                    End If
                Catch ex As Exception
                    LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettings.MessageTextError$cmdGroupIcon_Click_1"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE"), ex)
                End Try
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clears each selected group's icon and disposes it only when no group in the manager still
    ''' references it.
    ''' </summary>
    Private Sub cmdGroupDeleteIcon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGroupDeleteIcon.Click
        For Each itm As System.Windows.Forms.ListViewItem In lstGroups.SelectedItems
            Dim tempLayerSettingGroup As LayerSettingGroup = CType(itm.Tag, LayerSettingGroup)
            If Not (tempLayerSettingGroup.Icon Is Nothing) Then
                ' One icon assignment gives every selected group the same image, so it is disposed
                ' only when no other group still holds it.
                Dim oldIcon As Image = tempLayerSettingGroup.Icon
                ' Cleared first so this group does not count as a remaining holder in the check
                ' below.
                tempLayerSettingGroup.Icon = Nothing
                If Not LayerSettingsManager.LayerSettingGroups.Values.Any(Function(g) g.Icon Is oldIcon) Then oldIcon.Dispose()
            End If
            tempLayerSettingGroup.Icon = Nothing
        Next

        lstGroups.Invalidate()
    End Sub
    ''' <summary>
    ''' Mirrors lstLayerSettings_DrawSubItem for the group columns, matching headers by the names
    ''' set in Load.
    ''' </summary>
    Private Sub lstGroups_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lstGroups.DrawSubItem
        Dim tempLayerSettingGroup As LayerSettingGroup = CType(e.Item.Tag, LayerSettingGroup)
        e.DrawDefault = True

        If e.Header.Name = colGroupShowIcon.Name AndAlso tempLayerSettingGroup.ShowIcon Then
            ' Centres a 16-pixel-wide image: a cell at X 200 and width 40 gives 200 + 20 - 8 =
            ' 212.
            Dim location As New Point(e.Bounds.Location.X + (e.Bounds.Width / 2) - 8, e.Bounds.Location.Y)
            e.Graphics.DrawImageUnscaled(imgLayer.Images("checked"), location)
            e.DrawDefault = False
        ElseIf e.Header.Name = colGroupIcon.Name AndAlso Not tempLayerSettingGroup.Icon Is Nothing Then
            Dim location As New Point(e.Bounds.Location.X + (e.Bounds.Width / 2) - 8, e.Bounds.Location.Y)
            e.Graphics.DrawImageUnscaled(tempLayerSettingGroup.Icon, location)
            e.DrawDefault = False
        End If
    End Sub
    ''' <summary>
    ''' Only the row background and focus rectangle are drawn here; cell contents come from
    ''' lstGroups_DrawSubItem.
    ''' </summary>
    Private Sub lstGroups_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewItemEventArgs) Handles lstGroups.DrawItem
        e.DrawDefault = False
        e.DrawBackground()
        e.DrawFocusRectangle()
    End Sub
    Private Sub lstGroups_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lstGroups.DrawColumnHeader
        e.DrawDefault = True
    End Sub
    ''' <summary>
    ''' With editing off only On/Off follows the selection; otherwise actions need at least one row
    ''' and Edit needs exactly one.
    ''' </summary>
    Private Sub lstGroups_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles lstGroups.SelectedIndexChanged
        Try
            If m_AllowEdit = False Then
                cmdGroupOnOff.Enabled = (lstGroups.SelectedItems.Count > 0)
            Else
                cmdGroupShowIcon.Enabled = (lstGroups.SelectedItems.Count > 0)
                cmdGroupIcon.Enabled = (lstGroups.SelectedItems.Count > 0)
                cmdGroupDeleteIcon.Enabled = (lstGroups.SelectedItems.Count > 0)
                cmdGroupEdit.Enabled = (lstGroups.SelectedItems.Count = 1)
                cmdGroupDelete.Enabled = (lstGroups.SelectedItems.Count > 0)
                cmdGroupOnOff.Enabled = (lstGroups.SelectedItems.Count > 0)
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FLayerSettings), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE") & vbNewLine & ex.Message, ex)
        End Try
    End Sub
    ''' <summary>
    ''' Two passes like RefreshLayerSettingsList: update or add from the manager's groups, then drop
    ''' rows whose key the manager no longer has. Group rows have no GRUPPE subitem.
    ''' </summary>
    Private Sub RefreshGroupList()
        Try
            For Each l As XMLStructure.LayerSettingGroup In XMLStructure.LayerSettingsManager.LayerSettingGroups.Values

                If lstGroups.Items.ContainsKey(l.Key) Then
                    Dim lvItem As System.Windows.Forms.ListViewItem = lstGroups.Items(l.Key)
                    lvItem.SubItems("NAME").Text = l.Name
                    lvItem.SubItems("DESC").Text = l.Description
                    lvItem.SubItems("ICONST").Text = l.IconShortText
                    lvItem.Name = l.Key
                    ' A status of 0 shows "on" and anything else "off", the keys
                    ' cmdGroupOnOff_Click toggles between.
                    lvItem.ImageKey = IIf(l.Status = 0, "on", "off")
                Else
                    ' System groups are never added to the list.
                    If l.IsSystem = False Then
                        Dim lvItem As System.Windows.Forms.ListViewItem = lstGroups.Items.Add(l.Key, "", "on")
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add(l.Name).Name = "NAME"
                        lvItem.SubItems.Add("")
                        lvItem.SubItems.Add(l.IconShortText).Name = "ICONST"
                        lvItem.SubItems.Add(l.Description).Name = "DESC"
                        lvItem.ImageKey = IIf(l.Status = 0, "on", "off")
                        ' The Tag ties the row to the manager's group object for all the group
                        ' handlers.
                        lvItem.Tag = l
                    End If
                End If
            Next

            ' Walks backwards so removals do not shift rows not yet checked.
            For i As Integer = lstGroups.Items.Count - 1 To 0 Step -1
                ' Here the row name is compared as stored, without upper-casing.
                If Not XMLStructure.LayerSettingsManager.LayerSettingGroups.ContainsKey(lstGroups.Items(i).Name) Then
                    lstGroups.Items.RemoveAt(i)
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Writes settings first, then groups; cmdClose_Click does not call either method.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        XMLStructure.LayerSettingsManager.SaveSettings()
        XMLStructure.LayerSettingsManager.SaveSettingGroups()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub

End Class
