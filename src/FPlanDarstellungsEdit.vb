''' <summary>
''' A dialog for editing the PlanDarstellung object handed to the constructor; every change is
''' written straight back into that same object. On load, the text fields are copied into the
''' controls. For a stored object (HasKey), the lists are filled from the object itself; for a new
''' one, GetCurrentDarstellung fills them from the current session, the plug-in and the manager
''' instead. The Optional loadCurrent flag on the Fill methods picks between these two sources.
''' Saving reads every control back into the object, passes it to
''' PlanDarstellungsManager.SaveDarstellung and closes with OK, using the name captured at load for
''' the duplicate-name check.
''' </summary>
Public Class FPlanDarstellungsEdit

    Private m_PlanDarstellung As XMLStructure.PlanDarstellung
    ''' <summary>
    ''' Holds the name as it was at load, so that bSave_Click can tell whether the user renamed the
    ''' entry. It stays Nothing if Load never ran, and then the duplicate-name check is skipped.
    ''' </summary>
    Private m_OldLSName As String 'oldname of selected layersetting

    Public Sub New(ByVal planDarstellung As XMLStructure.PlanDarstellung)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        m_PlanDarstellung = planDarstellung
        ' The grid shows only the columns set up in the designer; the four columns of the
        ' DataTable built in FillSymbRepresentations are not added to it automatically.
        dgvSymbRep.AutoGenerateColumns = False
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub FLayerSettingEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            txtName.Text = m_PlanDarstellung.Name
            txtKurztext.Text = m_PlanDarstellung.DisplayText
            txtBeschreibung.Text = m_PlanDarstellung.Description
            txtSort.Text = m_PlanDarstellung.Sort

            ' The fallback to "" means the stored old name is never Nothing after a successful
            ' load, so bSave_Click always runs its rename check; a new, unnamed entry counts as
            ' renamed as soon as any name is typed.
            m_OldLSName = String.Copy(If(m_PlanDarstellung.Name, ""))

            txtGroup.Text = m_PlanDarstellung.GroupString
            'Button Gruppen deaktiveren, wenn Gruppenrechte vergeben wurden
            If PlanDarstellungsManager.GroupLvl <= 200 Then
                bGroups.Enabled = True
            Else
                bGroups.Enabled = False
            End If

            ' A stored entry shows its own saved settings. A new one starts from the current
            ' state, which also checks layer settings by their Status instead of by membership.
            If m_PlanDarstellung.HasKey Then
                FillLayerSettings()
                FillDataHighlights()
                FillSymbRepresentations()
                ShowInfo()
            Else
                GetCurrentDarstellung() 'aktuell geöffnete Plandarstellung auslesen
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Bearbeiten der Plandarstellung!" & vbNewLine & ex.Message,
                   MsgBoxStyle.Exclamation, "Plandarstellung bearbeiten...")
        End Try

    End Sub

    ''' <summary>
    ''' Alle Layerschaltungen auflisten und checken, die in der Plandarstellung drin sind
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillLayerSettings(Optional loadCurrent As Boolean = False)
        ' Each layer setting becomes an item keyed by RealKey, and its Tag holds the setting
        ' object, which bSave_Click casts back to read RealKey for the checked items.
        Dim dict As Dictionary(Of String, XMLStructure.LayerSetting) = XMLStructure.LayerSettingsManager.LayerSettings

        'Alten TAB-Inhalt löschen
        lstLayerSettings.Items.Clear()
        If dict IsNot Nothing Then
            For Each kvp As KeyValuePair(Of String, XMLStructure.LayerSetting) In dict
                Dim newItem As ListViewItem = lstLayerSettings.Items.Add(kvp.Value.RealKey, kvp.Value.RealIconShortText, "")
                newItem.Tag = kvp.Value
                'Falls die Layerschaltung bereits in der Darstellung enthalten ist, diese gleich checken
                newItem.Checked = False
                ' For a stored entry shown without loadCurrent, an item is checked only if its
                ' RealKey is in ActiveLayerSettings. In every other case, it is checked exactly
                ' when Status is 0.
                If m_PlanDarstellung.HasKey AndAlso Not loadCurrent Then
                    If m_PlanDarstellung.ActiveLayerSettings.Contains(kvp.Value.RealKey) Then
                        newItem.Checked = True
                    End If
                Else
                    newItem.Checked = (kvp.Value.Status = 0)
                End If
            Next
        End If

        'alphabetisch sortieren
        lstLayerSettings.Sort()
    End Sub

    ''' <summary>
    ''' Alle Datenhervorhebungen auflisten und checken, die in der Plandarstellung drin sind
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FillDataHighlights(Optional loadCurrent As Boolean = False)
        Dim sAktDH As String
        Dim sActiveDH As String
        Dim split As String()
        Dim splActive As String()

        lstDataHighlight.Items.Clear()
        ' The session value is a list of "key|text" entries split on ";", with empty pieces
        ' dropped. For example, "A|Alpha;B|Beta;" gives two items, named A and B, with texts Alpha
        ' and Beta.
        sAktDH = SessionService.Get("DOX_DataHighlight_Entries")
        If sAktDH <> String.Empty Then
            split = sAktDH.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
            For i As Integer = 0 To split.Length - 1
                Dim dh As String() = split(i).Split("|")
                lstDataHighlight.Items.Add(dh(0), dh(1), "")
            Next
            'Aktivierte DHs checken
            sActiveDH = ""
            ' The checked state comes from the session when loading the current state, and from
            ' the entry's saved string otherwise; both use the same "key|text;" format.
            If loadCurrent Then
                sActiveDH = SessionService.Get("DOX_DataHighlight_ActiveEntries")
            Else
                sActiveDH = m_PlanDarstellung.DoxDataHighlightActive
            End If
            ' With an empty active string, no item is checked. Otherwise all items are unchecked
            ' first, and then only the keys found in the list are checked, so unknown keys are
            ' ignored.
            If sActiveDH <> String.Empty Then
                splActive = sActiveDH.Split(";".ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                For Each item As ListViewItem In lstDataHighlight.Items
                    item.Checked = False
                Next
                'DHs checken
                For Each sEntry As String In splActive
                    Dim sDH As String() = sEntry.Split("|")
                    If lstDataHighlight.Items.ContainsKey(sDH(0)) Then
                        lstDataHighlight.Items(sDH(0)).Checked = True
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a four-column table from a dictionary that maps (application space id, name) to
    ''' (symbol representation id, name). It binds that table to the grid, and bSave_Click later
    ''' reads the grid back as its source.
    ''' </summary>
    Private Sub FillSymbRepresentations(Optional loadCurrent As Boolean = False)
        Dim dt As New DataTable
        dt.Columns.Add("AppSpaceID", GetType(Guid))
        dt.Columns.Add("AppSpaceName", GetType(String))
        dt.Columns.Add("SymbRepID", GetType(Guid))
        dt.Columns.Add("SymbRepName", GetType(String))

        'aufbauen der Tabelle
        Dim SymbRepList As Dictionary(Of Tuple(Of Guid, String), Tuple(Of Guid, String)) = Nothing
        If loadCurrent Then
            SymbRepList =
                PlugInLib.PlugInManager.Instance.QueryInformation("apprepresentationnames",
                                                                  "TORTERIOPlugIn.DOXLoader",
                                                                  "FPlanDarstellungsEdit")
        Else
            SymbRepList = m_PlanDarstellung.SymbolRepresentations
        End If
        ' If the dictionary is Nothing, the null-conditional comparison gives Nothing, which If
        ' treats as False. An empty table is still bound, so saving then clears the
        ' representations.
        If (SymbRepList?.Count > 0) Then
            For Each kvp As KeyValuePair(Of Tuple(Of Guid, String), Tuple(Of Guid, String)) In SymbRepList
                Dim dr = dt.NewRow()
                dr("AppSpaceID") = kvp.Key.Item1
                dr("AppSpaceName") = kvp.Key.Item2
                dr("SymbRepID") = kvp.Value.Item1
                dr("SymbRepName") = kvp.Value.Item2
                dt.Rows.Add(dr)
            Next
        End If
        dgvSymbRep.DataSource = dt
    End Sub

    Private Sub GetLayerSettings()
        FillLayerSettings(True)
    End Sub
    Private Sub GetDataHighlights()
        FillDataHighlights(True)
    End Sub

    ''' <summary>
    ''' The manager writes the current annotation state into the object; ShowInfo must run
    ''' afterwards to show it.
    ''' </summary>
    Private Sub GetAnnotations()
        Call PlanDarstellungsManager.SetCurrentAnnotations(m_PlanDarstellung)
    End Sub

    ''' <summary>
    ''' The manager writes the current colouring state into the object, which ShowColor later reads
    ''' back.
    ''' </summary>
    Private Sub GetColor()
        Call PlanDarstellungsManager.SetCurrentColor(m_PlanDarstellung)
    End Sub

    Private Sub bSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bSave.Click
        ' The name check is case-insensitive and runs only when the name really changed, so
        ' keeping your own name (even with different casing) never counts as a clash.
        If m_OldLSName IsNot Nothing Then
            If m_OldLSName.ToLower <> txtName.Text.ToLower Then
                If PlanDarstellungsManager.NameExists(txtName.Text) Then
                    MsgBox("Eine Plandarstellung mit dem selben Name exsistiert bereits! Bitte wählen Sie einen anderen Namen.",
                           MsgBoxStyle.Exclamation, "Plandarstellung anlegen...")
                    Exit Sub
                End If
            End If
        End If

        m_PlanDarstellung.Name = txtName.Text
        m_PlanDarstellung.Description = txtBeschreibung.Text
        m_PlanDarstellung.DisplayText = txtKurztext.Text
        m_PlanDarstellung.Sort = txtSort.Text
        ' Groups are rebuilt from scratch out of the text. For example, "1;5;12" becomes the list
        ' 1, 5, 12, and an empty text leaves the list empty.
        m_PlanDarstellung.Groups = New List(Of Integer)
        If txtGroup.Text <> String.Empty Then
            Dim groups() As String = txtGroup.Text.Split(";"c)
            For Each group As String In groups
                m_PlanDarstellung.Groups.Add(CInt(group))
            Next
        End If

        ' An empty description or display text falls back to the name, so neither is left empty
        ' after saving.
        If m_PlanDarstellung.Description Is Nothing OrElse
            m_PlanDarstellung.Description = "" Then
            m_PlanDarstellung.Description = m_PlanDarstellung.Name
        End If
        If m_PlanDarstellung.DisplayText Is Nothing OrElse
            m_PlanDarstellung.DisplayText = "" Then
            m_PlanDarstellung.DisplayText = m_PlanDarstellung.Name
        End If

        'Layer aktualisieren
        m_PlanDarstellung.ActiveLayerSettings.Clear()
        ' ActiveLayerSettings has just been cleared and is refilled from the checked items only,
        ' using the RealKey of the setting stored in each Tag.
        For Each item As ListViewItem In lstLayerSettings.Items
            If item.Checked Then
                m_PlanDarstellung.ActiveLayerSettings.Add(DirectCast(item.Tag, XMLStructure.LayerSetting).RealKey)
            End If
        Next

        'Datenhervorhebung aktualisieren
        Dim sDataHighlight As String = ""
        For Each item As ListViewItem In lstDataHighlight.Items
            If item.Checked Then
                ' Writes the same "key|text;" format that FillDataHighlights parses. For example,
                ' checked items A/Alpha and B/Beta give "A|Alpha;B|Beta;".
                sDataHighlight = sDataHighlight & item.Name & "|" & item.Text & ";"
            End If
        Next
        m_PlanDarstellung.DoxDataHighlightActive = sDataHighlight

        'Symboldarstellungen aktualisieren
        m_PlanDarstellung.SymbolRepresentations.Clear()
        ' The representations are rebuilt from the rows of the bound table, so the saved pairs are
        ' exactly what FillSymbRepresentations last loaded.
        If TypeOf dgvSymbRep.DataSource Is DataTable Then
            Dim dt As DataTable = CType(dgvSymbRep.DataSource, DataTable)
            If dt?.Rows.Count > 0 Then
                For Each o In dt.Rows
                    m_PlanDarstellung.SymbolRepresentations.Add(
                        New Tuple(Of Guid, String)(CType(CType(o, DataRow).Item("AppSpaceID"), Guid),
                                                   CType(CType(o, DataRow).Item("AppSpaceName"), String)),
                        New Tuple(Of Guid, String)(CType(CType(o, DataRow).Item("SymbRepID"), Guid),
                                                   CType(CType(o, DataRow).Item("SymbRepName"), String)))
                Next
            End If
        End If

        ' Saving happens before the dialog result is set, so a caller that sees OK gets an object
        ' already handed to the manager.
        PlanDarstellungsManager.SaveDarstellung(m_PlanDarstellung)
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmdInsertCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInsertCurrent.Click
        GetCurrentDarstellung()
    End Sub

    ''' <summary>
    ''' The manager calls for annotations and colour come before ShowInfo, because ShowInfo only
    ''' displays what those calls wrote into the object. Any exception shows one general message,
    ''' and the steps after the failing one are skipped.
    ''' </summary>
    Private Sub GetCurrentDarstellung()
        Try
            GetLayerSettings()
            GetAnnotations()
            GetColor()
            GetDataHighlights()
            FillSymbRepresentations(True)
            ShowInfo()
        Catch ex As Exception
            MsgBox("Fehler beim Auslesen der aktuellen Darstellung.", MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The annotation list is rebuilt from ActiveAnnotations on every call; setting Sorted after
    ''' adding orders the items alphabetically.
    ''' </summary>
    Private Sub ShowAnnotate()
        chkAnnotate.Checked = m_PlanDarstellung.IsAnnotationActive
        lbAnnotate.Items.Clear()

        If m_PlanDarstellung.ActiveAnnotations IsNot Nothing Then
            For Each sAnnotate As String In m_PlanDarstellung.ActiveAnnotations
                lbAnnotate.Items.Add(sAnnotate)
            Next
        End If
        lbAnnotate.Sorted = True
    End Sub

    Private Sub ShowColor()
        chkColor.Checked = m_PlanDarstellung.IsColorActive
        chkCurrCat.Checked = m_PlanDarstellung.Color_AktCategory
        chkCurrProp.Checked = m_PlanDarstellung.Color_AktProperty
        chkUsedColor.Checked = m_PlanDarstellung.Color_ShowUsed
        chkStandardSum.Checked = m_PlanDarstellung.Color_DefaultSum
        chkPrintFull.Checked = m_PlanDarstellung.Color_PrintFullColor
        chkRemFields.Checked = m_PlanDarstellung.Color_ShowOptionalFields
        chkLegend.Checked = m_PlanDarstellung.Color_DrawLegend
        chkShowCount.Checked = m_PlanDarstellung.Color_ShowCount

        lvColorProp.Items.Clear()
        lvColorSumProp.Items.Clear()

        'Eingefärbte/Summierte Eigenschaften
        If m_PlanDarstellung.ColorProperty <> "" Then
            ' ColorProperty holds "|"-separated entries, each of the form "name;value". For
            ' example, "a;b|c;d" gives the two rows a/b and c/d; entries without ";" are skipped.
            Dim menuItems() As String = m_PlanDarstellung.ColorProperty.Split("|")
            For Each sItem As String In menuItems
                If sItem.Contains(";") Then
                    Dim elements() As String = sItem.Split(";")
                    lvColorProp.Items.Add(elements(0)).SubItems.Add(elements(1))
                End If
            Next
        End If
        ' ColorSumProperty uses the same "|" and ";" format as ColorProperty and fills the
        ' summed-properties list in the same way.
        If m_PlanDarstellung.ColorSumProperty <> "" Then
            Dim menuItems() As String = m_PlanDarstellung.ColorSumProperty.Split("|")
            For Each sItem As String In menuItems
                If sItem.Contains(";") Then
                    Dim elements() As String = sItem.Split(";")
                    lvColorSumProp.Items.Add(elements(0)).SubItems.Add(elements(1))
                End If
            Next
        End If
    End Sub

    Private Sub ShowInfo()
        ShowAnnotate()
        ShowColor()
    End Sub

    Private Sub bGroups_Click(sender As Object, e As EventArgs) Handles bGroups.Click
        ' The text field is replaced with the groups chosen in the dialog only when it closes with
        ' OK, so cancelling keeps the old value.
        Using fGroups As New FGroups(txtGroup.Text)
            If fGroups.ShowDialog() = DialogResult.OK Then
                txtGroup.Text = fGroups.SelectedGroups
            End If
        End Using
    End Sub
End Class
