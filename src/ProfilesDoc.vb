' Manages a form that lists saved user profiles, each pairing a Base64-encoded dock-layout XML
' with a plugin list and a Fixed flag, stored as XML files in an application-data Profile folder.
' The constructor fills m_UserProfiles and the list view from disk and always ensures a "$$STD$$"
' standard entry. SetCurrentProfile writes the chosen key to My.Settings.ss_CurrentProfile before
' calling LoadProfile, which reads that setting back. Loading and saving never touch the dock
' panel directly; they raise LoadFromXML and SaveAsXML and let the host read or fill a
' MemoryStream. SaveProfileFunc renames the old file to a timestamped backup before writing.
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.IO
Imports System.Xml.Serialization
Imports WeifenLuo.WinFormsUI.Docking
Imports System.Security

Public Class ProfilesDoc
#Region "Eigenschaften"
    Private dtProfiles As DataTable
    ''' <summary>
    '''          Alphabetisch sortierte Liste der Profile
    ''' </summary>
    ''' <remarks></remarks>
    Private m_UserProfiles As New Dictionary(Of String, UserProfile)
    ''' <summary>
    ''' Returns the live dictionary, so changes made by callers are seen by every method of this
    ''' form.
    ''' </summary>
    Public ReadOnly Property Profiles() As Dictionary(Of String, UserProfile)
        Get
            Return m_UserProfiles
        End Get
    End Property
    Public ReadOnly Property PlugInManager() As PlugInLib.PlugInManager
        Get
            Return PlugInLib.PlugInManager.Instance
        End Get
    End Property
    ''' <summary>
    ''' Used for delete paths, save paths and the export dialog, so all three agree on file names of
    ''' the form Name.profile.
    ''' </summary>
    Public Const UserProfileExtension As String = ".profile"
#End Region
#Region "Integration"
    Public Event CurrentProfileChanged As CurrentProfileChangedEventHandler
    Public Event SaveCurrentProfile As SaveCurrentProfileEventHandler
#End Region
#Region "Event Handling"
    ''' <summary>
    ''' Set only by UpdateFixedSate, so that setting chkFixed in code skips chkFixed_CheckedChanged
    ''' entirely, including its CurrentProfileChanged event.
    ''' </summary>
    Private m_DropEvents As Boolean = False
    Private m_DeserDockContent As DeserializeDockContent
    ''' <summary>
    ''' Read only by CreateNewUserProfile to snapshot the current layout; while it is Nothing, new
    ''' profiles start with empty WindowPositions.
    ''' </summary>
    Private m_DockPanel As DockPanel
    Public Property DeserDockContent() As DeserializeDockContent
        Get
            Return m_DeserDockContent
        End Get
        Set(ByVal value As DeserializeDockContent)
            m_DeserDockContent = value
        End Set
    End Property
    Public Property MainDockPanel() As DockPanel
        Get
            Return m_DockPanel
        End Get
        Set(ByVal value As DockPanel)
            m_DockPanel = value
        End Set
    End Property
#End Region

