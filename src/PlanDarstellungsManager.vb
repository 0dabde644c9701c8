' Keeps a shared, in-memory set of saved plan display presets (PlanDarstellung), shows them as a
' split-button dropdown on a host ToolStrip, and applies one by writing its layer visibility,
' coloring, legend, annotation, highlight and symbol values into SessionService keys and the layer
' settings. All state is shared: the data source, the ToolStrip, the preset dictionary, and the
' current and default presets. InitLayerSettings has to run first, because it stores the ToolStrip
' and data source that loading, saving and the toolbar use. A click goes through
' ToolStripButtonClicked, then RefreshToolBar, then ApplyDarstellung. On its first run,
' ApplyDarstellung snapshots the live session state into CurrentDefaultDarstellung, and
' ClearDarstellung later restores that snapshot. GroupLvl decides access: 100 or less loads every
' user's presets, up to 500 loads the current user's, and anything higher loads no stored presets
' and builds no toolbar.
Imports System.Windows.Forms
Imports TORTERIO.XMLStructure
Imports System.Data.SqlClient
Imports System.Drawing

Public Class PlanDarstellungsManager

  Private Shared m_DWFLayerDoc As DWFLayerDoc
  ''' <summary>
  ''' Data source passed to every DBLayerPlanDarstellung call; it is assigned only in
  ''' InitLayerSettings.
  ''' </summary>
  Private Shared m_ds As TORTERIODataSource
  ''' <summary>
  ''' Policy fetched lazily by the GroupLvl getter and then kept for all later reads.
  ''' </summary>
  Private Shared m_Secure As Secure.Interface.ISecurityPolicy

  ''' <summary>
  ''' Raised with Nothing sender and args at the end of every ApplyDarstellung that completes
  ''' without an exception.
  ''' </summary>
  Public Shared Event RequestRedraw(sender As Object, e As EventArgs)


  ''' <summary>
  ''' Presets keyed by PlanDarstellung.Key. LoadDarstellung clears and refills this dictionary, and
  ''' after a successful load it always contains the None entry.
  ''' </summary>
  Private Shared m_PlanDarstellungen As Dictionary(Of Guid, PlanDarstellung) = New Dictionary(Of Guid, PlanDarstellung)
  Public Shared Property PlanDarstellungen As Dictionary(Of Guid, PlanDarstellung)
    Get
      Return m_PlanDarstellungen
    End Get
    Set(value As Dictionary(Of Guid, PlanDarstellung))
      m_PlanDarstellungen = value
    End Set
  End Property

  ''' <summary>
  ''' Host ToolStrip; while it is Nothing, RefreshToolBar does nothing.
  ''' </summary>
  Private Shared m_ToolStrip As ToolStrip = Nothing

  ''' <summary>
  ''' Key of the built-in None preset. It is listed first in the dropdown, and ApplyDarstellung
  ''' treats it by clearing only the data highlight, leaving layers, coloring and annotations as
  ''' they are.
  ''' </summary>
  Private Shared m_NoneKey As Guid = New Guid("0259CCFB-5110-421D-A9A1-5727283EB3BF")
  ''' <summary>
  ''' Key of the ad-hoc Clear preset that ClearDarstellung applies when no snapshot exists; it is
  ''' never added to the dictionary.
  ''' </summary>
  Private Shared m_ClearKey As Guid = New Guid("57FFB927-9376-4C65-A978-215E203E5B04")

  ''' <summary>
  ''' Returns the policy's group level, with 9999 mapped to 500; with no policy it returns 9999.
  ''' Examples: a policy level of 9999 becomes 500, so user-specific presets load; no policy gives
  ''' 9999, so RefreshToolBar exits and LoadDarstellung keeps only None. Assigned values are
  ''' discarded.
  ''' </summary>
  Public Shared Property GroupLvl As Integer
    Get
      Dim lvl As Integer = 500   ' Fallback nach Spec
      ' The null-conditional chain leaves m_Secure as Nothing when the plugin manager or provider
      ' is missing, so the lookup is retried on the next read.
      If m_Secure Is Nothing Then m_Secure = TORTERIO.PlugInLib.PlugInManager.Instance?.SecurityProvider?.GetInheritedSecPolicy("Plandarstellung")
      If m_Secure IsNot Nothing Then
        lvl = m_Secure.GroupLevel
        If lvl = 9999 Then
          lvl = 500 'nach ReqSpec ist 500 Fallback
        End If
        Return lvl
      Else
        Return 9999
      End If
    End Get
    Set(value As Integer)
    End Set
  End Property


  ''' <summary>
  ''' Snapshot of the session state, taken by ApplyDarstellung while no preset is current yet;
  ''' ClearDarstellung re-applies it.
  ''' </summary>
  Public Shared CurrentDefaultDarstellung As PlanDarstellung

  Private Shared _CurrentPlanDarstellung As PlanDarstellung
  Public Shared Property CurrentPlanDarstellung As PlanDarstellung
    Get
      Return _CurrentPlanDarstellung
    End Get
    Set(value As PlanDarstellung)
      _CurrentPlanDarstellung = value
    End Set
  End Property

  ''' <summary>
  ''' Stores the ToolStrip and data source before anything else, because LoadDarstellung and
  ''' RefreshToolBar read them. The toolbar is only built when loading succeeded. A RefreshToolBar
  ''' call without an argument keeps the default item chosen by the activation, since it reads the
  ''' existing DefaultItem's key.
  ''' </summary>
  Public Shared Sub InitLayerSettings(ToolStrip As ToolStrip, ds As TORTERIODataSource)
    m_ToolStrip = ToolStrip
    m_ds = ds
    If LoadDarstellung() Then
      If ActivateDefaultPlanDarstellung() Is Nothing Then
        RefreshToolBar()
      End If
      RefreshToolBar()
    End If
  End Sub

  ''' <summary>
  ''' The level branches mirror LoadDarstellung: -1 requests all users' groups, and showAll is
  ''' honoured only in that branch. Above 500 the result is Nothing, so callers must handle Nothing.
  ''' </summary>
  Public Shared Function GetGroups(Optional showAll As Boolean = False) As DataTable
    Select Case GroupLvl
      Case <= 100
        Return DBLayerPlanDarstellung.SelectPlanGroups(m_ds, -1, showAll)
      Case <= 500
        Return DBLayerPlanDarstellung.SelectPlanGroups(m_ds, TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser.ID, False)
      Case Else
        Return Nothing
    End Select
  End Function

  ''' <summary>
  ''' Runs only for GroupLvl above 100, so level 100 or lower never auto-activates a preset. The
  ''' first preset marked Active wins and is both selected in the toolbar and applied. It returns
  ''' Nothing when no preset is active, when the level is 100 or lower, or after a logged exception.
  ''' </summary>
  Public Shared Function ActivateDefaultPlanDarstellung() As PlanDarstellung
    Dim result As PlanDarstellung = Nothing
    Try

      If PlanDarstellungen IsNot Nothing AndAlso GroupLvl > 100 Then
        Dim System = PlanDarstellungen.Values
        ' Sorting by GroupString makes the choice repeatable when several presets are marked
        ' Active: an active preset with GroupString "A" beats one with "B".
        Dim sortedDarstellungen = System.OrderBy(Function(x) x.GroupString).ToList
        For Each item In sortedDarstellungen
          If item.Active = True Then
            result = item
            Exit For
          End If
        Next

        If result IsNot Nothing Then
          RefreshToolBar(result)
          ApplyDarstellung(result)
        End If

      End If
    Catch ex As Exception
      LogHandler.LogError(GetType(PlanDarstellungsManager), "Fehler beim Setzen der aktiven Plandarstellung .", ex)
    End Try
    Return result
  End Function

  ''' <summary>
  ''' Clears the dictionary first, so a failure part-way leaves it empty or partial and returns
  ''' False. Each row costs a second query for its values. With duplicate keys the first row is
  ''' kept. Above level 500, pds stays Nothing and only None ends up in the dictionary.
  ''' </summary>
  Public Shared Function LoadDarstellung() As Boolean
    Try
      Dim pds As DataTable = Nothing
      m_PlanDarstellungen.Clear()

      Select Case GroupLvl
        Case <= 100
          pds = DBLayerPlanDarstellung.SelectPlanDarstellungen(m_ds, -1)
        Case <= 500
          pds = DBLayerPlanDarstellung.SelectPlanDarstellungen(m_ds, TORTERIO.PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser.ID)
      End Select

      If pds IsNot Nothing Then

        For Each entrie As DataRow In pds.Rows
          Dim plandarsDaten As DataTable = DBLayerPlanDarstellung.SelectPlanDarstellungsValues(m_ds, entrie("UID"))
          Dim newDarstellung As New PlanDarstellung(entrie, plandarsDaten)
          If Not m_PlanDarstellungen.ContainsKey(newDarstellung.Key) Then
            m_PlanDarstellungen.Add(newDarstellung.Key, newDarstellung)
          End If
        Next
      End If

      ' None is appended after the database rows; if a row already carries the None key, that row
      ' is kept instead.
      Dim None As PlanDarstellung = GetNoneDarstellung()
      If Not m_PlanDarstellungen.ContainsKey(None.Key) Then
        m_PlanDarstellungen.Add(None.Key, None)
      End If

    Catch ex As Exception
      Return False
    End Try
    Return True

  End Function

  ''' <summary>
  ''' With useCurrentDarstellung set, the preset starts from a snapshot of the live session state
  ''' and is re-keyed to None. In both cases the system flag, name and localized texts are
  ''' overwritten afterwards.
  ''' </summary>
  Private Shared Function GetNoneDarstellung(Optional useCurrentDarstellung As Boolean = False) As PlanDarstellung

    Dim None As PlanDarstellung = New PlanDarstellung(m_NoneKey)
    If useCurrentDarstellung = True Then
      None = GetCurrentPlanDarstellung()
      None.Key = m_NoneKey
    End If
    None.IsSystem = True
    None.Name = "None"
    None.DisplayText = TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.PlanDarstellungsManager.Plandarstellung$tDarstellung_DisplayText")
    None.Description = TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.PlanDarstellungsManager.Plandarstellung$tDarstellung_Description")
    Return None
  End Function

  ''' <summary>
  ''' Writes to the database only; neither the dictionary nor the toolbar changes, so a reload and
  ''' refresh are needed to show the preset. It returns True for any non-Nothing preset, and
  ''' database exceptions reach the caller.
  ''' </summary>
  Public Shared Function SaveDarstellung(darstellung As PlanDarstellung) As Boolean
    If darstellung IsNot Nothing Then
      DBLayerPlanDarstellung.InsertUpdatePlanDarstellung(m_ds, darstellung)
      Return True
    End If
    Return False
  End Function

  ''' <summary>
  ''' Only keys present in the loaded dictionary are deleted. The database delete runs before the
  ''' in-memory removal, so if it throws, the entry stays and False is returned. The toolbar is not
  ''' refreshed here.
  ''' </summary>
  Public Shared Function RemoveDarstellung(Key As Guid) As Boolean
    Try

      If Not m_PlanDarstellungen.ContainsKey(Key) Then
        Return False
      End If
      DBLayerPlanDarstellung.DeletePlanDarstellung(m_ds, Key)
      Return m_PlanDarstellungen.Remove(Key)
    Catch ex As Exception
      Return False
    End Try
  End Function

  ''' <summary>
  ''' The preset must not be Nothing, because its Key is read outside any error handling.
  ''' </summary>
  Public Shared Function RemoveDarstellung(darstellung As PlanDarstellung) As Boolean
    Return RemoveDarstellung(darstellung.Key)
  End Function

  ''' <summary>
  ''' Makes the item text-only and stores the preset in Tag, where ToolStripButtonClicked reads it
  ''' back. The Click handler is attached on every call, so it should get a fresh item. If either
  ''' argument is Nothing, the item comes back unchanged.
  ''' </summary>
  Protected Shared Function CreateDarstellung(item As ToolStripItem, darstellung As PlanDarstellung)
    If item IsNot Nothing AndAlso darstellung IsNot Nothing Then
      item.Name = darstellung.Name
      item.DisplayStyle = ToolStripItemDisplayStyle.Text
      item.Text = darstellung.DisplayText
      item.ToolTipText = darstellung.Description
      item.Tag = darstellung
      AddHandler item.Click, AddressOf ToolStripButtonClicked
    End If
    Return item
  End Function

  ''' <summary>
  ''' Returns Nothing for a Nothing preset; RefreshToolBar skips such results.
  ''' </summary>
  Public Shared Function GetDarstellungsMeunuItem(darstellung As PlanDarstellung) As ToolStripButton
    Dim item As ToolStripButton = Nothing

    If darstellung IsNot Nothing Then
      item = CreateDarstellung(New ToolStripButton(darstellung.DisplayText), darstellung)
    End If
    Return item
  End Function

#Region "Toolbar"
  ''' <summary>
  ''' Rebuilds the dropdown. The default item is chosen in this order: the passed preset's key, then
  ''' the previous default item's key, then the first item. The split button, the clear button and
  ''' the separator are created once and found again by name. Errors are swallowed after layout is
  ''' resumed.
  ''' </summary>
  Public Shared Sub RefreshToolBar(Optional planDarstellung As PlanDarstellung = Nothing)
    Try
      If m_ToolStrip Is Nothing OrElse GroupLvl > 500 Then
        Exit Sub
      End If

      m_ToolStrip.SuspendLayout()
      Dim DefaultItemKey As Guid = Guid.Empty
      Dim mnuPlanDarstellungen As ToolStripSplitButton = Nothing
      ' Reusing the existing button keeps its handlers from being attached a second time.
      If m_ToolStrip.Items.ContainsKey("toolsbPlandarstellung") Then

        mnuPlanDarstellungen = m_ToolStrip.Items("toolsbPlandarstellung")
        ' AutoSize is off because the DropDownOpened handler sets the size by hand.
        mnuPlanDarstellungen.DropDown.AutoSize = False
        If mnuPlanDarstellungen.HasDropDownItems Then
          mnuPlanDarstellungen.DropDownItems.Clear()
        End If

        If mnuPlanDarstellungen.DefaultItem IsNot Nothing Then
          ' The cast relies on the default item's Tag having been set by CreateDarstellung.
          DefaultItemKey = CType(mnuPlanDarstellungen.DefaultItem.Tag, PlanDarstellung).Key
        End If

        mnuPlanDarstellungen.DefaultItem = Nothing
      Else

        mnuPlanDarstellungen = New ToolStripSplitButton("Plandarstellung")
        mnuPlanDarstellungen.Name = "toolsbPlandarstellung"
        ' Makes the clicked item the default so the button face shows its text; the item's own
        ' Click handler does the applying.
        AddHandler mnuPlanDarstellungen.DropDownItemClicked, Sub(sender As Object, e As ToolStripItemClickedEventArgs)
                                                               Try
                                                                 CType(sender, ToolStripSplitButton).DefaultItem = e.ClickedItem
                                                                 CType(sender, ToolStripSplitButton).Text = e.ClickedItem.Text
                                                               Catch ex As Exception

                                                               End Try
                                                             End Sub
        ' Width is the widest measured text, at least 100, plus 50. Height is 5 plus each item's
        ' height and vertical margins. Example: two 22-pixel items with 1-pixel margins give 5 +
        ' 24 + 24 = 53. Any error falls back to 100 by 100.
        AddHandler mnuPlanDarstellungen.DropDownOpened, Sub(sender As Object, e As EventArgs)
                                                          Try
                                                            If mnuPlanDarstellungen.HasDropDownItems Then
                                                              Using g As Graphics = m_ToolStrip.CreateGraphics()
                                                                Dim lgst As Integer = 100
                                                                Dim hght As Integer = 5
                                                                For Each item As ToolStripItem In mnuPlanDarstellungen.DropDownItems
                                                                  Dim sz As SizeF = g.MeasureString(item.Text, item.Font)
                                                                  If sz.Width > lgst Then
                                                                    lgst = sz.Width
                                                                  End If
                                                                  hght += item.Size.Height + item.Margin.Top + item.Margin.Bottom
                                                                Next
                                                                mnuPlanDarstellungen.DropDown.Width = lgst + 50
                                                                mnuPlanDarstellungen.DropDown.Height = hght
                                                              End Using
                                                            End If
                                                          Catch ex As Exception
                                                            mnuPlanDarstellungen.DropDown.Width = 100
                                                            mnuPlanDarstellungen.DropDown.Height = 100
                                                          End Try
                                                        End Sub

      End If
      If planDarstellung IsNot Nothing Then
        DefaultItemKey = planDarstellung.Key
      End If



      ' The None entry comes first, all others by Sort.
      Dim sortedDarstellungen = m_PlanDarstellungen.OrderBy(Function(x) x.Key <> m_NoneKey).ThenBy(Function(x) x.Value.Sort).ToDictionary(Function(x) x.Key, Function(x) x.Value)

      For Each item As PlanDarstellung In sortedDarstellungen.Values
        If item IsNot Nothing Then
          Dim mnuPlanDarstellung As ToolStripButton = GetDarstellungsMeunuItem(item)
          If mnuPlanDarstellung IsNot Nothing Then

            mnuPlanDarstellungen.DropDownItems.Add(mnuPlanDarstellung)

            ' The Guid.Empty check leaves the first-item fallback below to act when no key is
            ' known.
            If DefaultItemKey <> Guid.Empty AndAlso item.Key = DefaultItemKey Then
              mnuPlanDarstellungen.DefaultItem = mnuPlanDarstellung
              mnuPlanDarstellungen.Text = mnuPlanDarstellung.Text
            End If

          End If
        End If
      Next
      ' The fallback picks the first item, which is None whenever None is in the dictionary.
      If mnuPlanDarstellungen.HasDropDownItems AndAlso mnuPlanDarstellungen.DefaultItem Is Nothing Then
        mnuPlanDarstellungen.DefaultItem = mnuPlanDarstellungen.DropDownItems(0)
        mnuPlanDarstellungen.Text = mnuPlanDarstellungen.DefaultItem.Text
      End If

      If Not m_ToolStrip.Items.ContainsKey("toolsbPlandarstellung") Then
        m_ToolStrip.Items.Add(mnuPlanDarstellungen)
      End If

      ' The clear button is built once; a click on it runs ClearDarstellung.
      If Not m_ToolStrip.Items.ContainsKey("toolsbClearPlandarstellung") Then
        Dim mnuClearPlanDarstellung As ToolStripButton = New ToolStripButton(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.PlanDarstellungsManager.Plandarstellung$tTsdClearButton").ToString())
        mnuClearPlanDarstellung.Image = My.Resources.Delete.ToBitmap()
        mnuClearPlanDarstellung.Name = "toolsbClearPlandarstellung"
        mnuClearPlanDarstellung.ToolTipText = "Plandarstellung ausschalten"
        mnuClearPlanDarstellung.DisplayStyle = ToolStripItemDisplayStyle.Image
        AddHandler mnuClearPlanDarstellung.Click, Sub(sender As Object, e As EventArgs) ClearDarstellung()

        m_ToolStrip.Items.Add(mnuClearPlanDarstellung)
      End If

      If Not m_ToolStrip.Items.ContainsKey("toolsSplitterPlandarstellung") Then
        Dim mnuSplitter As ToolStripSeparator = New ToolStripSeparator
        mnuSplitter.Name = "toolsSplitterPlandarstellung"
        ' Inserting at the split button's index puts the separator directly before it; on the
        ' first build the order becomes separator, split button, clear button.
        m_ToolStrip.Items.Insert(m_ToolStrip.Items.IndexOf(mnuPlanDarstellungen), mnuSplitter)
      End If
      m_ToolStrip.ResumeLayout()
    Catch ex As Exception
      ' Resuming here keeps the ToolStrip from staying suspended after an error.
      If m_ToolStrip IsNot Nothing Then
        m_ToolStrip.ResumeLayout()
      End If
    End Try

  End Sub

  ''' <summary>
  ''' Senders that are not buttons tagged with a preset are ignored. The toolbar is rebuilt before
  ''' applying, so the clicked preset becomes the default item.
  ''' </summary>
  Private Shared Sub ToolStripButtonClicked(sender As Object, e As EventArgs)

    Dim darstellung As PlanDarstellung = Nothing
    If TypeOf sender Is ToolStripButton AndAlso TypeOf CType(sender, ToolStripButton).Tag Is PlanDarstellung Then
      darstellung = CType(sender, ToolStripButton).Tag
    End If

    If darstellung IsNot Nothing Then
      RefreshToolBar(darstellung)
      ApplyDarstellung(darstellung)
    End If

  End Sub
#End Region

#Region "Apply"

  ''' <summary>
  ''' Re-applies the current preset. With none, it falls back to the active default, and when that
  ''' finds nothing, nothing is applied.
  ''' </summary>
  Public Shared Sub ApplyDarstellung()
    If CurrentPlanDarstellung Is Nothing Then
      ActivateDefaultPlanDarstellung()
    Else
      RefreshToolBar(CurrentPlanDarstellung)
      ApplyDarstellung(CurrentPlanDarstellung)
    End If


  End Sub

  ''' <summary>
  ''' On the first call, the live session state is saved as CurrentDefaultDarstellung before
  ''' anything is overwritten. The preset becomes current even when it is None. Afterwards the view
  ''' is refreshed and RequestRedraw is raised, and errors are shown through LogHandler.ShowError.
  ''' </summary>
  Public Shared Sub ApplyDarstellung(darstellung As PlanDarstellung)
    Try
      If CurrentPlanDarstellung Is Nothing Then
        CurrentDefaultDarstellung = GetCurrentPlanDarstellung()
      End If
      CurrentPlanDarstellung = darstellung

      ' For a Nothing preset, the lifted comparison yields Nothing, which If treats as False, so
      ' Nothing is handled like None.
      If darstellung?.Key <> m_NoneKey Then
        ' When no representations exist, the comparison is not True and the session key keeps its
        ' previous value.
        If darstellung?.SymbolRepresentations?.Count > 0 Then
          ' Only Item1 of each tuple key and value is kept, and the first entry per key wins.
          ' Example: (A,x)->(B,y) followed by (A,z)->(C,w) yields only A->B.
          Dim symbolrepresentations As New Dictionary(Of Guid, Guid)
          For Each item In darstellung.SymbolRepresentations
            If Not symbolrepresentations.ContainsKey(item.Key.Item1) Then
              symbolrepresentations.Add(item.Key.Item1, item.Value.Item1)
            End If
          Next
          SessionService.[Set]("DOX_SymbolRepresentations", symbolrepresentations)
        End If

        If LayerSettingsManager.LayerSettings IsNot Nothing Then

          ' Every layer is hidden first and shown only if its RealKey is in the preset, so layers
          ' the preset does not list end up hidden. ApplyLayerSettings then runs once, after all
          ' statuses are set.
          For Each item As LayerSetting In LayerSettingsManager.LayerSettings.Values
            item.Status = LayerSettingStatusEnum.Hide

            If darstellung.ActiveLayerSettings.Contains(item.RealKey) Then
              item.Status = LayerSettingStatusEnum.Show
            End If
          Next

          LayerSettingsManager.ApplyLayerSettings(True)

        End If

        ' Clears the property list before the new coloring values are pushed.
        SessionService.[Set]("PropertyColor_ClearPropertyList", Nothing)

        SessionService.[Set]("PropertyColor_SetAktCategory", darstellung.Color_AktCategory)
        SessionService.[Set]("PropertyColor_SetAktProperty", darstellung.Color_AktProperty)
        SessionService.[Set]("PropertyColor_SetShowUsed", darstellung.Color_ShowUsed)
        SessionService.[Set]("PropertyColor_SetDefaultSum", darstellung.Color_DefaultSum)
        SessionService.[Set]("PropertyColor_SetPrintFullColor", darstellung.Color_PrintFullColor)
        SessionService.[Set]("PropertyColor_SetShowOptionalFields", darstellung.Color_ShowOptionalFields)
        SessionService.[Set]("PropertyColor_SetShowCount", darstellung.Color_ShowCount)
        SessionService.[Set]("PropertyColor_SetShowEmpty", darstellung.Color_ShowEmpty)
        SessionService.[Set]("PropertyColor_SetColorProperty", darstellung.ColorProperty)
        SessionService.[Set]("PropertyColor_SetSumProperty", darstellung.ColorSumProperty)
        SessionService.[Set]("PropertyColor_SetDrawLegend", darstellung.Color_DrawLegend)
        SessionService.[Set]("PropertyColor_SetColoringOnOff", darstellung.IsColorActive)

        SessionService.[Set]("ELDATIAView_Print_PlkCurrent_Plandarstellung", darstellung.Name)

        ' A legend width of 0 means no stored legend, so defaults are requested instead of the
        ' saved values.
        If darstellung.Color_Legend_Width <> 0 Then
          SessionService.[Set]("PropertyColor_Legend_Width", darstellung.Color_Legend_Width)
          SessionService.[Set]("PropertyColor_Legend_Height", darstellung.Color_Legend_Height)
          SessionService.[Set]("PropertyColor_Legend_Distance", darstellung.Color_Legend_Distance)
          SessionService.[Set]("PropertyColor_Legend_Distance_LR", darstellung.Color_Legend_DistanceLR)
          SessionService.[Set]("PropertyColor_Legend_Distance_TB", darstellung.Color_Legend_DistanceTB)
          SessionService.[Set]("PropertyColor_Legend_ColumnValueCount", darstellung.Color_Legend_ColumnValueCount)
          SessionService.[Set]("PropertyColor_Legend_Font", darstellung.Color_Legend_Font)
          SessionService.[Set]("PropertyColor_Legend_Position", darstellung.Color_Legend_Position)
          SessionService.[Set]("PropertyColor_Legend_Orientation", darstellung.Color_Legend_Orientation)
          SessionService.[Set]("PropertyColor_Legend_Background_Color", darstellung.Color_Legend_Background_Color)
          SessionService.[Set]("PropertyColor_Legend_Background_Show", darstellung.Color_Legend_Background_Show)
          SessionService.[Set]("PropertyColor_Legend_TextAlign", darstellung.Color_Legend_TextAlign)
          SessionService.[Set]("PropertyColor_Legend_ViewWindow", darstellung.Color_Legend_ViewWindow)
          SessionService.[Set]("PropertyColor_Legend_ShowTitle", darstellung.Color_Legend_ShowTitle)
          SessionService.[Set]("PropertyColor_Legend_Scale", darstellung.Color_Legend_Scale)

        Else
          SessionService.[Set]("PropertyColor_Legend_SetDefault", Nothing)
        End If


        SessionService.[Set]("Annotate_SetActiveAnnotate", darstellung.ActiveAnnotations)
        SessionService.[Set]("Annotate_SetAnnotateOnOff", darstellung.IsAnnotationActive)


        SessionService.[Set]("DOX_DataHighlight_ActiveEntries", darstellung.DoxDataHighlightActive)
      Else
        ' jetzt wurde der key none ausgewählt
        SessionService.[Set]("DOX_DataHighlight_ActiveEntries", String.Empty)

      End If

      TORTERIO.PlugInLib.PlugInManager.Instance.RefreshDWFView() 'sorgt für das neu Setzen der Annotations
      RaiseEvent RequestRedraw(Nothing, Nothing)
    Catch ex As Exception
      LogHandler.ShowError(GetType(PlanDarstellungsManager), "Fehler beim Übernehmen der Planddarstellung.", ex)
    End Try

  End Sub

  ''' <summary>
  ''' Restores the snapshot when there is one; otherwise it applies a Clear preset with annotations
  ''' and coloring off. It then selects and applies None, re-adding it if missing. Because None only
  ''' clears the highlight, the restored layers and coloring stay in place.
  ''' </summary>
  Public Shared Sub ClearDarstellung()
    Try
      If Not CurrentDefaultDarstellung Is Nothing Then

        ApplyDarstellung(CurrentDefaultDarstellung)
      Else

        ApplyDarstellung(New PlanDarstellung(m_ClearKey) With {.Name = "Clear", .IsAnnotationActive = False, .IsColorActive = False})
      End If

      Dim ndarstellung As PlanDarstellung = Nothing

      If Not PlanDarstellungen.ContainsKey(m_NoneKey) Then
        ndarstellung = GetNoneDarstellung()
        PlanDarstellungen.Add(ndarstellung.Key, ndarstellung)
      Else
        ndarstellung = PlanDarstellungen(m_NoneKey)
      End If

      RefreshToolBar(ndarstellung)

      ApplyDarstellung(ndarstellung)
    Catch ex As Exception
      LogHandler.LogError(GetType(PlanDarstellungsManager), "Fehler beim säubern der Plandarstellung .", ex)
    End Try
  End Sub

  ''' <summary>
  ''' Writes through the data source only; this method leaves the dictionary and toolbar untouched.
  ''' </summary>
  Public Shared Sub SetActive(planDarstellung As PlanDarstellung)
    DBLayerPlanDarstellung.UpdatePlanDarstellungActive(m_ds, planDarstellung)
  End Sub

