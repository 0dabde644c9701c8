' Handles the main window's menu and toolbar commands: pasting tab-separated property values into
' the selected graph node, building and switching the profile menu, opening print windows,
' selecting graph elements by theme or layer, admin login, plugin activation and closing. Print
' state travels through SessionService. Opening and closing the print window publishes
' "ELDATIAView_Print_WindowOpen" under the sender "ELDATIAView_Main", and OnSessionValueChanged
' reacts only to other senders, so the window never answers its own messages. Lazy plugins load in
' two stages: OpenPlugIn loads the dock content, and dockpanMain_ActiveContentChanged creates and
' initializes the plugin when its tab becomes active. Profile menu entries carry their profile key
' in the item Tag, with "$$STD$$" standing for the standard profile.
Imports System.Windows
Imports TORTERIO.XMLStructure
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.PlugInLib
Imports TORTERIO.Utilites
Imports System.Xaml
Imports System.Windows.Media.Media3D
Imports TORTERIO.TORTERIO2DEngine.Classes.Utilites
Imports TORTERIO.PlugInLib.Security

Partial Public Class FMainMDI
    Inherits System.Windows.Forms.Form

#Region "Fields"
#End Region

#Region "Profiles"
    ''' <summary>
    ''' Reads clipboard lines of the form "Name&lt;Tab&gt;Value" and writes each value into the
    ''' theme field of that name on the selected node. It then reselects the node and reports any
    ''' fields whose values failed the type check. pSelectedGraphNode is dereferenced without a
    ''' check, so a node must be selected first. Clipboard text without any tab character is ignored
    ''' entirely.
    ''' </summary>
    Private Sub PastProperties()
        If TORTERIO.Utilites.Clipboard.ContainsText Then
            Dim ClipText As String = TORTERIO.Utilites.Clipboard.GetText
            If ClipText.Contains(ControlChars.Tab) Then
                'Array from TabString
                Dim ListOfFieldNotParsable As String = ""

                'Text sollte mehrere Knoten enthalten. Wir gehen davon aus. 
                ClipText = ClipText.Replace(vbCrLf, ControlChars.Lf)
                ' Normalizing CRLF to LF first lets one split on LF handle both kinds of line
                ' ending; otherwise each value would keep a trailing carriage return.
                Dim AllProps() As String = ClipText.Split(ControlChars.Lf)
                If AllProps.Length > 0 Then
                    For Each prop As String In AllProps
                        ' Lines without a tab are skipped, such as the empty line left after a
                        ' final line break. Only the first two tab-separated columns are read, so
                        ' "Width<Tab>12<Tab>x" stores "12" in Width.
                        If prop.Contains(ControlChars.Tab) Then
                            Dim Node As TORTERIOGraphNode = pSelectedGraphNode
                            Dim PropName As String = prop.Split(ControlChars.Tab)(0)
                            Dim PropVal As String = prop.Split(ControlChars.Tab)(1)
                            Dim AddField As Boolean = False

                            'Feldnamen aufsplitten
                            Dim FieldDR As DataRow = pSelectedGraphNode.Theme.GetField(PropName)
                            ' Names that are not fields of the node's theme are dropped silently
                            ' and do not appear in the error message.
                            If FieldDR IsNot Nothing Then

                                ' An empty value leaves the field's current value untouched.
                                If PropVal.Length > 0 Then
                                    ' The theme's stored type code is mapped to a .NET type and
                                    ' compared by Name. Only Integer and Double are validated
                                    ' below; every other type is stored as raw text.
                                    Dim Typ As String = TORTERIOTheme.GetTypeFromThemeType(CStr(FieldDR.Item(TORTERIOTheme.ThemeFieldCols.TypeInt))).Name

                                    'Check if value is compatible
                                    If Typ = GetType(Integer).Name Then
                                        Try
                                            Integer.Parse(PropVal)
                                        Catch ex As FormatException
                                            ' AddField marks the value as unparsable. For an
                                            ' Integer field, "abc" makes Integer.Parse throw a
                                            ' FormatException, so the name goes to the error list
                                            ' and the value is not written.
                                            AddField = True
                                        End Try

                                    ElseIf Typ = GetType(Double).Name Then
                                        Try
                                            Double.Parse(PropVal)
                                        Catch ex As FormatException
                                            AddField = True
                                        End Try
                                    End If

                                    'Save value
                                    If AddField Then
                                        ListOfFieldNotParsable &= PropName & ","
                                    Else
                                        Node.ThemeFieldValColl.Item(PropName) = PropVal
                                    End If
                                End If
                            End If
                        End If
                    Next
                End If

                ' Reselecting the node makes the changed values show up. The node goes by value: SelectNode
                ' clears pSelectedGraphNode first, which a ByRef field argument would follow.
                SelectNode((pSelectedGraphNode))

                If ListOfFieldNotParsable.Length > 0 Then
                    ' Trims the last separator, so "Height,Depth," is shown as "Height,Depth" in
                    ' the message.
                    ListOfFieldNotParsable = ListOfFieldNotParsable.TrimEnd(","c)
                    LogHandler.ShowError(GetType(FMainMDI), CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$PastProperties")) & vbCrLf & ListOfFieldNotParsable, CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$PastProperties_TITLE")), Nothing)
                End If
            End If
        End If
    End Sub
#End Region

#Region "Profilefunktionen"
    ''' <summary>
    ''' Rebuilds the profile drop-down from ProfilesDocWnd.Profiles. Clear also removes the save,
    ''' lock and separator items, so they are added back first and stay at the top.
    ''' </summary>
    Private Sub UpdateProfileList()
        mnuProfileSelect.DropDownItems.Clear()
        mnuProfileSelect.DropDownItems.AddRange(New ToolStripItem() {mnuSaveProfile, mnuLockProfile, ToolStripSeparator3})
        'Now the old entries
        mnuProfileSelect.DropDownItems.Add("Standard").Tag = "$$STD$$"

        ' An empty or unknown current profile shows the bare caption. Otherwise the profile name
        ' is appended in brackets, with the "$$STD$$" key shown as "Standard", e.g. "<caption>
        ' (Standard)".
        If My.Settings.ss_CurrentProfile = String.Empty OrElse Not ProfilesDocWnd.Profiles.ContainsKey(My.Settings.ss_CurrentProfile) Then
            mnuProfileSelect.Text = CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuProfileSelect_1"))
        Else
            Dim curr As String = CStr(IIf(My.Settings.ss_CurrentProfile = "$$STD$$", "Standard", My.Settings.ss_CurrentProfile))
            Dim txt As String = CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.ToolStripMenuItem$mnuProfileSelect_1"))
            mnuProfileSelect.Text = String.Format("{0} ({1})", txt, curr)
        End If

        ' The separator is added only when at least one profile exists.
        If ProfilesDocWnd.Profiles.Count > 0 Then mnuProfileSelect.DropDownItems.Add(New ToolStripSeparator)

        For Each key As String In ProfilesDocWnd.Profiles.Keys
            ' The standard profile already has its fixed "Standard" entry above, so its key is
            ' skipped here to avoid listing it twice.
            If key <> "$$STD$$" Then
                Dim Prof As UserProfile = ProfilesDocWnd.Profiles.Item(key)
                Dim ProfName As String = ProfilesDocWnd.Profiles.Item(key).Name
                Dim TSMI As New System.Windows.Forms.ToolStripMenuItem(ProfName)
                ' The Tag holds the key, not the display name, because
                ' tsbProfileSelect_DropDownItemClicked passes the Tag to SetCurrentProfile.
                TSMI.Tag = Prof.Key
                mnuProfileSelect.DropDownItems.Add(TSMI)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Switches profile from the clicked entry's Tag. Separators are not ToolStripMenuItems, and
    ''' items with no Tag are ignored. "$$STD$$" is translated to String.Empty, the same value
    ''' UpdateProfileList treats as no profile chosen.
    ''' </summary>
    Private Sub tsbProfileSelect_DropDownItemClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles mnuProfileSelect.DropDownItemClicked
        If TypeOf e.ClickedItem Is ToolStripMenuItem Then
            If e.ClickedItem.Tag IsNot Nothing Then
                If e.ClickedItem.Tag.ToString = "$$STD$$" Then
                    ProfilesDocWnd.SetCurrentProfile(String.Empty, m_deserializeDockContent)
                Else
                    ProfilesDocWnd.SetCurrentProfile(e.ClickedItem.Tag.ToString, m_deserializeDockContent)
                End If
            End If
        End If
    End Sub

    Private Sub tsbSaveProfile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveProfile.Click
        ' Saves under the key held in My.Settings.ss_CurrentProfile at click time.
        ProfilesDocWnd.SaveProfileFunc(My.Settings.ss_CurrentProfile, True)
    End Sub

    Private Sub tsbLockProfile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLockProfile.CheckedChanged
        Try
            ' While pDropEvents is set, a check change is not written to any profile.
            If Not pDropEvents Then
                ' An empty current profile means the standard one. The key is stored as "$$STD$$"
                ' and saved so that the Fixed flag lands on that entry.
                If My.Settings.ss_CurrentProfile = String.Empty Then
                    My.Settings.ss_CurrentProfile = "$$STD$$"
                    My.Settings.Save()
                End If
                ' A key missing from Profiles makes Item throw. The empty catch swallows it, and
                ' UpdateFixedSate is then not called.
                ProfilesDocWnd.Profiles.Item(My.Settings.ss_CurrentProfile).Fixed = mnuLockProfile.Checked
                ProfilesDocWnd.UpdateFixedSate()
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Drucken"
    Private Sub tsbPrintFitAuto_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        OpenPrintWindow(True, False)
    End Sub

    Private Sub tsbPrintFitList_Click(sender As Object, e As EventArgs)
        OpenPrintWindow(False, True)
    End Sub

    ''' <summary>
    ''' Opens the simple print window, creating it only when none exists or the last one was
    ''' disposed. The fit flags are applied only at creation, so a still-live window keeps its first
    ''' flags: tsbPrintFitList after tsbPrintFitAuto still shows FitToPage True and FitToPageList
    ''' False.
    ''' </summary>
    Private Sub OpenPrintWindow(autoFit As Boolean, fitToNextScale As Boolean)
        Try
            If m_DlgSimplePrint Is Nothing OrElse m_DlgSimplePrint.IsDisposed Then
                m_DlgSimplePrint = New FSimplePrint(ViewerDocWnd)

                'add DWF Viewer
                m_DlgSimplePrint.DWFMain = ViewerDocWnd.DWFViewer
                m_DlgSimplePrint.FitToPage = autoFit
                m_DlgSimplePrint.FitToPageList = fitToNextScale
                m_DlgSimplePrint.Show()

                ' Published under "ELDATIAView_Main", which OnSessionValueChanged skips, so this
                ' does not trigger the viewer's print button again.
                SessionService.Set("ELDATIAView_Main", "ELDATIAView_Print_WindowOpen", 1)

                ' The close handler is attached once per instance, at creation, and resets the
                ' session flag to 0.
                AddHandler m_DlgSimplePrint.FormClosed, AddressOf OnPrintWindowClosed
            Else
                m_DlgSimplePrint.Show()
                SessionService.Set("ELDATIAView_Main", "ELDATIAView_Print_WindowOpen", 1)
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$OpenPrintWindow")), CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$OpenPrintWindow_TITLE")), ex)
        End Try
    End Sub

    Private Sub tsbPrintQuick_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The default PDF printer name falls back to "". An empty name shows a hint instead of
        ' printing.
        Dim StandardPrinterName As String = PropertyService.Get(Of String)("ELDATIAView.Printing.DefaultPDFPrinter", "")

        If Not StandardPrinterName = String.Empty Then
            Dim QuickPrinter As New DocumentPrinter
            QuickPrinter.QuickPrintUnscaled(ViewerDocWnd, StandardPrinterName)
        Else
            MsgBox(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$tsbPrintQuick_Click"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub OnPrintWindowClosed(sender As Object, e As FormClosedEventArgs)
        SessionService.Set("ELDATIAView_Main", "ELDATIAView_Print_WindowOpen", 0)
    End Sub
#End Region

#Region "Selection"
    ''' <summary>
    ''' Selects every graph object whose attached node has the theme ThemeName and deselects all
    ''' others inside one select transaction, returning the nodes' ThemeFieldValues. With no match
    ''' the result is an empty array, because Dim ReturnArr(-1) creates zero elements. Nothing means
    ''' there was no current graph document or an exception occurred.
    ''' </summary>
    Private Function SelectElementsByTheme(ByVal ThemeName As String) As TORTERIOTypeDescriptor()
        Try
            If XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then
                XMLDoc.CurrentXMLDoc.GraphDoc.BeginSelectTransaction()
                Dim SelList As New ArrayList
                ' An attached object that is not a TORTERIOGraphNode makes the cast throw. The
                ' catch below then ends the transaction and returns Nothing.
                For Each GElement As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In CType(XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects, ArrayList)
                    ' Objects with no attached node, or with a node that has no theme, are
                    ' deselected.
                    If GElement.AttachedObjects IsNot Nothing AndAlso CType(GElement.AttachedObjects, TORTERIOGraphNode).Theme IsNot Nothing Then
                        If CType(GElement.AttachedObjects, TORTERIOGraphNode).Theme.ThemeName = ThemeName Then
                            'Element selektieren
                            GElement.SelectMe(True)
                            SelList.Add(GElement.AttachedObjects)
                        Else
                            GElement.DeselectMe()
                        End If
                    Else
                        GElement.DeselectMe()
                    End If
                Next

                Dim ReturnArr(SelList.Count - 1) As TORTERIOTypeDescriptor
                For i As Integer = 0 To SelList.Count - 1
                    ReturnArr(i) = CType(SelList.Item(i), TORTERIOGraphNode).ThemeFieldValues
                Next

                ' The transaction ends before the return, so the fallback call after the catch is
                ' reached only when something failed.
                XMLDoc.CurrentXMLDoc.GraphDoc.EndSelectTransaction()
                Return ReturnArr
            End If
        Catch ex As Exception
        End Try

        ' Ends the transaction opened above when an exception interrupted the loop; with no
        ' document it does nothing.
        If XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then XMLDoc.CurrentXMLDoc.GraphDoc.EndSelectTransaction()

        Return Nothing
    End Function

    ''' <summary>
    ''' Uses the same selection pattern as SelectElementsByTheme, but matches on the layer name of
    ''' the node's own graph element and returns the nodes themselves. The node's theme is not
    ''' checked here.
    ''' </summary>
    Private Function SelectElementsByLayer(ByVal LayerName As String) As TORTERIOGraphNode()
        Try
            If XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then
                XMLDoc.CurrentXMLDoc.GraphDoc.BeginSelectTransaction()
                Dim SelList As New ArrayList
                For Each GElement As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In CType(XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects, ArrayList)
                    If GElement.AttachedObjects IsNot Nothing Then
                        ' A node whose GElement or Layer is Nothing throws here, and the whole
                        ' call then returns Nothing through the catch.
                        If CType(GElement.AttachedObjects, TORTERIOGraphNode).GElement.Layer.Name = LayerName Then
                            'Element selektieren
                            GElement.SelectMe(True)
                            SelList.Add(CType(GElement.AttachedObjects, TORTERIOGraphNode))
                        Else
                            GElement.DeselectMe()
                        End If
                    Else
                        GElement.DeselectMe()
                    End If
                Next
                XMLDoc.CurrentXMLDoc.GraphDoc.EndSelectTransaction()

                Dim ReturnArr(SelList.Count - 1) As TORTERIOGraphNode
                ' CopyTo fills the typed array; an empty list gives a zero-length array.
                SelList.CopyTo(ReturnArr)

                Return ReturnArr
            End If
        Catch ex As Exception
        End Try

        If XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then XMLDoc.CurrentXMLDoc.GraphDoc.EndSelectTransaction()

        Return Nothing
    End Function

    ''' <summary>
    ''' Sets the title to "ELDATIA-View - &lt;project name&gt;", or to the bare name when no project
    ''' is active. Either way the whole title text is replaced.
    ''' </summary>
    Private Sub OnActiveProjectChanged(sender As Object, e As EventArgs)
        Try
            If XMLProject.ActiveProject IsNot Nothing Then
                Text = "ELDATIA-View - " & XMLProject.ActiveProject.Name
            Else
                Text = "ELDATIA-View"
            End If
        Catch ex As Exception

        End Try
    End Sub

#End Region

#Region "Darstellungserkennungsmanager"
    Private Sub tsbPlanDarstellung_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPlanDarstellung.Click
        Using FPlanDarst As New FPlanDarstellung
            FPlanDarst.ShowDialog(Me)
        End Using

        ' The toolbar is refreshed after the modal dialog closes, whatever its result.
        PlanDarstellungsManager.RefreshToolBar(Nothing)
    End Sub

#End Region

#Region "DWF Layer Settings"
    Private Sub tsbLayerSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLayerSettings.Click
        ' The dialog edits the DWF layer window's collection. After it closes, the toolbar is
        ' refreshed and the layer settings are applied again, whatever the dialog result.
        Using FLayerSettings As New FLayerSettings(DWFLayerDocWnd.DWFLayerListCollection)
            FLayerSettings.ShowDialog(Me)
        End Using

        LayerSettingsManager.RefreshToolBar()
        LayerSettingsManager.ApplyLayerSettings(False)
    End Sub

    ''' <summary>
    ''' Forces a complete repaint. Marking the buffer image as ForcedRedraw keeps the next paint
    ''' from reusing the cached image; then the DWF viewer and the graph document both redraw.
    ''' </summary>
    Public Sub LayerSettingRequestRedraw(sender As Object, e As EventArgs)
        Try
            If XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.GraphDoc IsNot Nothing Then
                XMLDoc.CurrentXMLDoc.GraphDoc.BufferImageState = TORTERIO2DEngine.TORTERIODocuments.ISHGDocument.BufferImageStateEnum.ForcedRedraw
            End If
            ViewerDocWnd.DWFViewer.Refresh()
            ' This call sits outside the document check. With no current document it throws into
            ' the empty catch after the viewer has already refreshed.
            XMLDoc.CurrentXMLDoc.GraphDoc.ForceRedraw()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub OnSessionValueChanged(ByVal sender As Object, ByVal e As SessionValueChangedEventArgs)
        ' Values this form publishes itself under "ELDATIAView_Main" are ignored here. Only other
        ' senders drive this window.
        If e.Sender <> "ELDATIAView_Main" Then
            'ELDATIAView_Print_PlkCurrent_* session value
            If e.Key.ToLower Like "ELDATIAView_Print_PlkCurrent".ToLower & "*" Then
                ' For example, "ELDATIAView_Print_PlkCurrent_Scale" becomes "Scale" in the shared
                ' FSimplePrint.SessionValues. The prefix test ignores case, while Replace strips
                ' only the exact-case prefix.
                Dim VarName As String = e.Key.Replace("ELDATIAView_Print_PlkCurrent_", "")
                ' Adds or overwrites, so a repeated key keeps only its latest value.
                If FSimplePrint.SessionValues.ContainsKey(VarName) Then
                    FSimplePrint.SessionValues.Item(VarName) = e.NewValue
                Else
                    FSimplePrint.SessionValues.Add(VarName, e.NewValue)
                End If
            End If

            Select Case e.Key
                Case "ELDATIAView_Print_WindowOpen"
                    ' A value of 1 opens printing through the viewer's own print button; any other
                    ' value closes every open FSimplePrint.
                    If e.NewValue = 1 Then
                        ViewerDocWnd.tsbPrint_Click(Me, System.EventArgs.Empty)
                    Else
                        ' The viewer's print button opens the viewer's own dialog, not m_DlgSimplePrint: every open print window is closed.
                        For Each dlg As FSimplePrint In System.Windows.Forms.Application.OpenForms.OfType(Of FSimplePrint)().ToList()
                            dlg.Close()
                        Next
                    End If
                Case "ELDATIAView_ViewerDoc_Foreground"
                    ' Values other than 1 are ignored. DoEvents lets the activation be processed
                    ' before the handler returns.
                    If e.NewValue = 1 Then
                        ViewerDocWnd.Activate()
                        System.Windows.Forms.Application.DoEvents()
                    End If

                Case "ELDATIAView_Plugin_Foreground"
                    ' The value is a plugin name. The search through PlugIns compares names
                    ' case-insensitively, but the loaded-container lookups use the name exactly as
                    ' given.
                    If TypeOf e.NewValue Is String Then
                        'Open Plugin if Not open
                        If Not PlugInManager.Instance.LoadedPlugInContainers.ContainsKey(e.NewValue.ToString) Then
                            ' Only the first container whose PlugInName matches is opened.
                            For Each PContainer As PlugInContainer In PlugInManager.Instance.PlugIns.Values
                                If PContainer.PlugInName.ToLower = e.NewValue.ToString.ToLower Then
                                    OpenPlugIn(PContainer)
                                    Exit For
                                End If
                            Next
                        End If

                        'Activate plugin
                        If PlugInManager.Instance.LoadedPlugInContainers.ContainsKey(e.NewValue.ToString) Then
                            Dim PlugInForm As Form = PlugInManager.Instance.LoadedPlugInContainers.Item(e.NewValue.ToString)
                            ' Only dock contents are activated; other forms are left as they are.
                            If PlugInForm IsNot Nothing AndAlso TypeOf PlugInForm Is DockContent Then
                                CType(PlugInForm, DockContent).Activate()
                                System.Windows.Forms.Application.DoEvents()
                            End If
                        End If
                    End If

            End Select
        End If
    End Sub

    ''' <summary>
    ''' Loads a plugin's dock content unless it is already in LoadedPlugIns, or always when
    ''' IgnoreAlreadyOpened is True. Startup time is measured with DateAndTime.Timer, in seconds
    ''' since midnight, and logged.
    ''' </summary>
    Private Sub OpenPlugIn(ByVal PlugInCont As PlugInContainer, Optional ByVal IgnoreAlreadyOpened As Boolean = False)
        If Not PlugInManager.Instance.LoadedPlugIns.ContainsKey(PlugInCont.PlugInName) OrElse IgnoreAlreadyOpened Then
            Dim Started As Double = DateAndTime.Timer
            Dim NewContent As Object = PlugInManager.Instance.LoadInDockContent(PlugInCont, True, False)

            ' A lazy plugin with content is only logged here. Its creation and InitializePlugIn
            ' happen later in dockpanMain_ActiveContentChanged, when its tab is activated.
            If PlugInCont.LazyLoad AndAlso Not NewContent Is Nothing Then
                LogHandler.LogInfo(GetType(PlugInDoc), String.Format("PluginStartupTime - LazyLoad{0}{1}{2}{3}", ControlChars.Tab, PlugInCont.PlugInName, ControlChars.Tab, DateAndTime.Timer - Started))

            ElseIf Not PlugInCont.PlugIn Is Nothing Then
                ' InitializePlugIn runs only when a document is loaded.
                If Not XMLDoc.CurrentXMLDoc Is Nothing Then PlugInCont.PlugIn.InitializePlugIn(XMLDoc.CurrentXMLDoc.GraphDoc, XMLDoc.CurrentXMLDoc)
                LogHandler.LogInfo(GetType(PlugInDoc), String.Format("PluginStartupTime{0}{1}{2}{3}", ControlChars.Tab, PlugInCont.PlugInName, ControlChars.Tab, DateAndTime.Timer - Started))
            End If

        End If
    End Sub
#End Region

#Region "mnuAnsicht"

    ''' <summary>
    ''' Only an OK result with Authenticated set grants admin rights. OK with failed authentication
    ''' shows an error, and cancelling does nothing.
    ''' </summary>
    Private Sub tsbAdmin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAdmin.Click
        Using fLogin As New FLoginForm
            If fLogin.ShowDialog() = DialogResult.OK Then
                If fLogin.Authenticated Then
                    MakeAdmin()
                Else
                    LogHandler.ShowError(GetType(FMainMDI), CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$tsbAdmin_Click")), CStr(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$tsbAdmin_Click_TITLE")), Nothing)
                End If
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Unlocks the admin-only windows and menu entries and appends " (Administrator)" to the title
    ''' on each call. The steps run in order inside one Try, so an exception stops the remaining
    ''' ones and leaves later items hidden.
    ''' </summary>
    Private Sub MakeAdmin()
        Try
            ProfilesDocWnd.MakeAdmin()
            ThemeConfigDocWnd.MakeAdmin()
            Text = Text & " (Administrator)"
            mnuSaveProfile.Visible = True
            mnuLockProfile.Visible = True
            ToolStripSeparator3.Visible = True
            mnuLayerSettings.Visible = True
            mnuOpenFile.Visible = True
            mnuShowPfadTemp.Visible = True
            AnsichtToolStripMenuItem.Visible = True
            ViewerDocWnd.MakeAdmin()
        Catch ex As Exception
        End Try
    End Sub

#End Region

#Region "Close"

    Private Sub mnuCloseELDATIAView_Click(sender As Object, e As EventArgs) Handles mnuCloseELDATIAView.Click
        ' CheckXMLDocChanged runs before the confirmation, so it runs even if the user then
        ' answers No. Only Yes closes the form.
        CheckXMLDocChanged()

        If MsgBox(TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$mnuCloseELDATIAView_Click"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, TORTERIO.Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$mnuCloseELDATIAView_Click_TITLE")) = MsgBoxResult.Yes Then
            Me.Close()
        End If
    End Sub
#End Region

    Private Sub FMainMDI_KeyDown(sender As Object, e As KeyEventArgs) Handles toolContainerMain.KeyDown, Me.KeyDown

    End Sub

    Private Sub ShowDebugWindow(ByVal sender As Object, ByVal e As System.EventArgs)
        ' A new debug window is created on every call and is not kept by the form.
        Dim FD2 As New FDebug2
        FD2.Show()
    End Sub

    Private Sub tsmHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmHelp.Click
        ' The "ms-its:" prefix addresses the compiled HTML help file hilfesystem.chm.
        Call PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm")
    End Sub

    Private Sub SearchClosed(sender As Object, e As FormClosedEventArgs)
        ' Disposes whichever form raised FormClosed.
        CType(sender, Form).Dispose()
    End Sub

    ''' <summary>
    ''' Performs the deferred half of lazy loading. When an FDockContentTemplate becomes active and
    ''' its plugin has not been created, the plugin is created and given its layout parameters. It
    ''' is initialized with the current document when one exists, and then replaces all controls the
    ''' dock content held.
    ''' </summary>
    Private Sub dockpanMain_ActiveContentChanged(sender As Object, e As EventArgs) Handles dockpanMain.ActiveContentChanged
        If TypeOf dockpanMain.ActiveContent Is FDockContentTemplate Then
            Dim Fdock As FDockContentTemplate = CType(dockpanMain.ActiveContent, FDockContentTemplate)
            Dim Cont As PlugInContainer = Fdock.PlugIn

            'Lazy load
            If Cont.PlugIn Is Nothing AndAlso Cont.LazyLoad Then
                ' Later activations skip this block, because Cont.PlugIn is no longer Nothing once
                ' created.
                If Cont.PlugIn Is Nothing Then Cont.CreatePlugIn()

                If Not Cont.PlugIn Is Nothing Then
                    PlugInDocWnd.PManager.InitializePlugInLayoutParams(Cont.PlugIn, Fdock)
                    If Not XMLDoc.CurrentXMLDoc Is Nothing AndAlso Not XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then Cont.PlugIn.InitializePlugIn(XMLDoc.CurrentXMLDoc.GraphDoc, XMLDoc.CurrentXMLDoc)

                    Fdock.Controls.Clear()

                    Fdock.Controls.Add(Cont.PlugIn)

                End If

            End If

        End If
    End Sub

    ''' <summary>
    ''' Opens Explorer on the application data folder; a failure to start the process is shown as an
    ''' error.
    ''' </summary>
    Private Sub tsbShowUserprofile_Click(sender As Object, e As EventArgs) Handles mnuShowPfadUserprofile.Click
        Try
            Dim appDataPath = TORTERIO.PlugInLib.PlugInManager.AppDataPath

            Process.Start("explorer.exe", appDataPath)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$tsbShowUserprofile_Click")), CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1")), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens Explorer on the application temp folder, reporting failures in the same way as the
    ''' user profile command.
    ''' </summary>
    Private Sub tsbShowPfadTemp_Click(sender As Object, e As EventArgs) Handles mnuShowPfadTemp.Click
        Try
            Dim appTempPath = TORTERIO.PlugInLib.PlugInManager.AppTempPath

            Process.Start("explorer.exe", appTempPath)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$tsbShowPfadTemp_Click")), CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1")), ex)
        End Try
    End Sub
End Class
