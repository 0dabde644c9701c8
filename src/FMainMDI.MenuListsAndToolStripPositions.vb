' Fills several menus of the main MDI window from files and database rows, and stores and restores
' the tool strip layout. Help PDFs, profile backup files and saved theme report schemata each
' become menu items. Each item's Tag carries what its click handler needs: a path, a DataRow, or
' an anonymous object with a path and a date. Saving walks the control tree, records every
' ToolStrip in each ToolStripContainer panel, and writes the records as JSON into My.Settings,
' keyed by container name. Loading reads that JSON back and rejoins each strip to its recorded
' panel, finding containers and strips by name through recursive searches.
Option Explicit On
Imports System.Data
Imports System.IO
Imports TORTERIO.PlugInLib.FilePresenterInterface
Imports TORTERIO.PlugInLib
Imports TORTERIO.Settings
Imports TORTERIO.Classes
Imports System.Text.RegularExpressions
Imports System.Runtime.Serialization.Formatters.Soap
Imports TORTERIO.XMLStructure
Imports TORTERIO.Localization.ResourceManager
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.FMultiThemeReportSaving
Imports Newtonsoft.Json


Partial Public Class FMainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Zips a copy of the default log and opens a prefilled mail with the zip attached, using
    ''' late-bound COM automation. The live log is copied first, and the copy is what gets zipped.
    ''' </summary>
    Private Sub tsmSendLoggFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmSendLoggFile.Click

        Try
            Const MessageText = "TORTERIO.FMainMDI.MessageTextError$tsmSendLoggFile_Click"
            Dim strLog As String = PlugInManager.AppDataPath & "\Log\DefaultLog.txt"
            Dim strCopy As String = PlugInManager.AppDataPath & "\Log\CopyLog.txt"
            Dim strZip As String = PlugInManager.AppDataPath & "\Log\Log.zip"
            Dim objOutlookApp As Object

            If File.Exists(strLog) Then

                ' Leftovers from an earlier run are removed first, because File.Copy without
                ' overwrite throws when the target already exists.
                If File.Exists(strCopy) Then File.Delete(strCopy)
                If File.Exists(strZip) Then File.Delete(strZip)

                File.Copy(strLog, strCopy)

                Dim ZipFile As New Ionic.Zip.ZipFile(strZip)
                ' The empty directory argument puts the copy at the archive root instead of under
                ' its full folder path.
                ZipFile.AddFile(strCopy, "")
                ZipFile.Save()

                ' Late binding through CreateObject: if no such COM server is registered, this
                ' throws and the Catch shows the localized error.
                objOutlookApp = CreateObject("Outlook.Application")

                ' CreateItem(0) creates a mail item. Display(False) shows it non-modally, so the
                ' user reviews and sends it.
                With objOutlookApp.CreateItem(0)
                    .Subject = "ELDATIA-View Log-Datei" & " - " & PropertyService.Get("ELDATIAView.Costumer")
                    .To = "support@mail.example"
                    .Body = ""
                    .Attachments.Add(strZip)
                    .Display(False)
                End With
            Else
                MsgBox(CStr(Localization.ResourceManager.Instance.GetResource(MessageText)))
            End If

            ' When the log existed, the temporary copy is deleted here after the zip is saved. The
            ' zip stays in place for the attachment.
            File.Delete(strCopy)

        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), _
                CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$tsmSendLoggFile_Click_1")), _
                CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1")), ex)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one menu entry per Richtlinien_*.pdf file in the help folder, and does nothing when the
    ''' folder is missing. The regex takes the text between the prefix and the extension, so
    ''' ...\Richtlinien_Vertrieb.pdf is shown as Vertrieb. Tag keeps the full path for the click
    ''' handler.
    ''' </summary>
    Private Sub FillUnternehmensspezifischeEingaberichtlinien()
        Try
            If Directory.Exists(Path.Combine(PlugInManager.AppDataPath, "Help\pdf\")) Then
                Dim helpDirectory = Path.Combine(PlugInManager.AppDataPath, "Help\pdf\")
                Dim files = Directory.GetFiles(helpDirectory, "Richtlinien_*.pdf")
                Dim items As New List(Of ToolStripMenuItem)

                For Each s In files
                    ' The regex runs on the full path. The greedy .* stretches to the last place
                    ' where the lookahead matches, and the unescaped dot in that lookahead matches
                    ' any character.
                    Dim name = Regex.Match(s, "(?<=Richtlinien_).*(?=.pdf)")
                    Dim item = New ToolStripMenuItem()
                    item.Text = name.Value
                    item.Tag = s
                    AddHandler item.Click, AddressOf unternehmensRichtlinie_Click
                    items.Add(item)
                Next

                ' Existing drop-down entries are kept; the new items are appended after them.
                unternehmensRichtlinien.DropDownItems.AddRange(items.ToArray())
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), _
                CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$FillUnternehmensspezifischeEingaberichtlinien")), _
                CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1")), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tag holds the full PDF path set by FillUnternehmensspezifischeEingaberichtlinien.
    ''' Process.Start opens it with the viewer the shell associates with the file type.
    ''' </summary>
    Private Sub unternehmensRichtlinie_Click(sender As ToolStripMenuItem, e As EventArgs)
        Diagnostics.Process.Start(sender.Tag)
    End Sub

    ''' <summary>
    ''' Reads the web app URL from the WebConfig table of the active project's default data source
    ''' and opens it with the shell.
    ''' </summary>
    Private Sub ELDATIAViewToWEBStarten_Click(ByVal sender As System.Windows.Forms.ToolStripMenuItem, ByVal e As System.EventArgs) Handles ELDATIAViewToWEBStarten.Click
        Try
            Dim ds As TORTERIODataSource
            ds = XMLProject.ActiveProject.DefaultDataSource

            ' ISNULL turns a NULL VALUE into an empty string. A NULL value and an empty row
            ' therefore both fail the whitespace check below and reach the thrown exception.
            Dim sqlCommandText = "select ISNULL(VALUE,'') from WebConfig where NAME = 'ELDATIAView_URL'"
            Dim Url As String
            Url = ds.GetValue(sqlCommandText)
            If Not IsDBNull(Url) AndAlso Not String.IsNullOrWhiteSpace(Url) Then
                Process.Start(Url)
            Else
                ' Raised inside the Try so this case ends in the same localized error dialog as
                ' any other failure.
                Throw New Exception("Es wurde kein Link zur Web-App gefunden.")
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), _
                CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$ELDATIAViewToWEBStarten_Click")), _
                CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1")), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the viewer's "start with" menu from the theme report schemata returned for the
    ''' current user. It builds one submenu per thema value. If the plug-in manager, security
    ''' provider or user is missing, the null-conditional chain yields no value and user ID 0 is
    ''' used.
    ''' </summary>
    Public Sub FillThemenreportStartWithSave()
        Try
            Dim ds As TORTERIODataSource = XMLProject.ActiveProject.DefaultDataSource
            Dim userId = PlugInManager.Instance?.SecurityProvider?.CurrentUser?.ID
            If Not userId.HasValue Then userId = 0
            Dim schemas As DataTable = DBLayerThemeReport.SelectSchemata(ds, userId.Value, "Themenbericht", False)
            Dim menuitems = ViewerDocWnd.ThemenReportStartWithToolStripMenu.DropDownItems

            ' Cleared first, so repeated calls rebuild the menu instead of appending to it.
            menuitems.Clear()

            For Each dr As DataRow In schemas.Rows
                Dim zwThema = dr("thema")

                ' Rows with a NULL thema are skipped entirely and appear nowhere in the menu.
                If Not IsDBNull(zwThema) Then
                    ' ContainsKey looks items up by Name, and Name is set to the thema text. Rows
                    ' sharing a thema therefore land in one submenu: two rows with thema A give a
                    ' single A entry holding both names.
                    If Not menuitems.ContainsKey(CStr(zwThema)) Then
                        menuitems.Add(New ToolStripMenuItem(zwThema.ToString) With {.Name = CStr(zwThema)})
                    End If

                    ' The whole DataRow goes into Tag; ThemenreportStarWith_Click reads its id
                    ' column.
                    Dim tsmi As New ToolStripMenuItem With {.Text = CStr(dr("name")), .Tag = dr}
                    AddHandler tsmi.Click, AddressOf ThemenreportStarWith_Click
                    CType(menuitems.Item(zwThema.ToString), ToolStripMenuItem).DropDownItems.Add(tsmi)
                End If
            Next
        Catch ex As Exception
            ' Only logged, not shown to the user. Because the menu was cleared above, a failure
            ' leaves it partly filled.
            LogHandler.LogError(GetType(FMainMDI), $"Fehler beim Befï¿½llen des Themenbericht-Starten-Mit-Menï¿½s.{vbCrLf}{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Opens a theme report form, then loads the schema whose id comes from the clicked item's
    ''' DataRow into that form's grid and table combo.
    ''' </summary>
    Private Sub ThemenreportStarWith_Click(sender As ToolStripMenuItem, e As EventArgs)
        Try
            Dim FMultiThemeReport = OpenThemeReportForm(False)
            ' sender.Tag("id") is resolved by late binding on the DataRow stored in Tag.
            Dim dv = DBLayerThemeReport.SelectSchemaByID(XMLProject.ActiveProject.DefaultDataSource, CInt(sender.Tag("id")))
            FMultiThemeReportSaving.FMultiThemeReportSaving.LoadSchema(FMultiThemeReport.dvReport, FMultiThemeReport.cmbTables, dv)
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI),
                    CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$ThemenreportStarWith_Click")),
                    CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1")), ex)

        End Try
    End Sub

    ''' <summary>
    ''' Lists profile backups newest first. Each entry shows its timestamp in the current culture's
    ''' general format and its size in KB, rounded by Math.Round's default to-even rule. For
    ''' example, 1536 bytes gives 1.5, which rounds to 2; 2560 bytes gives 2.5, which also rounds to
    ''' 2.
    ''' </summary>
    Private Sub FillProfileBackupList()
        Try
            Dim files = Directory.GetFiles(Path.Combine(PlugInManager.AppDataPath, "Profile\"), "ishstd.profile.bak_*")
            Dim menuitems As New List(Of ToolStripMenuItem)

            For Each fName In files
                ' The 16 characters after the last underscore follow "yyyyMMddHHmmssff", as the
                ' backups are named when written. A shorter or unparsable name throws, and the
                ' outer Catch only logs it, so the whole list stays empty.
                Dim timeString = fName.Substring(fName.LastIndexOf("_") + 1, 16)
                Dim d = DateTime.ParseExact(timeString, "yyyyMMddHHmmssff", Threading.Thread.CurrentThread.CurrentCulture)

                Dim tsmi As New ToolStripMenuItem()

                Dim fileinfo = New FileInfo(fName)
                Dim length = fileinfo.Length

                tsmi.Text = $"{d:G} ({Math.Round(length / 1024)} KB)"
                ' The anonymous object's Path and Datum members are read later through late
                ' binding, in the sort below and in ProfilBackup_Click.
                tsmi.Tag = New With {.Path = fName, .Datum = d}
                AddHandler tsmi.Click, AddressOf ProfilBackup_Click

                menuitems.Add(tsmi)
            Next

            ' OrderBy followed by Reverse gives descending dates, so the most recent backup is at
            ' the top.
            Dim items = menuitems.OrderBy(Function(menuitem) menuitem.Tag.Datum).Reverse()

            ' Appended to any existing entries; the drop-down is not cleared first.
            ProfilbackupLadenToolStripMenuItem.DropDownItems.AddRange(items.ToArray())
        Catch ex As Exception
            LogHandler.LogError(GetType(FMainMDI), $"Fehler beim Befï¿½llen der Profilbackupliste: {ex}", ex)

        End Try
    End Sub

    ''' <summary>
    ''' After a Yes, renames the current profile to a userrestore backup and copies the chosen
    ''' backup into its place. It then clears pSaveProfileOnExit and closes the form, so the flag is
    ''' already false when the closing code runs.
    ''' </summary>
    Private Sub ProfilBackup_Click(sender As ToolStripMenuItem, e As EventArgs)
        ' {sender.Tag} formats the anonymous object, whose ToString lists both its Path and its
        ' Datum.
        Dim result = MessageBox.Show($"Wollen Sie wirklich das Profil {sender.Tag} laden?{vbCrLf}ELDATIA-View wird geschlossen.", "Information", MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If (result = DialogResult.Yes) Then
            ' Move throws if ishstd.profile is missing or the target name already exists. Such an
            ' exception is not caught in this method.
            File.Move(Path.Combine(PlugInManager.AppDataPath, "Profile", "ishstd.profile"), Path.Combine(PlugInManager.AppDataPath, "Profile", $"ishstd.profile.userrestore_bak_{Now:yyyyddMMHHmmssff}"))
            ' Tag.Path comes from Directory.GetFiles; when that path is rooted, Path.Combine
            ' returns it unchanged.
            File.Copy(Path.Combine(PlugInManager.AppDataPath, "Profile", CStr(sender.Tag.Path)), Path.Combine(PlugInManager.AppDataPath, "Profile", "ishstd.profile"))
            pSaveProfileOnExit = False
            Me.Close()
        End If
    End Sub

    Private Sub FMainMDI_AutoValidateChanged(sender As Object, e As EventArgs) Handles Me.AutoValidateChanged

    End Sub

    ''' <summary>
    ''' Gathers the strips of every ToolStripContainer in the form and stores them as one JSON
    ''' string in My.Settings.ToolStripPositions. Any failure is logged, not shown.
    ''' </summary>
    Private Sub SaveToolStripPositions()
        Try
            Dim positions As New Dictionary(Of String, List(Of ToolStripPosition))

            GetToolStripPositions(Me.Controls, positions)

            My.Settings.ToolStripPositions = JsonConvert.SerializeObject(positions)
            My.Settings.Save()

        Catch ex As Exception
            LogHandler.LogError(GetType(FMainMDI), $"Fehler beim Speichern der Toolstrippositionen: {ex}", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Depth-first walk that also looks inside a container's own children, so nested containers are
    ''' found. Dictionary.Add throws on a second container with the same Name, and
    ''' SaveToolStripPositions' Catch then logs that and skips the save.
    ''' </summary>
    Private Sub GetToolStripPositions(controls As Control.ControlCollection, ByRef positions As Dictionary(Of String, List(Of ToolStripPosition)))
        For Each ctrl As Control In controls
            If TypeOf ctrl Is ToolStripContainer Then
                Dim toolstripContainer = CType(ctrl, ToolStripContainer)

                Dim pos = SerializeToolStripContainer(toolstripContainer)
                positions.Add(toolstripContainer.Name, pos)
            End If

            If ctrl.HasChildren Then
                GetToolStripPositions(ctrl.Controls, positions)
            End If
        Next
    End Sub

    Private Function SerializeToolStripContainer(container As ToolStripContainer) As List(Of ToolStripPosition)
        Dim result As New List(Of ToolStripPosition)

        ' Each record keeps its panel name ("Top", "Bottom", "Left" or "Right");
        ' FindToolStripPanel maps these exact strings back to panels on load.
        result.AddRange(GetToolStripPanelPosition(container, container.TopToolStripPanel, "Top"))
        result.AddRange(GetToolStripPanelPosition(container, container.BottomToolStripPanel, "Bottom"))
        result.AddRange(GetToolStripPanelPosition(container, container.LeftToolStripPanel, "Left"))
        result.AddRange(GetToolStripPanelPosition(container, container.RightToolStripPanel, "Right"))

        Return result
    End Function

    Private Function GetToolStripPanelPosition(container As ToolStripContainer, panel As ToolStripPanel, panelName As String) As List(Of ToolStripPosition)
        Dim result As New List(Of ToolStripPosition)

        ' i counts all of the panel's controls, not only ToolStrips, and is stored with the
        ' strip's location and dock.
        For i As Integer = 0 To panel.Controls.Count - 1
            If TypeOf panel.Controls(i) Is ToolStrip Then
                Dim toolstrip = CType(panel.Controls(i), ToolStrip)
                result.Add(New ToolStripPosition(container.Name, panelName, toolstrip.Name, toolstrip.Location, toolstrip.Dock, i))
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' Restores the layout written by SaveToolStripPositions. An empty setting does nothing.
    ''' Containers or strips that can no longer be found by name are skipped, and any exception is
    ''' logged.
    ''' </summary>
    Private Sub LoadToolStripPositions()
        Try
            If Not String.IsNullOrEmpty(My.Settings.ToolStripPositions) Then

                Dim positions = JsonConvert.DeserializeObject(Of Dictionary(Of String, List(Of ToolStripPosition)))(My.Settings.ToolStripPositions)

                For Each positionEntry In positions
                    Dim toolstripContainer = FindToolStripContainerByName(positionEntry.Key, Me.Controls)

                    If toolstripContainer IsNot Nothing Then
                        Try
                            ' The container is hidden and its layout suspended while strips are
                            ' rejoined. The inner Catch restores both before rethrowing, so a
                            ' failure does not leave the container hidden.
                            toolstripContainer.Visible = False
                            toolstripContainer.SuspendLayout()

                            ' Records from all four panels are joined in ascending Y order; for
                            ' example, a strip saved at Y 0 is joined before one saved at Y 25.
                            Dim positionList = (From d In positionEntry.Value
                                                Order By d.Location.Y).ToList()

                            For Each position In positionList
                                SetToolStripPanelPosition(toolstripContainer, position)
                            Next
                        Catch ex As Exception
                            toolstripContainer.Visible = True
                            toolstripContainer.ResumeLayout()
                            Throw ex
                        End Try

                        toolstripContainer.Visible = True
                        toolstripContainer.ResumeLayout()
                    End If
                Next
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(FMainMDI), $"Fehler beim Laden der Toolstrippositionen: {ex}", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Searches the whole form for the strip by name. A strip currently sitting in another
    ''' container can therefore be moved into a panel of this one.
    ''' </summary>
    Private Sub SetToolStripPanelPosition(container As ToolStripContainer, position As ToolStripPosition)
        Dim toolstrip = FindToolStripByName(position.ToolStripName, Me.Controls)

        If toolstrip IsNot Nothing Then
            Dim panel = FindToolStripPanel(container, position.PanelName)

            If panel IsNot Nothing Then
                panel.Visible = False
                panel.SuspendLayout()

                ' The strip is removed from its current panel first. Join then places it into the
                ' target panel at the saved location.
                If toolstrip.Parent IsNot Nothing AndAlso TypeOf toolstrip.Parent Is ToolStripPanel Then
                    CType(toolstrip.Parent, ToolStripPanel).Controls.Remove(toolstrip)
                End If

                ' Dock is set before Join, so the saved dock style is in effect when the strip
                ' enters the panel.
                toolstrip.Dock = position.Dock

                panel.Join(toolstrip, position.Location)

                panel.Visible = True
                panel.ResumeLayout()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Depth-first search over the control tree; the first container with that name, in control
    ''' order, is returned.
    ''' </summary>
    Private Function FindToolStripContainerByName(name As String, controls As Control.ControlCollection) As ToolStripContainer
        For Each ctrl As Control In controls
            If TypeOf ctrl Is ToolStripContainer AndAlso ctrl.Name = name Then
                Return CType(ctrl, ToolStripContainer)
            End If

            If ctrl.HasChildren Then
                Dim toolstripContainer = FindToolStripContainerByName(name, ctrl.Controls)
                If toolstripContainer IsNot Nothing Then
                    Return toolstripContainer
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Looks only inside the four panels of each ToolStripContainer. A ToolStrip placed anywhere
    ''' else in the control tree is not found.
    ''' </summary>
    Private Function FindToolStripByName(name As String, controls As Control.ControlCollection) As ToolStrip
        For Each ctrl As Control In controls
            If TypeOf ctrl Is ToolStripContainer Then
                Dim toolstripContainer = CType(ctrl, ToolStripContainer)
                Dim toolstrip = FindToolStripInContainer(name, toolstripContainer)

                If toolstrip IsNot Nothing Then
                    Return toolstrip
                End If
            End If

            If ctrl.HasChildren Then
                Dim toolstrip = FindToolStripByName(name, ctrl.Controls)
                If toolstrip IsNot Nothing Then
                    Return toolstrip
                End If
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Panels are searched Top, Bottom, Left, Right, and the first strip with that name wins.
    ''' </summary>
    Private Function FindToolStripInContainer(name As String, container As ToolStripContainer) As ToolStrip
        Dim panelList = New List(Of ToolStripPanel)({container.TopToolStripPanel,
                                         container.BottomToolStripPanel,
                                         container.LeftToolStripPanel,
                                         container.RightToolStripPanel})

        For Each panel In panelList
            Dim toolstrip = FindToolStripInPanel(name, panel)

            If toolstrip IsNot Nothing Then
                Return toolstrip
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Compares names with =, which is case-sensitive under the default Option Compare Binary.
    ''' </summary>
    Private Function FindToolStripInPanel(name As String, panel As ToolStripPanel) As ToolStrip
        For Each toolstrip In panel.Controls.OfType(Of ToolStrip)()
            If toolstrip.Name = name Then
                Return toolstrip
            End If
        Next

        Return Nothing
    End Function

    ''' <summary>
    ''' Maps the panel names written by SerializeToolStripContainer back to panels. Any other name
    ''' gives Nothing, and SetToolStripPanelPosition then skips that record.
    ''' </summary>
    Private Function FindToolStripPanel(container As ToolStripContainer, panelName As String) As ToolStripPanel
        Dim result As ToolStripPanel

        Select Case panelName
            Case "Top"
                result = container.TopToolStripPanel
            Case "Bottom"
                result = container.BottomToolStripPanel
            Case "Left"
                result = container.LeftToolStripPanel
            Case "Right"
                result = container.RightToolStripPanel
            Case Else
                result = Nothing
        End Select

        Return result
    End Function

    Partial Private Class ToolStripPosition
        Public Property ContainerName As String
        Public PanelName As String
        Private _ToolStripName As String
        Private _Location As Point
        Private _Dock As DockStyle
        Private _Index As Integer
    End Class
End Class