#Region "Current Plandarstellung"

  ''' <summary>
  ''' Case-insensitive through ToLower, so "plan a" matches "Plan A", and None's name counts too.
  ''' Neither name nor any preset name may be Nothing.
  ''' </summary>
  Public Shared Function NameExists(name As String) As Boolean
    Dim result As Boolean = False
    For Each item In PlanDarstellungen.Values
      If item.Name.ToLower = name.ToLower Then
        Return True
      End If
    Next
    Return result
  End Function

  ''' <summary>
  ''' Builds a fresh preset named Current from the live state; it serves as the ApplyDarstellung
  ''' snapshot and as the base for None with useCurrentDarstellung.
  ''' </summary>
  Public Shared Function GetCurrentPlanDarstellung() As PlanDarstellung
    Dim currentPd As PlanDarstellung = New PlanDarstellung With {.Name = "Current"}
    SetCurrentDarstellung(currentPd)
    Return currentPd
  End Function
  ''' <summary>
  ''' Reads back the state that ApplyDarstellung writes, in layer, color, annotation, highlight and
  ''' symbol order.
  ''' </summary>
  Public Shared Sub SetCurrentDarstellung(planDarstellung As PlanDarstellung)
    SetCurrentLayerSetting(planDarstellung)
    SetCurrentColor(planDarstellung)
    SetCurrentAnnotations(planDarstellung)
    SetCurrentDataHighlight(planDarstellung)
    SetCurrentSymbolRepresentation(planDarstellung)
  End Sub
  ''' <summary>
  ''' Reads the same session keys that ApplyDarstellung sets, then the legend values.
  ''' </summary>
  Public Shared Sub SetCurrentColor(planDarstellung As PlanDarstellung)
    planDarstellung.IsColorActive = SessionService.[Get]("PropertyColor_SetColoringOnOff")
    planDarstellung.ColorProperty = SessionService.[Get]("PropertyColor_SetColorProperty")
    planDarstellung.ColorSumProperty = SessionService.[Get]("PropertyColor_SetSumProperty")

    planDarstellung.Color_AktCategory = SessionService.[Get]("PropertyColor_SetAktCategory")
    planDarstellung.Color_AktProperty = SessionService.[Get]("PropertyColor_SetAktProperty")
    planDarstellung.Color_ShowUsed = SessionService.[Get]("PropertyColor_SetShowUsed")
    planDarstellung.Color_DefaultSum = SessionService.[Get]("PropertyColor_SetDefaultSum")
    planDarstellung.Color_PrintFullColor = SessionService.[Get]("PropertyColor_SetPrintFullColor")
    planDarstellung.Color_ShowOptionalFields = SessionService.[Get]("PropertyColor_SetShowOptionalFields")

    planDarstellung.Color_DrawLegend = SessionService.[Get]("PropertyColor_SetDrawLegend")
    planDarstellung.Color_ShowCount = SessionService.[Get]("PropertyColor_SetShowCount")
    SetCurrentColorLegend(planDarstellung)

  End Sub

  ''' <summary>
  ''' Always reads the legend values; a width of 0 makes ApplyDarstellung request defaults later.
  ''' </summary>
  Public Shared Sub SetCurrentColorLegend(planDarstellung As PlanDarstellung)

    planDarstellung.Color_Legend_Width = SessionService.[Get]("PropertyColor_Legend_Width")
    planDarstellung.Color_Legend_Height = SessionService.[Get]("PropertyColor_Legend_Height")
    planDarstellung.Color_Legend_Distance = SessionService.[Get]("PropertyColor_Legend_Distance")
    planDarstellung.Color_Legend_DistanceLR = SessionService.[Get]("PropertyColor_Legend_Distance_LR")
    planDarstellung.Color_Legend_DistanceTB = SessionService.[Get]("PropertyColor_Legend_Distance_TB")
    planDarstellung.Color_Legend_ColumnValueCount = SessionService.[Get]("PropertyColor_Legend_ColumnValueCount")

    planDarstellung.Color_Legend_Font = SessionService.[Get]("PropertyColor_Legend_Font".ToString)
    planDarstellung.Color_Legend_Position = SessionService.[Get]("PropertyColor_Legend_Position")
    planDarstellung.Color_Legend_Orientation = SessionService.[Get]("PropertyColor_Legend_Orientation")
    planDarstellung.Color_Legend_Background_Color = SessionService.[Get]("PropertyColor_Legend_Background_Color")
    planDarstellung.Color_Legend_Background_Show = SessionService.[Get]("PropertyColor_Legend_Background_Show")
    planDarstellung.Color_Legend_TextAlign = SessionService.[Get]("PropertyColor_Legend_TextAlign")
    planDarstellung.Color_Legend_ViewWindow = SessionService.[Get]("PropertyColor_Legend_ViewWindow")
    planDarstellung.Color_Legend_ShowTitle = SessionService.[Get]("PropertyColor_Legend_ShowTitle")
    planDarstellung.Color_Legend_Scale = SessionService.[Get]("PropertyColor_Legend_Scale")

  End Sub
  Public Shared Sub SetCurrentAnnotations(planDarstellung As PlanDarstellung)

    planDarstellung.IsAnnotationActive = SessionService.[Get]("Annotate_SetAnnotateOnOff")
    planDarstellung.ActiveAnnotations = SessionService.[Get]("Annotate_SetActiveAnnotate")

  End Sub
  ''' <summary>
  ''' The list is cleared first so it holds only layers shown right now; when LayerSettings is
  ''' Nothing, it stays empty.
  ''' </summary>
  Public Shared Sub SetCurrentLayerSetting(planDarstellung As PlanDarstellung)
    planDarstellung.ActiveLayerSettings.Clear()
    If LayerSettingsManager.LayerSettings IsNot Nothing Then
      For Each singleSetting As LayerSetting In LayerSettingsManager.LayerSettings.Values
        If singleSetting.Status = LayerSettingStatusEnum.Show Then
          planDarstellung.ActiveLayerSettings.Add(singleSetting.RealKey)
        End If
      Next
    End If
  End Sub
  Public Shared Sub SetCurrentDataHighlight(planDarstellung As PlanDarstellung)
    planDarstellung.DoxDataHighlightActive = SessionService.[Get]("DOX_DataHighlight_ActiveEntries")
  End Sub
  ''' <summary>
  ''' The plugin query result is stored as is; ApplyDarstellung reduces it to Item1 pairs when
  ''' applying.
  ''' </summary>
  Public Shared Sub SetCurrentSymbolRepresentation(planDarstellung As PlanDarstellung)

    planDarstellung.SymbolRepresentations = TORTERIO.PlugInLib.PlugInManager.Instance.QueryInformation("apprepresentationnames", "TORTERIOPlugIn.DOXLoader", "FPlanDarstellungsEdit")
  End Sub
#End Region


#End Region
End Class
