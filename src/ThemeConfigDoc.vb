Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument


Public Class ThemeConfigDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Public Sub New()
        InitializeComponent()
        Me.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.Resources.Themenverwaltung_32)
    End Sub


#Region "Load themes"

    Private Sub ThemeConfigDoc_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadThemes()
    End Sub


    Public Sub LoadThemes()
        lstThemes.Items.Clear()
        If (Not XMLDoc.MainXMLDoc Is Nothing) Then
            If (Not XMLDoc.MainXMLDoc.Themes Is Nothing) Then
                Dim oTheme As XMLStructure.TORTERIOTheme
                Dim li As Windows.Forms.ListViewItem
                For Each oTheme In XMLDoc.MainXMLDoc.Themes
                    li = lstThemes.Items.Add(oTheme.ThemeName)
                    With li
                        .Tag = oTheme
                        .ImageKey = "Theme"
                        .Name = oTheme.ThemeName
                    End With
                Next
            End If
        End If
    End Sub

#End Region
#Region "New/remove themes"
    Private Sub cmdAddNewTheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddNewTheme.Click
        If (txtNewThemeName.Text.Length > 0 AndAlso TORTERIO.Utilites.M_Utilities.CheckString(txtNewThemeName.Text)) Then
            If (XMLDoc.MainXMLDoc.Themes Is Nothing) Then
                XMLDoc.MainXMLDoc.Themes = New TORTERIOCollections.TORTERIOHashArrayList
            End If
            If (XMLDoc.MainXMLDoc.Themes(txtNewThemeName.Text) Is Nothing) Then
                Dim oTheme As New XMLStructure.TORTERIOTheme(txtNewThemeName.Text)
                Dim li As Windows.Forms.ListViewItem = lstThemes.Items.Add(txtNewThemeName.Text)
                With li
                    .Tag = oTheme
                    .ImageKey = "Theme"
                    .Name = oTheme.ThemeName
                End With
                XMLDoc.MainXMLDoc.Themes.Add(oTheme, oTheme.ThemeName)
            Else
                MsgBox("Ein Thema mit dem selben Name existiert bereits! Bitte geben Sie einen anderen Namen ein.", MsgBoxStyle.Exclamation)
            End If
        Else
            MsgBox("Bitte geben Sie einen Namen für das neue Thema ein!", MsgBoxStyle.Critical)
        End If
    End Sub

    Private Sub lstThemes_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstThemes.SelectedIndexChanged
        If (lstThemes.SelectedItems.Count = 1) Then
            prgThemes.SelectedObject = lstThemes.SelectedItems(0).Tag
        Else
            prgThemes.SelectedObject = Nothing
        End If
    End Sub

    Private Sub prgThemes_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles prgThemes.PropertyValueChanged
        If (e.ChangedItem.Label = "Felder") Then
            SyncThemes()
        End If
    End Sub

    Private Sub cmdSyncThemes_Click(sender As Object, e As EventArgs) Handles cmdSyncThemes.Click
        SyncThemes()
    End Sub

    Private Sub SyncThemes()
        If (MsgBox(My.Resources.Resources.msg_SyncThemes, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Themen synchronisieren...") <> MsgBoxResult.Yes) Then Exit Sub

        Dim oProgress As New FProgress
        With oProgress
            .Caption = "Elemente werden synchronisiert"
            .StartPosition = System.Windows.Forms.FormStartPosition.Manual
            .Location = New System.Drawing.Point(CInt(Me.Location.X + (Me.Width / 2) - (.Width / 2)), CInt(Me.Location.Y + (Me.Height / 2) - (.Height / 2)))
            .Show()
        End With
        Me.Enabled = False
        XMLDataCollector.StartAsyncCollection(XMLDoc.MainXMLDoc, XMLDoc.MainXMLDoc.Compress, True)
        Try
            Do While (XMLDataCollector.IsBusy = True)
                System.Threading.Thread.Sleep(100)
                System.Windows.Forms.Application.DoEvents()
            Loop
        Catch ex As Exception
            MsgBox("Fehler beim Synchronisieren der Themen!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Themen synchronisieren...")
        Finally
            Me.Enabled = True
            oProgress.Close()
            oProgress = Nothing
        End Try
    End Sub
#End Region

#Region "Import/export themes"
    Private Sub cmdThemeExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdThemeExport.Click
        Dim oThemes As New TORTERIOCollections.TORTERIOHashArrayList
        Dim i As Integer

        If (lstThemes.SelectedItems Is Nothing OrElse lstThemes.SelectedItems.Count = 0) Then
            oThemes = XMLDoc.MainXMLDoc.Themes
        Else
            For i = 0 To lstThemes.SelectedItems.Count - 1
                oThemes.Add(lstThemes.SelectedItems(i).Tag, lstThemes.SelectedItems(i).Tag.themename)
            Next
        End If

        Dim ofile As New System.Windows.Forms.SaveFileDialog
        ofile.AddExtension = True
        ofile.DefaultExt = ".xml"
        ofile.Filter = "Themendefinitionen|*.xml"

        If (ofile.ShowDialog = Windows.Forms.DialogResult.OK) Then
            Dim strPath As String = ofile.FileName
            Dim formatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter

            If (System.IO.File.Exists(strPath)) Then
                System.IO.File.Delete(strPath)
            End If

            Dim sr As New System.IO.FileStream(strPath, IO.FileMode.CreateNew)
            formatter.Serialize(sr, oThemes)
            sr.Close()
        End If
    End Sub

    Private Sub cmdThemeImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdThemeImport.Click
        Try
            Dim ofile As New System.Windows.Forms.OpenFileDialog
            ofile.DefaultExt = ".xml"
            ofile.Filter = "Themendefinitionen|*.xml"
            ofile.CheckFileExists = True
            If (ofile.ShowDialog() = Windows.Forms.DialogResult.OK AndAlso System.IO.File.Exists(ofile.FileName)) Then
                Dim myFormatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter With {.Binder = New ThemeFileBinder}
                Using myStream As New System.IO.FileStream(ofile.FileName, IO.FileMode.Open)
                    Dim thms As TORTERIOCollections.TORTERIOHashArrayList = myFormatter.Deserialize(myStream)

                    If (XMLDoc.MainXMLDoc.Themes Is Nothing) Then
                        XMLDoc.MainXMLDoc.Themes = New TORTERIOCollections.TORTERIOHashArrayList
                    End If

                    For i = 0 To thms.Count - 1
                        If (Not XMLDoc.MainXMLDoc.Themes.Item(thms.Item(i).ThemeName) Is Nothing) Then
                            MsgBox("Thema " & thms.Item(i).ThemeName & " schon vorhanden! Löschen Sie bitte zuerst das bestehende Thema.", MsgBoxStyle.OkOnly, "Thema schon vorhanden")
                            Continue For
                        End If

                        XMLDoc.MainXMLDoc.Themes.Add(thms.Item(i), thms.Item(i).ThemeName)
                        With CType(lstThemes.Items.Add(thms.Item(i).ThemeName), Windows.Forms.ListViewItem)
                            .Tag = thms.Item(i)
                            .ImageKey = "Theme"
                            .Name = CStr(CType(thms.Item(i), XMLStructure.TORTERIOTheme).GetKey)
                        End With
                    Next
                End Using

            End If
            XMLDoc.CurrentXMLDoc.Save(False)
            XMLDoc.MainXMLDoc.Save(False)
        Catch ex As Exception
            MsgBox("Datei konnte nicht korrekt gelsene werden!", MsgBoxStyle.OkOnly, "Datei konnte nicht gelesen werden")
        End Try
    End Sub

    Private Sub cmdRemoveTheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRemoveTheme.Click
        Try
            If ((Not lstThemes.SelectedItems Is Nothing) AndAlso (lstThemes.SelectedItems.Count > 0)) _
            AndAlso (MsgBox("Wollen Sie das Thema " & lstThemes.SelectedItems(0).Tag.themename & " wirklich löschen?", MsgBoxStyle.YesNo, "Wollen Sie wirklich löschen?") = MsgBoxResult.Yes) Then
                XMLDoc.MainXMLDoc.Themes.Remove(CStr(lstThemes.SelectedItems(0).Tag.themename))
                lstThemes.Items.Remove(lstThemes.SelectedItems(0))
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Löschen eines Themas!" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Löschen...")
        End Try
    End Sub

    ''' <summary>
    ''' Lets an import create only the types that an export writes: the theme list, its themes and
    ''' categories, their field tables (with the table's version), hashtables, arrays and strings.
    ''' The file names each type, so any other type is refused before it is created.
    ''' </summary>
    Private Class ThemeFileBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        Private Shared ReadOnly ThemeTypes As Type() = {GetType(TORTERIOCollections.TORTERIOHashArrayList), GetType(TORTERIOTheme), GetType(TORTERIOCategory), GetType(Hashtable), GetType(DataTable), GetType(Version), GetType(String), GetType(Object())}

        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            Dim t As Type = ThemeTypes.FirstOrDefault(Function(x) x.FullName = typeName)
            If t Is Nothing Then Throw New System.Runtime.Serialization.SerializationException(typeName)
            Return t
        End Function
    End Class
#End Region


    Public Sub MakeAdmin()
        SplitContainer2.Enabled = True
    End Sub

    Private Sub ThemeConfigDoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If (e.CloseReason = CloseReason.UserClosing) Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub bCopyTheme_Click(sender As Object, e As EventArgs) Handles bCopyTheme.Click
        Try
            If (lstThemes.SelectedItems.Count > 0) Then
                Dim oThemes As New TORTERIOCollections.TORTERIOHashArrayList
                Dim newThemes As TORTERIOCollections.TORTERIOHashArrayList
                Dim oStream As New System.IO.MemoryStream
                Dim formatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter

                For i = 0 To lstThemes.SelectedItems.Count - 1
                    oThemes.Add(lstThemes.SelectedItems(i).Tag, lstThemes.SelectedItems(i).Tag.themename)
                Next

                formatter.Serialize(oStream, oThemes)
                oStream.Position = 0
                newThemes = formatter.Deserialize(oStream)

                If (XMLDoc.MainXMLDoc.Themes Is Nothing) Then
                    XMLDoc.MainXMLDoc.Themes = New TORTERIOCollections.TORTERIOHashArrayList
                End If


                For i = 0 To newThemes.Count - 1
                    Dim Name As String = CopyName(newThemes.Item(i).ThemeName)
                    Dim dok As Boolean = False
                    Do Until dok = True
                        Name = InputBox("Neuen Themennamen für die Kopie von """ & newThemes.Item(i).ThemeName & """ eingeben.", "neuer Themenname", Name)
                        If (XMLDoc.MainXMLDoc.Themes.Item(Name) Is Nothing) Then
                            dok = True
                        End If
                    Loop
                    If (Name <> "") Then
                        newThemes.Item(i).SetKey(Name)
                        XMLDoc.MainXMLDoc.Themes.Add(newThemes.Item(i), newThemes.Item(i).ThemeName)
                        With CType(lstThemes.Items.Add(newThemes.Item(i).ThemeName), Windows.Forms.ListViewItem)
                            .Tag = newThemes.Item(i)
                            .ImageKey = "Theme"
                            .Name = CStr(CType(newThemes.Item(i), XMLStructure.TORTERIOTheme).GetKey)
                        End With
                    End If
                Next
            Else
                MsgBox("Es wurde kein Thema zum Kopieren ausgewählt!", MsgBoxStyle.Information, "Kopieren...")
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Kopieren eines Themas!" & vbCrLf & ex.ToString, MsgBoxStyle.Exclamation, "Kopieren...")
        End Try
    End Sub

    Private Function CopyName(name As String, Optional count As Integer = 0) As String
        Dim NewName As String = name
        If (Not XMLDoc.MainXMLDoc.Themes(name) Is Nothing) Then 'existiert das Thema schon?
            If (count = 0) Then
                NewName += "_Kopie"
            Else
                If (count > 1) Then
                    NewName = NewName.Substring(0, NewName.LastIndexOf("_")) 'lösche das "_n" am Namensende
                End If
                NewName += "_" & CStr(count)
            End If
            NewName = CopyName(NewName, count + 1) 'prüfe den neuen Namen (hochzählen!)
        End If
        Return NewName
    End Function

End Class
