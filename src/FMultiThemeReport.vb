' Hosts a dockable theme report that reads element data from the current drawing or from a chosen
' set of files through a FileDataProvider, lists the resulting tables in cmbTables and shows the
' chosen table in the dvReport grid. Switching tables through the DataSource property first saves
' the old table's grid layout as a schema, then restores any stored layout for the new table for
' the current user. Selection changes from the host are delayed by a timer before the current plan
' is read again. Edits flow both ways: grid edits raise ThemeReportValueChanged, while
' OnThemeReportValueChanged and OnPropertiesValueChanged write outside changes into matching rows
' under the m_DataChanging guard. The form adds itself to the plugin manager's ThemeReports when
' built and removes itself when closing.
Imports System.IO
Imports TORTERIO.TORTERIOCollections
Imports TORTERIO.TORTERIOCollections.TORTERIOHashArrayList
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure.XMLTree
Imports log4net
Imports DB_Access
Imports TORTERIO.XMLStructure.XMLTree.XMLNodes
Imports TORTERIO.GraphStructure.GraphElements

Public Class FMultiThemeReport
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent
    Implements IThemeReport
    Implements ComponentModel.INotifyPropertyChanged

    ''' <summary>
    ''' Layout applied to dvReport at the end of each current-plan reload, but only when it is not
    ''' Nothing.
    ''' </summary>
    Private m_Data As DataVisualizer.SerializeableDataVisualizer
    Private pXMLDoc As XMLDocument.XMLDoc
    Private dtNodes As New DataTable
    Private pFieldValuesArr As TORTERIOHashArrayList
    Private pDropEvent As Boolean = False
    Private pCurrData As DataTable
    Private pFilter As String = ""
    Private pFilterCols As New Specialized.StringCollection
    Public ShowTheme As String = ""
    ''' <summary>
    ''' Debounce timer for host selection changes; each SelectionChanged call restarts it, and its
    ''' Tick does the actual reload.
    ''' </summary>
    Private m_SelectionChangedTimer As New Timer
    ''' <summary>
    ''' Reads the data shown in the report; FormClosing sets it to Nothing, and the polling loop in
    ''' mnuSelectFiles_Click watches for that.
    ''' </summary>
    Private m_Provider As New FileDataProvider
    ''' <summary>
    ''' Shared by every report instance and resolved only once; -1 means no user could be found, and
    ''' that value is then passed to every schema load and save.
    ''' </summary>
    Private Shared pCurrentUserID As Integer = -1

    Private m_PlugInManager As PlugInManager

    Private pSections As New Generic.Dictionary(Of String, Generic.List(Of System.Data.DataColumn))

    ''' <summary>
    ''' Orders tree nodes by their Text with Visual Basic string operators, so the order follows the
    ''' Option Compare setting in effect.
    ''' </summary>
    Private Class NodeSorter
        Implements System.Collections.IComparer

        ''' <summary>
        ''' For example, nodes with Text "A" and "B" give -1, and two nodes with Text "A" give 0.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim tx As TreeNode = DirectCast(x, TreeNode)
            Dim ty As TreeNode = DirectCast(y, TreeNode)

            If tx.Text < ty.Text Then
                Return -1
            ElseIf tx.Text = ty.Text Then
                Return 0
            ElseIf tx.Text > ty.Text Then
                Return 1
            End If
        End Function
    End Class

    Private m_Serializer As New Xml.Serialization.XmlSerializer(GetType(DataVisualizer.SerializeableDataVisualizer))
    Private m_ds As TORTERIO.XMLStructure.TORTERIODataSource
    Private m_ShowOnlySelected As Boolean = False

    ''' <summary>
    ''' The setter only syncs the checkbox and the menu item and reads no data;
    ''' chkShowSelected_Click and OnSelectionChanged test mnuShowSelected.Checked, not this field.
    ''' </summary>
    Public Property ShowOnlySelected As Boolean
        Get
            Return m_ShowOnlySelected
        End Get
        Set(value As Boolean)
            m_ShowOnlySelected = value
            chkShowSelected.Checked = value
            mnuShowSelected.Checked = value
        End Set
    End Property

    ''' <summary>
    ''' Sets up the form, wires the timer, provider and grid events, caches the user ID and
    ''' registers the form with the plugin manager.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        MyBase.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.Resources._plugin_Erweiterung_Standard)
        Me.HelpProvider1.HelpNamespace = PlugInManager.OnlineHelpURL + "Themenbericht/Themenbericht"
        Me.TabText = "Themenbericht"
        Me.dvReport.ShowEmptyColumns = False

        ' With 900 ms, a burst of selection changes that are each less than 0.9 s apart leads to a
        ' single reload once the burst ends.
        m_SelectionChangedTimer.Interval = 900
        AddHandler m_SelectionChangedTimer.Tick, AddressOf OnSelectionChanged
        AddHandler m_Provider.BusyStateChanged, AddressOf OnBusyStateChanged
        AddHandler dvReport.DataChanged, AddressOf OnDVReportDataChanged

        ' Every link in the chain is checked for Nothing, so a missing manager, security provider
        ' or user leaves the ID at -1 rather than throwing.
        If pCurrentUserID = -1 AndAlso PlugInManager.Instance IsNot Nothing AndAlso PlugInManager.Instance.SecurityProvider IsNot Nothing AndAlso PlugInManager.Instance.SecurityProvider.CurrentUser IsNot Nothing Then
            pCurrentUserID = PlugInManager.Instance.SecurityProvider.CurrentUser.ID
        End If

        If PlugInManager.Instance IsNot Nothing Then PlugInManager.Instance.ThemeReports.Add(Me)
    End Sub

    ''' <summary>
    ''' Set while outside changes are written into the table, so OnDVReportDataChanged does not send
    ''' them back out as ThemeReportValueChanged and start a loop.
    ''' </summary>
    Private m_DataChanging As Boolean = False  'gibt an, ob gerade Daten verändert werden

    ''' <summary>
    ''' Stops the timer so no delayed reload fires during shutdown, cancels the provider's read, and
    ''' lets queued UI messages run with DoEvents before the provider is reset and released.
    ''' </summary>
    Private Sub FMultiThemeReport_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        m_SelectionChangedTimer.Stop()
        If m_Provider IsNot Nothing Then
            m_Provider.Cancel()
            Application.DoEvents()
            m_Provider.Reset()
        End If
        ' Clearing the field is what ends the polling loop in mnuSelectFiles_Click if the form is
        ' closed during a file read.
        m_Provider = Nothing
        If PlugInManager.Instance IsNot Nothing Then PlugInManager.Instance.ThemeReports.Remove(Me)
    End Sub

    ''' <summary>
    ''' Runs both on first load and from the reload button; in both cases it switches back to
    ''' current-plan mode and reads the active drawing again.
    ''' </summary>
    Private Sub FThemeReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load, btnReloadView.Click

        Try
            Me.TopMost = Me.mnuOnTop.Checked

            ' The key check keeps the extra grid menu items from being added again each time the
            ' reload button runs this handler.
            If Not dvReport.MainGridMenu.Items.ContainsKey("mnuSelectElement") Then ExtendDataVizMenu()
            ' Resolves the project data source named in settings; schema loading and saving use it
            ' through m_ds.
            m_ds = XMLProject.ActiveProject.GetDataSource(My.Settings.DataSource)

            mnuCurrentPlan_Click(Me, System.EventArgs.Empty)

            ' The trace write has its own empty catch, so a logging failure never reaches the
            ' error dialog below.
            Try
                PlugInManager.Instance.DBTrace.WriteLog(XMLProject.ActiveProject.DefaultDataSource, CInt(SessionService.Get("UID", 0)), "ELDATIA-View", String.Empty, "OpenThemeReport", "", String.Empty, True)
            Catch ex As Exception

            End Try
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMultiThemeReport), "Fehler beim öffnen des Themenberichts.", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both new items share the SelectElement handler, which tells them apart by the sender's Name.
    ''' </summary>
    Private Sub ExtendDataVizMenu()
        Me.dvReport.MainGridMenu.Items.Add(New ToolStripSeparator())
        dvReport.MainGridMenu.Items.Add(New ToolStripMenuItem("Selektiere Element(e)", Nothing, AddressOf SelectElement, "mnuSelectElement"))
        dvReport.MainGridMenu.Items.Add(New ToolStripMenuItem("Gehe zu Element", Nothing, AddressOf SelectElement, "mnuGoToElement"))
        AddHandler dvReport.MainGridOpening, AddressOf DataVizMenuOpening
    End Sub

    ''' <summary>
    ''' Both items need at least one selected cell; going to an element is also disabled while the
    ''' grid is grouped.
    ''' </summary>
    Private Sub DataVizMenuOpening(sender As Object, e As ComponentModel.CancelEventArgs)
        dvReport.MainGridMenu.Items("mnuSelectElement").Enabled = dvReport.MainGrid.SelectedCells.Count > 0
        dvReport.MainGridMenu.Items("mnuGoToElement").Enabled = dvReport.MainGrid.SelectedCells.Count > 0 AndAlso Not dvReport.IsGrouped
    End Sub

    ''' <summary>
    ''' Uses BeginInvoke to run the update on the UI thread no matter which thread raised the
    ''' provider event.
    ''' </summary>
    Private Sub OnBusyStateChanged(sender As Object, e As EventArgs)
        Me.BeginInvoke(New Action(AddressOf OnBusyStateChangedSync))
    End Sub

    Private Sub OnBusyStateChangedSync()
        ' The whole form is disabled while the provider is busy reading.
        Me.Enabled = Not m_Provider.IsBusy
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
    ''' Reloads only in current-plan mode, because in file mode the data does not depend on the open
    ''' drawing; errors are swallowed so the host's notification never fails.
    ''' </summary>
    Public Sub DrawingChanged(doc As XMLDocument.XMLDoc) Implements IThemeReport.DrawingChanged
        Try
            If mnuCurrentPlan.Checked Then
                mnuCurrentPlan_Click(Me, System.EventArgs.Empty)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Stopping before starting resets the countdown, so only the last of several quick calls leads
    ''' to a reload.
    ''' </summary>
    Public Sub SelectionChanged() Implements IThemeReport.SelectionChanged
        m_SelectionChangedTimer.Stop()
        m_SelectionChangedTimer.Start()
    End Sub

    ''' <summary>
    ''' Stops the timer first so the tick fires once per burst, and reloads only when both current
    ''' plan and show-selected are on, since otherwise the selection does not change the data.
    ''' </summary>
    Private Sub OnSelectionChanged(sender As Object, e As EventArgs)
        m_SelectionChangedTimer.Stop()
        Try
            If mnuCurrentPlan.Checked AndAlso mnuShowSelected.Checked Then
                mnuCurrentPlan_Click(Me, System.EventArgs.Empty)
            End If
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Stored on the provider rather than on the form; the form only passes the dictionary through.
    ''' </summary>
    Public Property ElementDataProviders As Generic.Dictionary(Of String, IElementsDataProvider) Implements IThemeReport.ElementDataProviders
        Get
            Return m_Provider.ElementDataProviders
        End Get
        Set(value As Generic.Dictionary(Of String, IElementsDataProvider))
            m_Provider.ElementDataProviders = value
        End Set
    End Property

    Public Property PlugInManager As PlugInManager Implements IThemeReport.PlugInManager
        Get
            Return m_PlugInManager
        End Get
        Set(value As PlugInManager)
            m_PlugInManager = value
        End Set
    End Property

    Public Property StartSel As Object Implements IThemeReport.StartSel

    ''' <summary>
    ''' Forwards the checkbox click to the menu item, so both controls go through one handler.
    ''' </summary>
    Private Sub chkShowSelected_Click_1(sender As Object, e As EventArgs) Handles chkShowSelected.Click
        mnuShowSelected.PerformClick()
    End Sub

    ''' <summary>
    ''' Show-selected needs current-plan mode: in file mode the menu is unchecked again with a
    ''' message; otherwise the plan is read again with the new filter. The checkbox is then synced
    ''' to the menu.
    ''' </summary>
    Private Sub chkShowSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuShowSelected.Click
        If mnuCurrentPlan.Checked = False Then
            mnuShowSelected.Checked = False
            MsgBox("Um nur ausgewählte Elemente anzuzeigen müssen Sie im Menü Plan die Auswahl Aktueller Plan getroffen haben.", MsgBoxStyle.Information, "Themenbericht...")
        Else
            mnuCurrentPlan_Click(Me, System.EventArgs.Empty)
        End If
        chkShowSelected.Checked = mnuShowSelected.Checked
    End Sub

    Private Sub mnuOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOnTop.Click
        Me.TopMost = mnuOnTop.Checked
    End Sub

    Private Sub mnuClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuExcelExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Export2XML()
    End Sub

    Private Sub Export2XML()

    End Sub

    Private Sub mnuShowSections_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Copies a node's check state to its direct children and expands each collapsed child, so
    ''' checking a folder in the file tree also checks its entries.
    ''' </summary>
    Private Sub TreeNodeAfterCheck(sender As Object, e As TreeViewEventArgs)
        For Each xchildern As TreeNode In e.Node.Nodes
            xchildern.Checked = e.Node.Checked
            If Not xchildern.IsExpanded Then
                xchildern.Expand()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads synchronously: Reset clears earlier data, ReadData takes the current drawing and the
    ''' show-selected flag, and Wait blocks until reading is done, so FillThemeCombo sees the
    ''' complete tables.
    ''' </summary>
    Private Sub mnuCurrentPlan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCurrentPlan.Click
        mnuCurrentPlan.Checked = True
        m_Provider.Reset()
        m_Provider.ReadData(XMLDoc.CurrentXMLDoc, mnuShowSelected.Checked, False)
        m_Provider.Wait()
        FillThemeCombo()

        If m_Data IsNot Nothing Then dvReport.LoadNewLayout(m_Data)
    End Sub

    ''' <summary>
    ''' Lets the user pick files in one of two dialogs, chosen by a property that defaults to True;
    ''' on OK it leaves current-plan mode, queues the files on the provider and reads them while
    ''' showing progress.
    ''' </summary>
    Private Sub mnuSelectFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSelectFiles.Click


        Dim useFMSTree As Boolean = PropertyService.Get(Of Boolean)("ELDATIAView.Themereport.UseFMSTree", True)
        Dim f As Form
        If useFMSTree Then
            f = New FThemeReportFiles(m_PlugInManager)
        Else
            f = New ProjectFileTreeDoc
            CType(f, ProjectFileTreeDoc).ShowAsDialog = True
            CType(f, ProjectFileTreeDoc).InitProjectFileTree(My.Settings.us_TreeFilter_Pos, My.Settings.us_TreeFilter_Neg)
            CType(f, ProjectFileTreeDoc).TreeCheckBoxes = True
            AddHandler CType(f, ProjectFileTreeDoc).TreeNodeAfterCheck, AddressOf Me.TreeNodeAfterCheck
        End If
        Dim dr = f.ShowDialog()


        If dr = DialogResult.OK Then
            mnuCurrentPlan.Checked = False
            mnuShowSelected.Checked = False
            m_Provider.Reset()
            If useFMSTree Then
                For Each item As String In CType(f, FThemeReportFiles).Files
                    m_Provider.AddFile(item)
                Next
            Else
                ' Only checked nodes whose Tag is an AsyncTreeView.NodeInfo give a file name;
                ' other checked nodes are skipped.
                For Each item As TreeNode In CType(f, ProjectFileTreeDoc).CheckedNodes
                    If TypeOf item.Tag Is AsyncTreeView.NodeInfo Then
                        m_Provider.AddFile(DirectCast(item.Tag, AsyncTreeView.NodeInfo).FileName)
                    End If
                Next
            End If
            f.Dispose()
            ' Panel1 stays disabled during the read and is enabled again only once the loop below
            ' has finished.
            Panel1.Enabled = False
            Dim now1 = Now
            ' The read without arguments is polled rather than waited on, so the loop can update
            ' progress and the remaining time while it runs.
            m_Provider.ReadData()
            prgFiles.Visible = True

            While m_Provider.IsBusy
                Dim dur = Now - now1
                ' The total time is extrapolated from progress in percent; the 0.01 avoids
                ' dividing by zero at 0 %. Example: after 30 s at 25 %, 30 / 25.01 * 100 ≈ 119.95,
                ' CInt gives 120 s, minus 30 s elapsed leaves 90 s, shown as 00:01:30.
                Dim estimatedSeconds = (dur.TotalSeconds / (m_Provider.CurrentProgress + 0.01)) * 100
                Dim estimation = New TimeSpan(0, 0, CInt(estimatedSeconds))
                estimation = estimation - dur
                lblStatus.Text = Format(m_Provider.CurrentProgress, "N1") + "% (" + Path.GetFileNameWithoutExtension(m_Provider.CurrentFile) + ")"
                lblInfo2.Text = "Restzeit (geschätzt): " + Format(New Date(1, 1, 1, estimation.Hours, estimation.Minutes, estimation.Seconds), "HH:mm:ss")
                prgFiles.Value = CInt(m_Provider.CurrentProgress)
                ' DoEvents keeps the window responsive and lets FormClosing run, which sets
                ' m_Provider to Nothing and ends the loop through the check just below.
                Application.DoEvents()
                System.Threading.Thread.Sleep(100)
                If m_Provider Is Nothing Then Exit Sub
            End While
            prgFiles.Visible = False
            lblStatus.Text = "Fertig"
            lblInfo2.Text = ""

            Panel1.Enabled = True
            FillThemeCombo()
        Else
            f.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' The menu item hides empty columns, so the grid setting is its negation.
    ''' </summary>
    Private Sub mnuHideEmptyColumns_Click(sender As Object, e As EventArgs) Handles mnuHideEmptyColumns.Click
        dvReport.ShowEmptyColumns = Not mnuHideEmptyColumns.Checked
    End Sub

    ''' <summary>
    ''' Rebinds cmbTables to the provider's tables sorted by name and keeps the previously chosen
    ''' theme if it still exists; otherwise it selects the first table. Without data, it shows a
    ''' single placeholder item and disables the grid.
    ''' </summary>
    Private Sub FillThemeCombo()
        Dim lastThema As String = Nothing
        cmbTables.Tag = Nothing

        ' The "DISABLE" tag makes cmbTables_SelectedValueChanged skip setting DataSource while the
        ' combo is rebound, so the grid is not switched to a table picked along the way and no
        ' layout is saved for it.
        If cmbTables.SelectedItem IsNot Nothing AndAlso TypeOf cmbTables.SelectedItem Is System.Collections.Generic.KeyValuePair(Of String, DataTable) Then
            Dim kvp = DirectCast(cmbTables.SelectedItem, System.Collections.Generic.KeyValuePair(Of String, DataTable))
            lastThema = kvp.Key
            If lastThema IsNot Nothing Then
                cmbTables.Tag = "DISABLE"
            End If
        End If
        If m_Provider.Data IsNot Nothing AndAlso m_Provider.Data.Tables.Count > 0 Then
            ' Items can only be changed on an unbound combo, so they are cleared only when no
            ' DataSource is set.
            If cmbTables.DataSource Is Nothing Then cmbTables.Items.Clear()
            Dim sl As New SortedList(Of String, DataTable)
            For Each DataTable2 As DataTable In m_Provider.Data.Tables
                sl.Add(DataTable2.TableName, DataTable2)
            Next
            ' The BindingSource over the SortedList yields KeyValuePair items; with these members
            ' the text is the table name and SelectedValue is the DataTable itself.
            Dim bs As New BindingSource(sl, Nothing)
            cmbTables.DisplayMember = "Key"
            cmbTables.ValueMember = "Value"
            cmbTables.DataSource = bs

            Dim resetSelection = False
            If lastThema IsNot Nothing Then
                ' The tag is cleared before reselecting, so the selection below does set
                ' DataSource again.
                cmbTables.Tag = Nothing
                For i = 0 To cmbTables.Items.Count - 1
                    If TypeOf cmbTables.Items(i) Is System.Collections.Generic.KeyValuePair(Of String, DataTable) Then
                        Dim kvp = DirectCast(cmbTables.Items(i), System.Collections.Generic.KeyValuePair(Of String, DataTable))
                        If kvp.Key = lastThema Then
                            resetSelection = True
                            ' Setting SelectedIndex to its current value raises no event, so the
                            ' handler is called directly. Example: tables A, B, C with B chosen
                            ' before; B is at index 1 again, so only a direct call applies it.
                            If cmbTables.SelectedIndex = i Then
                                cmbTables_SelectedValueChanged(Me, System.EventArgs.Empty)
                            Else
                                cmbTables.SelectedIndex = i
                            End If
                            Exit For
                        End If
                    End If
                Next
            End If
            ' Reached when no theme was chosen before or when it no longer exists.
            If Not resetSelection AndAlso sl IsNot Nothing AndAlso sl.Count > 0 Then

                If cmbTables.SelectedIndex <> 0 Then
                    cmbTables.SelectedIndex = 0
                Else
                    cmbTables_SelectedValueChanged(Me, System.EventArgs.Empty)
                End If

            End If
            cmbTables.Enabled = True
            dvReport.Enabled = True
        Else
            ' The DataSource is removed first because Items.Add is only allowed on an unbound
            ' combo.
            cmbTables.DisplayMember = String.Empty
            cmbTables.DataSource = Nothing
            cmbTables.Enabled = False
            cmbTables.Items.Add("keine Daten gefunden!")
            cmbTables.SelectedIndex = 0
            m_Provider.Reset()
            Me.DataSource = Nothing
            dvReport.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Applies the selected table unless rebinding is in progress, then fills cmbSchemata with the
    ''' user's saved schemas for this theme, with an entry of ID 0 inserted on top.
    ''' </summary>
    Private Sub cmbTables_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTables.SelectedValueChanged
        If cmbTables.Tag Is Nothing OrElse cmbTables.Tag <> "DISABLE" Then Me.DataSource = cmbTables.SelectedValue

        If TypeOf cmbTables.SelectedItem Is System.Collections.Generic.KeyValuePair(Of String, DataTable) Then
            Dim kvp = DirectCast(cmbTables.SelectedItem, System.Collections.Generic.KeyValuePair(Of String, DataTable))
            Dim thema = kvp.Key
            If m_ds IsNot Nothing AndAlso thema IsNot Nothing Then
                Dim dt = DBLayerThemeReport.SelectSchemataByThema(m_ds, pCurrentUserID, "Themenbericht", thema, False)
                Dim emptyRow = dt.NewRow
                emptyRow("ID") = 0
                emptyRow("Name") = "Bitte wählen..."
                dt.Rows.InsertAt(emptyRow, 0)
                ' AcceptChanges marks the inserted entry as unchanged, so it does not stay a
                ' pending addition in the bound table.
                dt.AcceptChanges()
                cmbSchemata.DataSource = dt
            End If
        End If
    End Sub

    ''' <summary>
    ''' Collects the data rows behind the selected cells, finds the drawing they come from, opens it
    ''' if needed, zooms to the first matching graph object and, for "mnuSelectElement", replaces
    ''' the drawing's selection with all matching objects.
    ''' </summary>
    Private Sub SelectElement(sender As Object, e As EventArgs)
        Try
            Dim rows As New List(Of DataRow)
            ' In a grouped view, the bound table's ExtendedProperties map each group row to the
            ' DataRowViews it stands for, so those source rows are collected instead of the group
            ' row.
            If dvReport.IsGrouped Then
                Dim dt = DirectCast(DirectCast(dvReport.MainGrid.DataSource, BindingSource).DataSource, DataTable)
                For Each cell As DataGridViewCell In dvReport.MainGrid.SelectedCells
                    Dim drw = CType(dvReport.MainGrid.Rows(cell.RowIndex).DataBoundItem, DataRowView)
                    If dt.ExtendedProperties.ContainsKey(drw.Row) Then
                        Dim lst = dt.ExtendedProperties(drw.Row)
                        For Each row As DataRowView In lst
                            If Not rows.Contains(row.Row) Then
                                rows.Add(row.Row)
                            End If
                        Next
                    End If
                Next
            Else
                For Each cell As DataGridViewCell In dvReport.MainGrid.SelectedCells
                    Dim drw = CType(dvReport.MainGrid.Rows(cell.RowIndex).DataBoundItem, DataRowView)
                    If Not rows.Contains(drw.Row) Then
                        rows.Add(drw.Row)
                    End If
                Next
            End If

            ' The provider's ExtendedRowInfos link each data row to its document and element key;
            ' paths are normalized so different file forms of one drawing count once.
            Dim docs As New List(Of String)
            For Each row In rows
                If m_Provider.ExtendedRowInfos.ContainsKey(row) Then
                    Dim erow = m_Provider.ExtendedRowInfos(row)
                    If Not docs.Contains(GetDWFPath(erow.DocumentPath)) Then docs.Add(GetDWFPath(erow.DocumentPath))
                End If
            Next

            ' Does nothing when no selected row has document info or when the rows span more than
            ' one drawing.
            If docs.Count = 0 OrElse docs.Count > 1 Then Exit Sub

            If GetDWFPath(XMLDoc.CurrentXMLDoc.XMLPath) <> docs(0) Then
                Dim olddoc = GetDWFPath(XMLDoc.CurrentXMLDoc.XMLPath)
                m_PlugInManager.OpenDrawing(docs(0))
                ' Waits until the current document's path changes away from the old one, with
                ' DoEvents letting the opening drawing become current.
                While GetDWFPath(XMLDoc.CurrentXMLDoc.XMLPath) = olddoc
                    Application.DoEvents()
                    Threading.Thread.Sleep(50)
                End While
            End If

            Dim objs As New List(Of TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase)
            For Each row In rows
                Dim extednded = m_Provider.ExtendedRowInfos(row)
                If XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects.ContainsKey(extednded.ElementKey) Then
                    objs.Add(XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects(extednded.ElementKey))
                End If
            Next

            ' Failures here are swallowed, such as zooming when no graph object matched and the
            ' list is empty, so the code below still runs.
            Try
                m_PlugInManager.ZoomOnElement(objs(0))
                If CType(sender, ToolStripMenuItem).Name = "mnuSelectElement" Then
                    XMLDoc.CurrentXMLDoc.GraphDoc.BeginSelectTransaction()
                    XMLDoc.CurrentXMLDoc.GraphDoc.DeselectObjects()
                    For Each obj In objs
                        obj.SelectMe(True)
                    Next
                End If
            Catch ex As Exception

            End Try
            XMLDoc.CurrentXMLDoc.GraphDoc.EndSelectTransaction()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Strips the known extensions and adds ".dwf", so forms of one drawing compare equal. Example:
    ''' "C:\p\plan.xml.gzip" loses ".gzip", then ".xml", giving "C:\p\plan.dwf".
    ''' </summary>
    Private Function GetDWFPath(Path As String) As String
        Return Path.Replace(".rkvv", "").Replace(".gzip", "").Replace(".xml", "").Replace(".dwf", "").Replace(".rzip", "") + ".dwf"
    End Function

    Private Sub tsmHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmHelp.Click
        PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/themenbericht.chm::/themenbericht.htm#themerep_desc")
    End Sub

    Public Event PropertiesValueChanged(sender As Object, e As ThemeReportPropertiesValueChangedEventArgs) Implements IThemeReport.PropertiesValueChanged
    Public Event ThemeReportValueChanged(sender As Object, e As ThemeReportValueChangedEventArgs) Implements IThemeReport.ThemeReportValueChanged

    ''' <summary>
    ''' Changing the shown table saves the old table's layout, binds the new table, then loads its
    ''' stored layout or resets the column tree to default, refreshes editable columns and read-only
    ''' state, and notifies listeners.
    ''' </summary>
    Public Property DataSource As Object Implements IThemeReport.DataSource
        Get
            Return dvReport.DataSource
        End Get
        Set(ByVal value As Object)
            ' Tables are compared by ToString, which for a DataTable is its name; reassigning the
            ' same table or setting Nothing skips the save.
            If value IsNot Nothing AndAlso (Me.dvReport.DataSource IsNot Nothing AndAlso Me.dvReport.DataSource.ToString <> value.ToString) Then
                Dim currentDataSource As DataTable = Me.dvReport.DataSource

                ' Saved under the old table's name with the same flag btnSaveView_Click uses.
                FMultiThemeReportSaving.FMultiThemeReportSaving.SaveSchema(m_ds, currentDataSource.ToString, dvReport, pCurrentUserID, True)
            End If
            If value IsNot Me.dvReport.DataSource Then
                dvReport.DataSource = value
            End If

            If value IsNot Nothing Then
                Dim dt As DataTable = DBLayerThemeReport.SelectSchemataByThema(m_ds, pCurrentUserID, "Themenbericht", value.ToString, True)
                ' The first row's SDV column holds the serialized grid layout that LoadSchema
                ' applies.
                If dt.Rows.Count > 0 Then
                    Dim sdv As DataVisualizer.SerializeableDataVisualizer = CType(dt.Rows(0)("SDV"), DataVisualizer.SerializeableDataVisualizer)
                    FMultiThemeReportSaving.FMultiThemeReportSaving.LoadSchema(Me.dvReport, Me.cmbTables, sdv)
                Else
                    ' Without a stored layout, only the "themenfelder" tree node is left checked.
                    ResetCheckedNodes()
                End If
            End If

            ' Editable columns come from the category tree, so they are computed only after the
            ' layout has been loaded.
            SetEditableColumns()

            dvReport.IsReadOnly = dvReport.IsReadOnly 'Refresh IsReadOnly, for modifying editcolumnmames and new columns
            OnPropertyChanged("DataSource")
        End Set
    End Property

    ''' <summary>
    ''' Wraps the grid's read-only state and notifies listeners when it is set.
    ''' </summary>
    Public Property IsReadOnly As Boolean Implements IThemeReport.IsReadOnly
        Get
            Return dvReport.IsReadOnly
        End Get
        Set(ByVal value As Boolean)
            dvReport.IsReadOnly = value
            OnPropertyChanged("IsReadOnly")
        End Set
    End Property

    ''' <summary>
    ''' Sets the editable columns to the child nodes of the root node named "Themenfelder".
    ''' </summary>

    Private Sub SetEditableColumns()
        ' Only top-level nodes whose Name is exactly "Themenfelder" count, while ResetCheckedNodes
        ' compares Text without regard to case.
        Dim l As New List(Of String)
        For Each n As TreeNode In dvReport.CategoryTree.Nodes
            If n.Name = "Themenfelder" Then
                For Each c As TreeNode In n.Nodes
                    l.Add(c.Name)
                Next
            End If
        Next

        ' Cleared first, so columns of the earlier table do not stay editable.
        dvReport.EditableColumnNames.Clear()
        dvReport.EditableColumnNames.AddRange(l)
    End Sub

    ''' <summary>
    ''' Passes a user's grid edit on to listeners as the column's DataPropertyName and the edited
    ''' DataRow, but ignores changes made by the handlers below.
    ''' </summary>
    Private Sub OnDVReportDataChanged(sender As Object, e As DataGridViewCellEventArgs)
        If Not m_DataChanging Then

            Dim cell = dvReport.MainGrid.Item(e.ColumnIndex, e.RowIndex)

            Dim args = New ThemeReportValueChangedEventArgs(cell.OwningColumn.DataPropertyName, {CType(cell.OwningRow.DataBoundItem.Row, DataRow)})

            'clear filters
            Dim adatagv As ADGV.AdvancedDataGridView = dvReport.MainGrid
            adatagv.ClearFilter(False, Nothing)

            RaiseEvent ThemeReportValueChanged(Me, args)
        End If
    End Sub

    'aufgerufen von ELDATIA...
    Public Sub OnThemeReportValueChanged(sender As Object, e As ThemeReportValueChangedEventArgs) Implements IThemeReport.OnThemeReportValueChanged
        ' Only rows from a table with the same name are used; they are matched on "op_elementname"
        ' and only the first match gets the value of column e.Name. Example: an incoming row with
        ' "op_elementname" K1 updates the first K1 row.
        If TypeOf DataSource Is DataTable Then
            Dim dt As DataTable = DataSource
            m_DataChanging = True
            ' Finally clears the guard even if a write throws, so later user edits are still
            ' passed on.
            Try
                For Each row In e.Rows
                    If row.Table.TableName = dt.TableName AndAlso row.Table.Columns.Contains("op_elementname") AndAlso dt.Columns.Contains("op_elementname") Then
                        Dim objName = row("op_elementname").ToString
                        Dim filteredRows = (From r In dt.Rows.Cast(Of DataRow) Where r("op_elementname") = objName)
                        If filteredRows.Count > 0 Then
                            filteredRows(0)(e.Name) = row(e.Name)
                        End If
                    End If
                Next
            Finally
                m_DataChanging = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes one property value into the first row whose "op_elementname" equals the element ID; a
    ''' Nothing value, a missing column or a read-only column leaves the table unchanged.
    ''' </summary>
    Public Sub OnPropertiesValueChanged(sender As Object, e As ThemeReportPropertiesValueChangedEventArgs) Implements IThemeReport.OnPropertiesValueChanged
        If TypeOf DataSource Is DataTable Then
            Dim dt As DataTable = DataSource
            m_DataChanging = True
            Try
                If dt.Columns.Contains("op_elementname") AndAlso e.PropertyValue IsNot Nothing Then
                    Dim objId = e.ElementId
                    Dim filteredRows = (From r In dt.Rows.Cast(Of DataRow) Where r("op_elementname") = objId)
                    If filteredRows.Count > 0 AndAlso dt.Columns.Contains(e.PropertyName) AndAlso Not dt.Columns(e.PropertyName).ReadOnly Then
                        filteredRows(0)(e.PropertyName) = e.PropertyValue
                    End If
                End If
            Finally
                m_DataChanging = False
            End Try
        End If
    End Sub

    Public Event PropertyChanged(sender As Object, e As ComponentModel.PropertyChangedEventArgs) Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged for the given property name; the DataSource and IsReadOnly setters
    ''' call it.
    ''' </summary>
    Private Sub OnPropertyChanged(name As String)
        RaiseEvent PropertyChanged(Me, New ComponentModel.PropertyChangedEventArgs(name))
    End Sub

    ''' <summary>
    ''' Saves the current layout under the selected table's name, and does nothing when no table is
    ''' selected.
    ''' </summary>
    Private Sub btnSaveView_Click(sender As Object, e As EventArgs) Handles btnSaveView.Click
        If cmbTables.SelectedValue Is Nothing Then Exit Sub
        FMultiThemeReportSaving.FMultiThemeReportSaving.SaveSchema(m_ds, cmbTables.SelectedValue.ToString, dvReport, pCurrentUserID, True)

        MessageBox.Show("Die Ansicht wurde gespeichert.", "Themenbericht", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Deletes the user's stored schema for this table, then reassigns the same table: that skips
    ''' the setter's save branch but reruns its schema lookup and refreshes; the tree checks are
    ''' then reset to default.
    ''' </summary>
    Private Sub btnResetView_Click(sender As Object, e As EventArgs) Handles btnResetView.Click
        Try
            DBLayerThemeReport.DeleteTemporarySchema(m_ds, pCurrentUserID, cmbTables.SelectedValue.ToString)
            Me.DataSource = Me.DataSource

            ResetCheckedNodes()
        Catch ex As Exception
            LogHandler.ShowError(Me.GetType, "Fehler beim Zurücksetzen der Ansicht: ", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Checks only the top-level "themenfelder" node, matched on Text without regard to case, and
    ''' unchecks every other top-level node; nodes already in the right state are not changed.
    ''' </summary>
    Private Sub ResetCheckedNodes()
        For Each n As TreeNode In dvReport.CategoryTree.Nodes
            If n.Text.ToLower = "themenfelder" AndAlso n.Checked = False Then
                n.Checked = True
            ElseIf n.Text.ToLower <> "themenfelder" AndAlso n.Checked Then
                n.Checked = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Saves under a name the user types, with the table name as default; an empty entry, including
    ''' Cancel, saves nothing.
    ''' </summary>
    Private Sub tsbSaveSchema_Click(sender As Object, e As EventArgs) Handles tsbSaveSchema.Click
        ' -- user eingabe des schema namen abfragen
        Dim Name As String = InputBox("Geben Sie bitte einen Namen für das Schema ein.", "Speichern...", Convert.ToString(cmbTables.SelectedValue))
        If Name <> String.Empty Then
            FMultiThemeReportSaving.FMultiThemeReportSaving.SaveSchema(m_ds, Name, dvReport, pCurrentUserID, False)
        End If
    End Sub

    ''' <summary>
    ''' Both buttons open the schema picker and apply the chosen row's SDV layout to the grid and
    ''' combo; the dialog is disposed either way.
    ''' </summary>
    Private Sub tsbLoadSchema_Click(sender As Object, e As EventArgs) Handles btnLoad.Click, tsbLoadSchema.Click
        Try
            Dim frmSchema As New FSchemaAuswahl(m_ds, pCurrentUserID)
            frmSchema.StartPosition = FormStartPosition.CenterParent
            If frmSchema.ShowDialog() = DialogResult.OK Then
                Dim sdv As DataVisualizer.SerializeableDataVisualizer = CType(frmSchema.SelectedDataRow("SDV"), DataVisualizer.SerializeableDataVisualizer)
                FMultiThemeReportSaving.FMultiThemeReportSaving.LoadSchema(Me.dvReport, Me.cmbTables, sdv)
            End If
            frmSchema.Dispose()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMultiThemeReport), "Fehler beim Laden des Schemas.", ex)
        End Try
    End Sub
End Class
