' Shows the file links and Termine entries attached to one selected graph node, with optional
' document previews. Setting SelectedGraphNode drives everything: OpenNodeLinks rebuilds the
' document list and adds a preview for each link that asks for one, and Termine2List fills the
' Termine list. Each document list row keeps its link string in Tag, and handlers turn that string
' back into the link object through GetFileLinkP on the node before acting. The Termine list's Tag
' holds the node or link it currently shows, so the add, edit and delete handlers work on that
' owner's collection. When the user closes the window it is only hidden, so the same instance
' keeps its selection.
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib.Infrastructure

Public Class FileLinksDoc

    ''' <summary>
    ''' Raised with Nothing for both arguments after a link is deleted, and with the link as sender
    ''' when its properties are requested, so listeners must handle both forms.
    ''' </summary>
    Public Event SelectFileLinkChanged(ByVal sender As Object, ByVal e As EventArgs)

    ''' <summary>
    ''' Backing field for SelectedGraphNode; it is Nothing whenever no node is selected, which is
    ''' why most handlers test it first.
    ''' </summary>
    Private pSelectedGraphNode As TORTERIOGraphNode

    Public Sub New()

        ' Dieser Aufruf ist für Designer erforderlich.
        InitializeComponent()

        ' Converts the bitmap resource into the form's window icon.
        Icon = Win32.Win32API.IconFromBitmap(Global.TORTERIO.My.Resources.Resources.Dateiverknuepfung_32)
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Private Sub FileLinksDoc_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Plug-ins get four hosts: the document list panel, both halves of the Termine split
        ' container, and the form itself. The step is skipped when no plug-in manager instance
        ' exists.
        If PlugInLib.PlugInManager.Instance IsNot Nothing Then
            With PlugInLib.PlugInManager.Instance
                .SetExtensionPoint(ExtensionPoints.ELDATIAView_FileLinkContainer_Link, splDocuments.Panel1)
                .SetExtensionPoint(ExtensionPoints.ELDATIAView_FileLinkContainer_Appointment, splTermine.Panel1)
                .SetExtensionPoint(ExtensionPoints.ELDATIAView_FileLinkContainer_Preview, splTermine.Panel2)
                .SetExtensionPoint(ExtensionPoints.ELDATIAView_FileLinkContainer_Main, Me)
            End With
        End If
    End Sub

    Public Property SelectedGraphNode() As TORTERIOGraphNode
        Get
            Return pSelectedGraphNode
        End Get
        Set(ByVal value As TORTERIOGraphNode)
            ' Setting Nothing clears both lists and disposes the previews. Otherwise OpenNodeLinks
            ' rebuilds the documents and then the node's own entries fill the Termine list, so
            ' that list always starts at node level rather than at a link.
            pSelectedGraphNode = value
            If pSelectedGraphNode Is Nothing Then
                lstDocuments.Items.Clear()
                lstTermine.Items.Clear()
                ClearNodeLinkPreviewPreviews()
            Else
                OpenNodeLinks(pSelectedGraphNode)
                Termine2List(pSelectedGraphNode)
            End If
        End Set
    End Property

    Private Sub cmnuDocumentList_ItemClicked(ByVal sender As Object, ByVal e As ToolStripItemClickedEventArgs) Handles cmnuDocumentList.ItemClicked
        ' The drop-down closes before any dialog below is opened.
        CType(sender, ToolStripDropDown).Close()
        ' Menu items are matched by lower-cased control name, so each branch compares against the
        ' name of one menu item.
        Dim LStrItemName As String = e.ClickedItem.Name.ToLower()
        If LStrItemName = mnuDelete1.Name.ToLower Then
            ' The menu's Tag was set in MouseDown to the selected row's link string, and
            ' GetFileLinkP looks up the link object by that string.
            Dim lLink = pSelectedGraphNode.GetFileLinkP(cmnuDocumentList.Tag)
            If lLink IsNot Nothing Then
                pSelectedGraphNode.RemoveFileLink(lLink)
                ' Nothing as sender tells listeners that no link is selected any more.
                RaiseEvent SelectFileLinkChanged(Nothing, Nothing)
                lLink = Nothing
                ' Only the list row is removed; the list is not rebuilt.
                lstDocuments.Items.Remove(lstDocuments.SelectedItems(0))
            End If
        ElseIf LStrItemName = mnuAdd1.Name.ToLower Then
            Dim ODlg As New OpenFileDialog
            ODlg.Filter = "Alle Dateien|*.*"
            ODlg.CheckFileExists = True
            ' Several files may be picked at once, and each one is handled separately in the loop
            ' below.
            ODlg.Multiselect = True

            If ODlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                If ODlg.FileNames.Length > 0 Then
                    Dim lNewLink As TORTERIOFileLink
                    For lIdx = 0 To ODlg.FileNames.Length - 1
                        lNewLink = New TORTERIOFileLink
                        lNewLink.Link = ODlg.FileNames(lIdx)
                        ' Duplicates are found by link string. A file already linked to the node
                        ' is reported and skipped, while the rest of the selection is still added.
                        ' For example, picking three files of which one is already linked adds two
                        ' rows and shows one message.
                        If pSelectedGraphNode.GetFileLinkP(ODlg.FileNames(lIdx)) Is Nothing Then

                            pSelectedGraphNode.AddFileLink(lNewLink)
                            Dim ListEntry As ListViewItem = lstDocuments.Items.Add(lNewLink.FileName)
                            ListEntry.Tag = lNewLink.Link

                            ' The image list is keyed by file extension; an extension with no
                            ' image falls back to the "default" key.
                            If imgDocuments.Images(lNewLink.FileExtension) Is Nothing Then
                                ListEntry.ImageKey = "default"
                            Else
                                ListEntry.ImageKey = lNewLink.FileExtension
                            End If
                        Else
                            'Datei existyert bereits, eine weiterer Verknüpfung auf die gleiche Datei ist somit nicht notwendig!
                            MsgBox("Achtung, diese Datei (" & lNewLink.FileNameExtLess & ") ist bereits vorhanden! Datei wird nicht hinzugefügt!", MsgBoxStyle.Critical)
                        End If
                    Next
                End If
            End If
        ElseIf LStrItemName = mnuLinkProperties.Name.ToLower Then
            If lstDocuments.SelectedItems.Count > 0 AndAlso pSelectedGraphNode IsNot Nothing Then
                Dim lLink = pSelectedGraphNode.GetFileLinkP(lstDocuments.SelectedItems(0).Tag)
                If lLink IsNot Nothing Then
                    ' The chosen link is passed as sender, and the Termine list switches from the
                    ' node to that link's entries.
                    RaiseEvent SelectFileLinkChanged(lLink, New EventArgs)
                    Me.Termine2List(lLink)
                End If
            End If
        ElseIf LStrItemName = mnuLinkOpen.Name.ToLower Then
            If lstDocuments.SelectedItems.Count > 0 AndAlso pSelectedGraphNode IsNot Nothing Then
                Dim lLink = pSelectedGraphNode.GetFileLinkP(lstDocuments.SelectedItems(0).Tag)
                If lLink IsNot Nothing Then
                    lLink.OpenLink()
                End If
            End If
        ElseIf LStrItemName = mnuAutoLinkDir.Name.ToLower Then
            If pSelectedGraphNode IsNot Nothing Then
                Dim lFolderDlg As New FolderBrowserDialog
                ' The node's AutoLinkDir is preselected only when that folder still exists.
                If System.IO.Directory.Exists(pSelectedGraphNode.AutoLinkDir) Then
                    lFolderDlg.SelectedPath = pSelectedGraphNode.AutoLinkDir
                End If
                If lFolderDlg.ShowDialog = Windows.Forms.DialogResult.OK Then
                    pSelectedGraphNode.AutoLinkDir = lFolderDlg.SelectedPath()
                End If
                ' The links are reloaded even when the dialog was cancelled.
                OpenNodeLinks(pSelectedGraphNode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a link's entries and stores the link in Tag, so later add, edit and delete calls
    ''' target it. The Collection is 1-based, so the loop runs from 1 to Count. Each row uses the
    ''' entry name as both key and text, and the edit and delete handlers look entries up by that
    ''' key.
    ''' </summary>
    Private Sub Termine2List(ByVal tLink As TORTERIOFileLink)
        lstTermine.Clear()
        lstTermine.Tag = tLink

        If tLink.Termine IsNot Nothing AndAlso tLink.Termine.Count > 0 Then
            Dim lCount As Integer = tLink.Termine.Count
            For Idx = 1 To lCount
                Dim item As ListViewItem = lstTermine.Items.Add(tLink.Termine(Idx).name, tLink.Termine(Idx).name, -1)
                ' Entry types without a matching image use the "Sonst" image.
                If imgTermine.Images(tLink.Termine(Idx).type) Is Nothing Then
                    item.ImageKey = "Sonst"
                Else
                    item.ImageKey = tLink.Termine(Idx).type
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' The node overload does the same as the link overload and also makes the list visible.
    ''' </summary>
    Private Sub Termine2List(ByVal tNode As TORTERIOGraphNode)
        lstTermine.Clear()
        lstTermine.Visible = True
        lstTermine.Show()
        lstTermine.Tag = tNode
        If tNode.Termine IsNot Nothing AndAlso tNode.Termine.Count > 0 Then
            Dim lCount As Integer = tNode.Termine.Count
            For Idx = 1 To lCount
                Dim item As ListViewItem = lstTermine.Items.Add(tNode.Termine(Idx).name, tNode.Termine(Idx).name, -1)
                If imgTermine.Images(tNode.Termine(Idx).type) Is Nothing Then
                    item.ImageKey = "Sonst"
                Else
                    item.ImageKey = tNode.Termine(Idx).type
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Activating a row opens its link, just like the open menu item.
    ''' </summary>
    Private Sub lstDocuments_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDocuments.ItemActivate
        If lstDocuments.SelectedItems.Count > 0 AndAlso pSelectedGraphNode IsNot Nothing Then
            Dim lLink = pSelectedGraphNode.GetFileLinkP(lstDocuments.SelectedItems(0).Tag)
            If lLink IsNot Nothing Then
                lLink.OpenLink()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A file drop supplies an array of paths. Any other data is read as one text string and
    ''' treated as a single link. Duplicates are skipped with a message, as in the add menu.
    ''' </summary>
    Private Sub lstDocuments_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDocuments.DragDrop
        If pSelectedGraphNode IsNot Nothing Then
            Dim lLinkNames() As String = Nothing
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                lLinkNames = e.Data.GetData(DataFormats.FileDrop)
            Else

                ' ReDim Preserve on a Nothing array creates a one-element array that holds the
                ' text.
                ReDim Preserve lLinkNames(0)
                lLinkNames(0) = e.Data.GetData(DataFormats.Text)
            End If
            Dim lNewLink As TORTERIOFileLink
            For Idx = 0 To lLinkNames.Length - 1
                lNewLink = New TORTERIOFileLink
                lNewLink.Link = lLinkNames(Idx)
                If pSelectedGraphNode.GetFileLinkP(lLinkNames(Idx)) Is Nothing Then

                    pSelectedGraphNode.AddFileLink(lNewLink)
                    Dim ListEntry As ListViewItem = lstDocuments.Items.Add(lNewLink.FileName)
                    ListEntry.Tag = lNewLink.Link
                    If imgDocuments.Images(lNewLink.FileExtension) Is Nothing Then
                        ListEntry.ImageKey = "default"
                    Else
                        ListEntry.ImageKey = lNewLink.FileExtension
                    End If
                Else
                    'Node existiert bereits
                    MsgBox("Achtung, diese Datei ist bereits vorhanden! Datei wurde nicht hinzugefügt!", MsgBoxStyle.Critical)
                End If
            Next
        Else
            ' With no node selected, nothing is added and the user is told.
            MsgBox("Kein Element ausgewählt!", MsgBoxStyle.Information, "Datei hinzufügen...")
        End If
    End Sub

    Private Sub lstDocuments_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles lstDocuments.DragEnter
        ' File drops are shown as copy, text as move, and other data is refused. With no node
        ' selected, Effect is left untouched.
        If pSelectedGraphNode IsNot Nothing Then
            'Datei-Drops sollen erlaubt sein
            If e.Data.GetDataPresent(DataFormats.FileDrop) Then
                e.Effect = DragDropEffects.Copy
            ElseIf e.Data.GetDataPresent(DataFormats.Text) Then
                e.Effect = DragDropEffects.Move
            Else
                e.Effect = DragDropEffects.None
            End If
        End If
    End Sub


    ''' <summary>
    ''' The context menu is attached only while a node exists, shown by hand on a right click, and
    ''' detached again at the end, so the list never keeps it as its automatic menu.
    ''' </summary>
    Private Sub lstDocuments_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstDocuments.MouseDown
        If pSelectedGraphNode IsNot Nothing Then
            lstDocuments.ContextMenuStrip = cmnuDocumentList
        End If
        If e.Button = Windows.Forms.MouseButtons.Right Then
            If pSelectedGraphNode IsNot Nothing Then
                If lstDocuments.SelectedItems.Count > 0 Then
                    cmnuDocumentList.Items(mnuDelete1.Name).Enabled = True
                    cmnuDocumentList.Items(mnuLinkProperties.Name).Enabled = True
                    cmnuDocumentList.Items(mnuLinkOpen.Name).Enabled = True
                    ' The selected row's link string is stored for the delete branch of the menu
                    ' handler.
                    cmnuDocumentList.Tag = lstDocuments.SelectedItems(0).Tag
                Else
                    ' With no row selected, the per-item commands are disabled, while add and the
                    ' auto-link folder stay available.
                    cmnuDocumentList.Items(mnuDelete1.Name).Enabled = False
                    cmnuDocumentList.Items(mnuLinkProperties.Name).Enabled = False
                    cmnuDocumentList.Items(mnuLinkOpen.Name).Enabled = False
                    cmnuDocumentList.Tag = Nothing
                End If
            End If
        End If

        If pSelectedGraphNode IsNot Nothing Then
            If e.Button = Windows.Forms.MouseButtons.Right Then
                cmnuDocumentList.Show(lstDocuments, New Point(e.X, e.Y))
            End If
        End If

        lstDocuments.ContextMenuStrip = Nothing
    End Sub

    ''' <summary>
    ''' Selecting a document switches the Termine list to that link. When nothing is selected, only
    ''' the rows are cleared, and the Termine list's Tag still names the previous owner.
    ''' </summary>
    Private Sub lstDocuments_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstDocuments.ItemSelectionChanged
        If lstDocuments.SelectedItems.Count > 0 Then
            Dim lLink = pSelectedGraphNode.GetFileLinkP(lstDocuments.SelectedItems(0).Tag)
            If lLink IsNot Nothing Then
                Termine2List(lLink)

            Else
                lstTermine.Items.Clear()
            End If
        Else
            lstTermine.Items.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Ausgelöst bei einem Doppelklick in die freie Oberfläche
    ''' </summary>
    Private Sub lstDocuments_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstDocuments.MouseDoubleClick


    End Sub


    ''' <summary>
    ''' The owner's collection is taken from the Termine list's Tag before the dialog is built. A
    ''' new entry needs a selected node with an assigned GElement, and it records the current XML
    ''' path, the link name when a link owns the list, and the element name.
    ''' </summary>
    Private Sub tsbNewTermin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbNewTermin.Click
        Dim lList As Collection = Nothing
        If TypeOf lstTermine.Tag Is TORTERIOGraphNode Then
            lList = CType(lstTermine.Tag, TORTERIOGraphNode).Termine
        ElseIf TypeOf lstTermine.Tag Is TORTERIOFileLink Then
            lList = CType(lstTermine.Tag, TORTERIOFileLink).Termine
        End If
        If pSelectedGraphNode Is Nothing Then Return
        Dim lTermin As New TORTERIOTermin(lList)
        ' Nothing is changed unless the creation dialog returns OK.
        If lTermin.CreateDialogResult = Windows.Forms.DialogResult.OK Then
            If Me.SelectedGraphNode.GElement IsNot Nothing Then
                lTermin.ParFilename = XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.XMLPath
                If TypeOf lstTermine.Tag Is TORTERIOFileLink Then
                    lTermin.ParLink = CType(lstTermine.Tag, TORTERIOFileLink).Name
                End If
                lTermin.ParObject = Me.SelectedGraphNode.GElement.Name
                Dim ItemImage As String
                If imgTermine.Images(lTermin.Type) Is Nothing Then
                    ItemImage = "Sonst"
                Else
                    ItemImage = lTermin.Type
                End If
                lstTermine.Items.Add(lTermin.Name, lTermin.Name, ItemImage)
                ' Late-bound access to Termine works for either owner type, and a missing
                ' collection is created on first use.
                If lstTermine.Tag.Termine Is Nothing Then
                    lstTermine.Tag.Termine = New Collection
                End If
                ' Names are the collection keys, so adding a second entry with an existing name
                ' makes Collection.Add throw.
                lstTermine.Tag.Termine.Add(lTermin, lTermin.Name)
            Else
                MsgBox("Fehler in der internen Struktur, dem Selektiertem Element wurde kein Grafisches Element zugewiesen!", MsgBoxStyle.Critical, "Fehler...")
            End If
        End If
    End Sub

    Private Sub tsbDelTermin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelTermin.Click
        ' After confirmation, the entry is removed from the owner's collection by its row key, and
        ' then the row itself is removed.
        If lstTermine.SelectedItems.Count > 0 Then
            If MsgBox("Sind Sie sicher, dass Sie diesen Termin löschen wollen?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Termin löschen...") = MsgBoxResult.Yes Then
                Dim lList As Collection = Nothing
                If TypeOf lstTermine.Tag Is TORTERIOGraphNode Then
                    lList = CType(lstTermine.Tag, TORTERIOGraphNode).Termine
                ElseIf TypeOf lstTermine.Tag Is TORTERIOFileLink Then
                    lList = CType(lstTermine.Tag, TORTERIOFileLink).Termine
                End If
                If lList IsNot Nothing Then
                    lList.Remove(lstTermine.SelectedItems(0).Name)
                    lstTermine.Items.Remove(lstTermine.SelectedItems(0))
                Else
                    MsgBox("Fehler beim Löschen des Termins (Zusatzinformationen nicht vorhanden)!", MsgBoxStyle.Critical, "Fehler...")
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the selected entry in the FTermin dialog. On OK, the row is renamed and the collection
    ''' entry is re-keyed by removing the old name and adding the entry again under the new one,
    ''' because Collection keys cannot be changed in place. Any exception ends the handler silently.
    ''' </summary>
    Private Sub tsbEditTermin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbEditTermin.Click
        Try
            If lstTermine.SelectedItems.Count > 0 Then
                Dim lList As Collection = Nothing
                If TypeOf lstTermine.Tag Is TORTERIOGraphNode Then
                    lList = CType(lstTermine.Tag, TORTERIOGraphNode).Termine
                ElseIf TypeOf lstTermine.Tag Is TORTERIOFileLink Then
                    lList = CType(lstTermine.Tag, TORTERIOFileLink).Termine
                End If
                Dim lFTermin As New XMLStructure.FTermin(lList)
                Dim lItemName As String
                If lList IsNot Nothing Then
                    If lstTermine.SelectedItems.Count > 0 Then
                        lFTermin.Termin = lList(lstTermine.SelectedItems(0).Name.ToString)
                        lItemName = lFTermin.Termin.Name
                    End If
                    If lFTermin.ShowDialog = Windows.Forms.DialogResult.OK Then
                        lstTermine.SelectedItems(0).Name = lFTermin.Termin.Name
                        lstTermine.SelectedItems(0).Text = lFTermin.Termin.Name
                        lList.Remove(lItemName)
                        lList.Add(lFTermin.Termin, lFTermin.Termin.Name)
                    End If
                    lFTermin.Dispose()
                Else
                    MsgBox("Fehler beim Editieren des Termins (Zusatzinformationen nicht vorhanden)!", MsgBoxStyle.Critical, "Fehler...")

                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Activating a Termine row runs the same edit sequence as the edit button, and exceptions are
    ''' likewise swallowed.
    ''' </summary>
    Private Sub lstTermine_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstTermine.ItemActivate
        Try
            If lstTermine.SelectedItems.Count > 0 Then
                Dim lList As Collection = Nothing
                If TypeOf lstTermine.Tag Is TORTERIOGraphNode Then
                    lList = CType(lstTermine.Tag, TORTERIOGraphNode).Termine
                ElseIf TypeOf lstTermine.Tag Is TORTERIOFileLink Then
                    lList = CType(lstTermine.Tag, TORTERIOFileLink).Termine
                End If
                Dim lFTermin As New XMLStructure.FTermin(lList)
                Dim lItemName As String
                If lstTermine.SelectedItems.Count > 0 Then
                    lFTermin.Termin = lList(lstTermine.SelectedItems(0).Name.ToString)
                    lItemName = lFTermin.Termin.Name
                End If
                If lFTermin.ShowDialog = Windows.Forms.DialogResult.OK Then
                    lstTermine.SelectedItems(0).Name = lFTermin.Termin.Name
                    lstTermine.SelectedItems(0).Text = lFTermin.Termin.Name
                    lList.Remove(lItemName)
                    lList.Add(lFTermin.Termin, lFTermin.Termin.Name)
                End If
                lFTermin.Dispose()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lstTermine_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstTermine.MouseUp

        ' A right click opens the Termine menu at the cursor position.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            'zusätzliches Menü für Termin-Liste aua
            cmnuTermine.Show(lstTermine, e.Location)
        End If


    End Sub

    ''' <summary>
    ''' Clears both lists and all previews before rebuilding, so calling it again never duplicates
    ''' rows. Links whose IsValid is False get a red background, and each link may add its own
    ''' preview control.
    ''' </summary>
    Private Sub OpenNodeLinks(ByVal Node As XMLStructure.TORTERIOGraphNode)
        lstDocuments.Items.Clear()
        lstTermine.Items.Clear()
        ClearNodeLinkPreviewPreviews()
        If Node.FileLinks IsNot Nothing AndAlso Node.FileLinks.Count > 0 Then

            For Each Link As TORTERIOFileLink In Node.FileLinks
                Dim ListEntry As ListViewItem = lstDocuments.Items.Add(Link.FileName)
                ListEntry.Tag = Link.Link
                If Not Link.IsValid Then
                    ListEntry.BackColor = Color.Red
                End If
                If imgDocuments.Images(Link.FileExtension) Is Nothing Then
                    ListEntry.ImageKey = "default"
                Else
                    ListEntry.ImageKey = Link.FileExtension
                End If

                OpenNodeLinkPreview(Link)
            Next
        End If

    End Sub

    ''' <summary>
    ''' Links whose OpenPreview is False get no preview. The panel's Tag holds a running top offset
    ''' that grows by DocPrevHeight for each preview. For example, if Tag starts at 0 and
    ''' DocPrevHeight is 200, successive previews get Top values of 0, 200 and 400.
    ''' </summary>
    Private Sub OpenNodeLinkPreview(ByVal FileLink As XMLStructure.TORTERIOFileLink)
        If Not FileLink.OpenPreview Then Return
        Dim CurrentPreview As New DocPreview
        Me.Controls.Add(CurrentPreview)
        ' Setting Parent moves the control from the form into the preview panel.
        CurrentPreview.Parent = fpanItemContent
        CurrentPreview.Width = fpanItemContent.Width - 5
        CurrentPreview.Height = My.Settings.DocPrevHeight
        CurrentPreview.Visible = True
        CurrentPreview.Link = FileLink
        CurrentPreview.Dock = DockStyle.Top
        CurrentPreview.Top = fpanItemContent.Tag
        CurrentPreview.Left = 0
        fpanItemContent.Tag += My.Settings.DocPrevHeight
    End Sub

    Private Sub ClearNodeLinkPreviewPreviews()
        ' Layout is suspended while the controls are removed and disposed.
        Me.SuspendLayout()

        ' The controls are copied into an array before the panel is cleared, so they can be
        ' disposed after removal without changing the collection being looped over. With no
        ' controls the array is empty and the loop does nothing.
        Dim lOldControls(fpanItemContent.Controls.Count - 1) As Control
        fpanItemContent.Controls.CopyTo(lOldControls, 0)
        fpanItemContent.Controls.Clear()
        For Each lOldControl As Control In lOldControls
            lOldControl.Dispose()
        Next

        Me.ResumeLayout()

    End Sub

    Private Sub chkAnzeigen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAnzeigen.CheckedChanged
        ' The checkbox shows or collapses the preview half of the Termine split container.
        splTermine.Panel2Collapsed = Not chkAnzeigen.Checked
    End Sub

    Private Sub FileLinksDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Do not close the form, just hide it
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
End Class