#Region "Methoden"
    ''' <summary>
    ''' The current profile can be neither re-selected nor deleted, and a Fixed profile can never be
    ''' deleted, so Delete is enabled only when both checks pass.
    ''' </summary>
    Private Sub lstProfilesNew_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstProfilesNew.SelectedIndexChanged
        cmdSetCurrent.Enabled = False
        If lstProfilesNew.SelectedItems.Count > 0 Then
            Dim TmpProfile As UserProfile = CType(lstProfilesNew.SelectedItems(0).Tag, UserProfile)
            If My.Settings.ss_CurrentProfile <> TmpProfile.Key Then
                cmdSetCurrent.Enabled = True
                cmdDelete.Enabled = True
            Else
                cmdSetCurrent.Enabled = False
                cmdDelete.Enabled = False
            End If
            If Not TmpProfile Is Nothing Then
                cmdDelete.Enabled = cmdDelete.Enabled AndAlso Not TmpProfile.Fixed
            End If
        Else
            cmdSetCurrent.Enabled = False
            cmdDelete.Enabled = False
        End If
    End Sub

    Private Sub cmdSetCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetCurrent.Click
        If lstProfilesNew.SelectedItems.Count > 0 Then
            ' SetCurrentProfile saves the outgoing profile, switches the setting and reloads
            ' windows; the buttons are then disabled because the selection is now the current
            ' profile.
            SetCurrentProfile(CType(lstProfilesNew.SelectedItems(0).Tag, UserProfile).Key, m_DeserDockContent)
            cmdSetCurrent.Enabled = False
            cmdDelete.Enabled = False
        End If
    End Sub

    Public Event UpdateProfileList As UpdateProfileListEventHandler
    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        Dim UserName As String = Utilites.Info.UserName

        ' Strips a domain prefix, so "DOM\name" becomes "name" for the suggested profile name.
        If UserName.Contains("\") Then UserName = UserName.Substring(UserName.IndexOf("\") + 1)
        Dim ProfilName As String = InputBox("Name:", "Profil anlegen...", "Neues Profil von " & UserName)
        ' Lowercasing mirrors the default key built in CreateNewUserProfile, so "Mein Profil" and
        ' "mein profil" both map to key "mein profil" and count as duplicates.
        Dim SortProfileName As String = ProfilName.ToLower
        If ProfilName <> String.Empty AndAlso Not m_UserProfiles.ContainsKey(SortProfileName) Then
            Dim NewProfile As UserProfile = CreateNewUserProfile(ProfilName)
            If Not NewProfile Is Nothing Then
                m_UserProfiles.Add(NewProfile.Key, NewProfile)
                ' Writes the new profile to disk immediately, which also replaces its captured
                ' layout with whatever the SaveAsXML handler writes.
                SaveProfileFunc(NewProfile.Key)
                Dim NewListItem As ListViewItem = lstProfilesNew.Items.Add(NewProfile.Name)
                NewListItem.Tag = NewProfile
                NewListItem.ImageIndex = 0
                RaiseEvent UpdateProfileList(Me, New EventArgs)
            Else
                MsgBox("Fehler beim erstellen des Profils!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Fehler...")
            End If
        Else
            MsgBox("Profilname darf nicht leer sein, oder Profil ist bereits vorhanden!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Profil...")
        End If
    End Sub

    Private Sub cmdRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRename.Click

    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        If lstProfilesNew.SelectedItems.Count > 0 AndAlso MsgBox("Wollen Sie das Profil wirklich löschen?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, "Profil löschen...") = MsgBoxResult.Yes Then
            Dim UserProf As UserProfile = CType(lstProfilesNew.SelectedItems(0).Tag, UserProfile)
            Try
                ' Builds the same Name-based path that SaveProfileFunc uses for non-standard
                ' profiles; backups of this profile are left in place.
                Dim ProfFilePath As String = Path.Combine(m_UserProfilePath, UserProf.Name & UserProfileExtension)
                If File.Exists(ProfFilePath) Then IO.File.Delete(ProfFilePath)
                ' Reached only if the file delete did not throw, so on failure the list and
                ' dictionary keep the entry.
                lstProfilesNew.Items.Remove(lstProfilesNew.SelectedItems(0))
                m_UserProfiles.Remove(UserProf.Key)
            Catch ex As Exception
                MsgBox("Fehler beim löschen des Profils!" & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, "Fehler...")
            End Try
            ' Raised whether or not the delete succeeded, so listeners always resync.
            RaiseEvent UpdateProfileList(Me, New EventArgs)
        End If
    End Sub

    Public Sub SetCurrentProfile(ByVal Key As String, ByVal DeserDockContect As DeserializeDockContent)
        ' An empty key means "use the standard profile" when one exists; if none exists, nothing
        ' happens.
        If Key = String.Empty AndAlso m_UserProfiles.ContainsKey("$$STD$$") Then
            Key = "$$STD$$"
        End If

        If Key <> String.Empty Then
            ' Lets the host store the outgoing profile's layout before the switch; Fixed profiles
            ' are skipped so their stored layout is not overwritten.
            If m_UserProfiles.ContainsKey(My.Settings.ss_CurrentProfile) AndAlso Not m_UserProfiles.Item(My.Settings.ss_CurrentProfile).Fixed Then RaiseEvent SaveCurrentProfile(Me, New EventArgs)
            ' Must come before LoadProfile, which reads the profile to load from this setting
            ' rather than from its Key argument. Key must already be in m_UserProfiles for the
            ' Name lookup below.
            My.Settings.ss_CurrentProfile = Key
            lblProfile.Text = m_UserProfiles.Item(Key).Name
            My.Settings.Save()
            RaiseEvent CurrentProfileChanged(Me, New EventArgs)
            LoadProfile(Key, DeserDockContect)
        End If
    End Sub

    Public Sub MakeAdmin()
        ' Shows controls that exist only for administrators: the Fixed toggle, forced save and
        ' export as standard.
        chkFixed.Visible = True
        cmdSaveNow.Visible = True
        cmdSaveAsStd.Visible = True
    End Sub

    ''' <summary>
    ''' Returns Nothing only if the UserProfile constructor throws; a failure while capturing the
    ''' layout is swallowed and still yields a profile with no positions.
    ''' </summary>
    Public Function CreateNewUserProfile(ByVal Name As String, Optional ByVal Key As String = "") As UserProfile
        Try
            Dim NewProfile As New UserProfile(Name, CType(IIf(Key = String.Empty, Name.ToLower, Key), String))
            Try
                If Not m_DockPanel Is Nothing Then
                    Dim MasterContent As New System.IO.MemoryStream()
                    ' The dock panel writes its XML with the system default encoding, and the
                    ' bytes are stored as Base64; RestoreProfile decodes them with the same
                    ' encoding.
                    m_DockPanel.SaveAsXml(MasterContent, System.Text.Encoding.Default)
                    NewProfile.WindowPositions = System.Convert.ToBase64String(MasterContent.ToArray)
                    MasterContent.Dispose()
                End If
            Catch ex As Exception
            End Try
            Return NewProfile
        Catch ex As Exception
            Return Nothing
        End Try

    End Function
    Private Sub ProfilesDoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Hiding instead of closing keeps the form and its dictionary alive for the next time it
        ' is shown; other close reasons such as shutdown proceed normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If

    End Sub
    Public Event CloseAllWindows As CloseAllWindowsEventHandler
    ''' <summary>
    ''' Returns True when no exception escapes; on an exception the error is shown and the early
    ''' False assignment stays as the result.
    ''' </summary>
    Public Function LoadProfile(ByVal Key As String, ByVal DeserDockContect As DeserializeDockContent) As Boolean
        Try
            LoadProfile = False
            ' Standard und DockTools wiederherstellen, wenn kein Profile vorhanden sind, in diesem 
            ' Fall ist es vermutlich der erste Start
            Dim RLoadProfile As UserProfile = Nothing
            ' An unknown or empty key falls back to the standard entry; if even that is missing,
            ' RLoadProfile stays Nothing and the else branch creates one.
            If Key = String.Empty OrElse Not m_UserProfiles.ContainsKey(Key) Then
                If m_UserProfiles.ContainsKey("$$STD$$") Then
                    RLoadProfile = m_UserProfiles("$$STD$$")
                End If
            Else
                RLoadProfile = m_UserProfiles(My.Settings.ss_CurrentProfile)
            End If
            If Not RLoadProfile Is Nothing Then
                ' Existing windows are closed before restoring so that the layout replaces them
                ' rather than adding to them. An empty WindowPositions leaves the host with no
                ' windows restored.
                RaiseEvent CloseAllWindows(Me, Nothing)
                If RLoadProfile.WindowPositions <> String.Empty Then
                    Try
                        RestoreProfile(RLoadProfile, DeserDockContect)
                    Catch ex As Exception

                        TORTERIO.LogHandler.LogError(GetType(ProfilesDoc), "Fehler beim wiederherstellen des Profiles (" & RLoadProfile.Name & ").", ex)
                        ' Fehler beim wiederherstellen des Profiles, Profil gegen Standardprofil austauschen,
                        ' vorherior alle folgenden Fenster schließen
                        RaiseEvent CloseAllWindows(Me, EventArgs.Empty)

                        ' The fallback reads the template copy of the standard profile and
                        ' copies its layout and plugins into the in-memory entry only. The user's file
                        ' stays unchanged until the next save.
                        Dim StdProfilePath = Path.Combine(PlugInLib.PlugInManager.AppDataTemplatePath, "Profile\ishstd.profile")
                        If File.Exists(StdProfilePath) Then
                            ' If reading the template throws, the outer Catch reports the error
                            ' and the function returns False.
                            Dim TemplateProfile As UserProfile = LoadProfileFromFile(StdProfilePath)
                            RLoadProfile.WindowPositions = TemplateProfile.WindowPositions
                            RLoadProfile.LoadedPlugins = TemplateProfile.LoadedPlugins
                            RestoreProfile(RLoadProfile, DeserDockContect)
                        Else
                            TORTERIO.LogHandler.LogError(GetType(ProfilesDoc), "Vorlagenstandardprofil kann nicht gefunden werden (" & StdProfilePath & ").")
                        End If


                    End Try
                End If
                ' The Tag marker makes chkFixed_CheckedChanged skip writing the checkbox value
                ' back into the profile, while still raising CurrentProfileChanged.
                chkFixed.Tag = "Disable"
                chkFixed.Checked = RLoadProfile.Fixed
                chkFixed.Tag = Nothing
                cmdDelete.Enabled = Not RLoadProfile.Fixed
            Else
                ' Clearing the setting makes later lookups fall back to "$$STD$$". The newly
                ' created standard profile is saved but no layout is restored on this call.
                My.Settings.ss_CurrentProfile = String.Empty
                ' Standardprofil erzeugen
                RLoadProfile = CreateNewUserProfile("Standard", "$$STD$$")
                m_UserProfiles.Add(RLoadProfile.Key, RLoadProfile)
                SaveProfileFunc(RLoadProfile.Key)
            End If
            Return True
        Catch ex As Exception
            TORTERIO.LogHandler.ShowError(GetType(ProfilesDoc), "Fehler beim Wiederherstellen der Fensterpositionen!" & vbCrLf & ex.Message, ex)
        End Try

    End Function
#Region "Integration"
    ''' <summary>
    ''' Dieses Event wird ausgelößt wenn es notwendig wird, die Loader-Fenster zu 
    ''' integrieren. Dies wird benötigt, wen ein neues Benutzerdefiniertes Profil geladen werden soll
    ''' oder das aktuelle Benutzerprofil auf dei Standardfensterpositionen zurückgesetzt werden soll.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Event LoadFromXML As LoadFromXMLEventHandler
    Public Event SaveAsXML As SaveAsXMLEventHandler
    ''' <summary>
    ''' The decoded XML is rewritten through a StreamWriter with its default encoding, then rewound
    ''' to position 0 so the handler reads from the start. The streams are disposed as soon as
    ''' RaiseEvent returns, so handlers must consume them synchronously.
    ''' </summary>
    Private Sub RestoreProfile(ByVal profile As UserProfile, ByVal DeserDockContect As DeserializeDockContent)
        ' Fensterpositionen wieder herstellen
        Dim MemStream As New System.IO.MemoryStream
        Dim SWrite As New System.IO.StreamWriter(MemStream)
        SWrite.Write(System.Text.Encoding.Default.GetString(System.Convert.FromBase64String(profile.WindowPositions)))
        SWrite.Flush()
        MemStream.Position = 0
        RaiseEvent LoadFromXML(Me, New LoadFromXMLEventArgs(MemStream, DeserDockContect))
        SWrite.Close()
        SWrite.Dispose()
        MemStream.Close()
        MemStream.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the profile chosen by Key, falling back to the standard entry or a fresh standard
    ''' profile. The layout is refreshed first through SaveAsXML. Fixed profiles are written only
    ''' with OverrideFixed. Returns True on a write or a deliberate skip, and False after an
    ''' exception, which is reported in a message box.
    ''' </summary>
    Public Function SaveProfileFunc(ByVal Key As String, Optional ByVal OverrideFixed As Boolean = False) As Boolean
        Try
            SaveProfileFunc = False
            Dim TmpProfile As UserProfile
            If Key <> String.Empty AndAlso m_UserProfiles.ContainsKey(Key) Then
                TmpProfile = m_UserProfiles(Key)
            Else
                If m_UserProfiles.ContainsKey("$$STD$$") Then
                    TmpProfile = m_UserProfiles("$$STD$$")
                Else
                    ' This fresh standard profile is written to disk but not added to
                    ' m_UserProfiles.
                    TmpProfile = CreateNewUserProfile("Standard", "$$STD$$")
                End If
            End If
            ' Aktuelle Fensterpositionen in das Profil speichern 
            Dim MemStream As New System.IO.MemoryStream
            ' The same args type as LoadFromXML is reused; here the deserializer is Nothing, and
            ' the handler is expected to write layout XML into MemStream.
            RaiseEvent SaveAsXML(Me, New LoadFromXMLEventArgs(MemStream, Nothing))
            TmpProfile.WindowPositions = System.Convert.ToBase64String(MemStream.ToArray)
            MemStream.Dispose()

            Dim FullFileName As String

            If TmpProfile.Key = "$$STD$$" Then
                ' The standard profile has a fixed file name; m_UserProfilePath points at the same
                ' Profile folder, so all profiles and their backups share one directory.
                FullFileName = Path.Combine(PlugInManager.AppDataPath, "Profile\ishstd.profile")
            Else
                FullFileName = Path.Combine(m_UserProfilePath, TmpProfile.Name & UserProfileExtension)
            End If
            If Not TmpProfile.Fixed OrElse OverrideFixed Then
                'Immer ein Backup anlegen
                If File.Exists(FullFileName) Then
                    'es sollen nur z.B. 20 backup Dateien erhalten bleiben. Da die Dateinanem eindeutig sind kann man sicher auf Sortiert
                    'vertrauen. Im Fehlerfall einfach keine Dateien löschen


                    Dim maxBackupFiles As Integer = 20

                    ' The wildcard matches ".bak_" plus exactly 16 characters, the width of the
                    ' "yyyyMMddHHmmssff" timestamp added below, and it collects backups of every
                    ' profile in the folder.
                    Dim backupFiles As List(Of String) = IO.Directory.GetFiles(IO.Path.GetDirectoryName(FullFileName), "*.bak_????????????????").ToList()
                    ' The timestamp suffix is fixed width (16 digits), so ordering by the suffix
                    ' alone is age order across the backups of all files.
                    backupFiles.Sort(Function(a, b) String.CompareOrdinal(a.Substring(a.LastIndexOf(".bak_") + 5), b.Substring(b.LastIndexOf(".bak_") + 5)))

                    If backupFiles.Count >= maxBackupFiles Then
                        ' Deletes Count - max + 1 of the oldest files. With 25 backups, indices 0
                        ' to 5 (six files) go, leaving 19, and the rename below brings the total
                        ' to 20.
                        For iDel As Integer = 0 To backupFiles.Count - maxBackupFiles
                            File.Delete(backupFiles(iDel))
                        Next
                    End If

                    ' Renaming rather than copying leaves no file at FullFileName, so the
                    ' existence check below then lets the new file be written.
                    IO.File.Move(FullFileName, FullFileName & ".bak_" & Now.ToString("yyyyMMddHHmmssff"))


                End If
                If Not File.Exists(FullFileName) Then
                    Dim Serializer As New XmlSerializer(GetType(UserProfile))
                    Using FSStream As New FileStream(FullFileName, FileMode.OpenOrCreate, FileAccess.ReadWrite)
                        Serializer.Serialize(FSStream, TmpProfile)
                        FSStream.Flush()
                        SaveProfileFunc = True
                    End Using
                End If
            Else
                ' Fester Standard, tu nichts
                SaveProfileFunc = True
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Speichern des Benutzerprofils!", MsgBoxStyle.Exclamation, "Fehler...")
        End Try

    End Function

    ''' <summary>
    ''' Has no error handling: a missing or invalid file throws to the caller, which must catch it,
    ''' as the constructor and LoadProfile do.
    ''' </summary>
    Public Shared Function LoadProfileFromFile(ByVal File As String) As UserProfile
        Dim Deserializer As New XmlSerializer(GetType(UserProfile))
        Using FSStream As New FileStream(File, FileMode.Open, FileAccess.Read)
            Return CType(Deserializer.Deserialize(FSStream), UserProfile)
        End Using
    End Function

    ''' <summary>
    ''' Carries the stream in both directions: LoadFromXML handlers read a layout from memStream
    ''' using DDockContent, while SaveAsXML handlers write into memStream and receive DDockContent
    ''' as Nothing.
    ''' </summary>
    Public Class LoadFromXMLEventArgs
        Public memStream As System.IO.MemoryStream
        Public DDockContent As DeserializeDockContent
        Public Sub New(ByVal mStream As MemoryStream, ByVal deser As DeserializeDockContent)
            memStream = mStream
            DDockContent = deser
        End Sub
    End Class
    Delegate Sub LoadFromXMLEventHandler(ByVal sender As Object, ByVal e As LoadFromXMLEventArgs)
    Delegate Sub SaveAsXMLEventHandler(ByVal sender As Object, ByVal e As LoadFromXMLEventArgs)
    Delegate Sub CurrentProfileChangedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Delegate Sub UpdateProfileListEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Delegate Sub CloseAllWindowsEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Delegate Sub SaveCurrentProfileEventHandler(ByVal sender As Object, ByVal e As EventArgs)
#End Region
#End Region
    Private m_UserProfilePath As String
    ''' <summary>
    ''' Fields still hold their defaults here, so m_DockPanel is Nothing and any standard profile
    ''' created in this constructor gets no captured layout.
    ''' </summary>
    Public Sub New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Try
            Me.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.Resources.Profil_32)
            m_UserProfilePath = Path.Combine(PlugInLib.PlugInManager.AppDataPath, "Profile")
            Me.HelpProvider1.HelpNamespace = PlugInLib.PlugInManager.OnlineHelpURL & "Profile/Profile"

            If IO.Directory.Exists(m_UserProfilePath) Then
                Dim ProfileFiles As String() = IO.Directory.GetFiles(m_UserProfilePath, "*.profile")
                For Each ProfFile As String In ProfileFiles
                    ' The standard file lives in the same folder but is loaded separately below
                    ' and kept out of the list, so it can never be selected for deletion.
                    If Path.GetFileNameWithoutExtension(ProfFile).ToLower <> "ishstd" Then
                        Try
                            Dim TmpProfile As UserProfile = LoadProfileFromFile(ProfFile)
                            Dim newListViewItem As ListViewItem = lstProfilesNew.Items.Add(TmpProfile.Name)
                            ' Das komplette Objekt als Tag eintragen
                            newListViewItem.Tag = TmpProfile
                            ' Als Bildindex wird das erste Profile-Bild verwendet
                            newListViewItem.ImageIndex = 0
                            'Tmp Profil dem Profile Dictioniary hinzufügen.
                            If Not m_UserProfiles.ContainsKey(TmpProfile.Key) Then m_UserProfiles.Add(TmpProfile.Key, TmpProfile)
                        Catch ex As Exception
                            ' A file that cannot be read is logged and skipped, so one broken
                            ' profile does not stop the others from loading.
                            TORTERIO.LogHandler.LogError(GetType(ProfilesDoc), "Fehler beim Laden des Profils (" & ProfFile & ").", ex)
                        End Try
                    End If


                Next
            Else

                Try
                    'Profilverzeichnis anlegen
                    Directory.CreateDirectory(m_UserProfilePath)


                Catch ex As Exception
                End Try
            End If
            'Profilstructur laden
            Dim StdProfilePath As String = Path.Combine(PlugInLib.PlugInManager.AppDataPath, "Profile\ishstd.profile")


            If File.Exists(StdProfilePath) Then
                Try
                    ' Statdardprofil laden 
                    Dim Deserializer As New XmlSerializer(GetType(UserProfile))
                    ' A standard file that cannot be deserialized is replaced in memory only; the
                    ' file on disk is left as it is until the next save of the standard profile.
                    Using FSStream As New FileStream(StdProfilePath, FileMode.Open)
                        Dim StdProfile As UserProfile = CType(Deserializer.Deserialize(FSStream), UserProfile)
                        m_UserProfiles.Add(StdProfile.Key, StdProfile)
                    End Using

                Catch ex As Exception
                    ' Fehler beim Deserialisieren, Standard überschreiben
                    Dim StdProfile As UserProfile = CreateNewUserProfile("Standard", "$$STD$$")
                    m_UserProfiles.Add(StdProfile.Key, StdProfile)
                End Try
            Else
                ' Standardprofil erzeugen
                Dim StdProfile As UserProfile = CreateNewUserProfile("Standard", "$$STD$$")
                m_UserProfiles.Add(StdProfile.Key, StdProfile)
            End If

            ' Shows the current profile's display name, or the raw key from the setting if that
            ' key did not load.
            If m_UserProfiles.ContainsKey(My.Settings.ss_CurrentProfile) Then
                lblProfile.Text = m_UserProfiles(My.Settings.ss_CurrentProfile).Name
            Else
                lblProfile.Text = My.Settings.ss_CurrentProfile
            End If

        Catch ex As Exception
            MsgBox("Fehler beim Laden der Profile!" & vbCrLf & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Fehler...")
        End Try
    End Sub

    Private Sub cmdSaveNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveNow.Click
        Try
            ' OverrideFixed forces the write, so this admin button also saves Fixed profiles that
            ' SaveProfileFunc otherwise skips.
            SaveProfileFunc(My.Settings.ss_CurrentProfile, True)

        Catch ex As Exception
            MsgBox("Fehler beim Öffnen der Hilfe!", MsgBoxStyle.Exclamation, "")
        End Try
    End Sub

    ''' <summary>
    ''' Two guards apply: m_DropEvents suppresses the whole handler, while a non-Nothing Tag
    ''' suppresses only the write-back into the profile. Exceptions, such as a setting key missing
    ''' from the dictionary, are swallowed.
    ''' </summary>
    Private Sub chkFixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFixed.CheckedChanged
        If Not m_DropEvents Then

            Try
                ' An empty setting is pinned to the standard key and persisted, so the Fixed flag
                ' lands on the standard profile.
                If My.Settings.ss_CurrentProfile = String.Empty Then
                    My.Settings.ss_CurrentProfile = "$$STD$$"
                    My.Settings.Save()
                End If
                If chkFixed.Tag Is Nothing Then
                    m_UserProfiles(My.Settings.ss_CurrentProfile).Fixed = chkFixed.Checked
                End If
                RaiseEvent CurrentProfileChanged(Me, New EventArgs)
            Catch ex As Exception

            End Try
        End If

    End Sub

    ''' <summary>
    ''' Syncs the checkbox with the current profile without raising CurrentProfileChanged. Finally
    ''' resets the flag even when the lookup throws, and the exception still reaches the caller.
    ''' </summary>
    Public Sub UpdateFixedSate()
        m_DropEvents = True
        Try
            chkFixed.Checked = m_UserProfiles(My.Settings.ss_CurrentProfile).Fixed
        Finally
            m_DropEvents = False
        End Try
    End Sub

    ''' <summary>
    ''' Exports a copy of the current profile, relabeled as "Standard"/"$$STD$$", to a file the user
    ''' chooses. It uses the in-memory layout as last loaded or saved and raises no SaveAsXML to
    ''' capture a newer one.
    ''' </summary>
    Private Sub cmdSaveAsStd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveAsStd.Click
        Try
            Dim saveDlg As New SaveFileDialog
            With saveDlg
                .DefaultExt = UserProfileExtension
                .Filter = "Profil |*.profile"
                .FileName = m_UserProfilePath
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    'Wenn ein Dateiname ausgewählt wurde
                    Dim UProfile As UserProfile = m_UserProfiles(If(My.Settings.ss_CurrentProfile = String.Empty, "$$STD$$", My.Settings.ss_CurrentProfile))
                    Dim TmpProfile As New UserProfile("Standard", "$$STD$$")
                    TmpProfile.LoadedPlugins = UProfile.LoadedPlugins
                    TmpProfile.WindowPositions = UProfile.WindowPositions
                    TmpProfile.Fixed = UProfile.Fixed
                    TmpProfile.Description = UProfile.Description
                    ' FileMode.CreateNew throws when the file exists, so any file the user chose
                    ' to overwrite is deleted first.
                    If IO.File.Exists(.FileName) Then File.Delete(.FileName)
                    Dim Serialize As New XmlSerializer(GetType(UserProfile))
                    Dim FSStream As New FileStream(.FileName, FileMode.CreateNew)
                    Serialize.Serialize(FSStream, TmpProfile)
                    FSStream.Close()
                End If
            End With

        Catch ex As Exception
            MsgBox("Fehler beim Speichern des Profils!", MsgBoxStyle.Exclamation, "")
        End Try
    End Sub

    Private Sub hlpButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles hlpButton.Click
        ' The help topic is resolved by PlugInManager.ShowHelp with this form as owner.
        PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/Profil.chm::/profile.htm#ProfilUeberschrift")
    End Sub

   
End Class
