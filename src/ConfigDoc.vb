' Shows a settings window where a tree of categories picks what the property grid edits, and where
' the user can save settings, open the about dialog or start a program update. Clicking the
' program settings node fills the grid with a descriptor built from user settings plus
' PropertyService values. Clicking the update node shows a single customer-name field, and grid
' edits write that field back to PropertyService. The update button reads the same key and hands
' the update library a configuration from GetUpdateConfig. Closing by the user only hides the
' window, so the same instance can be shown again.
Imports TORTERIO.XMLStructure
Imports TORTERIO.RegUpdate

Public Class ConfigDoc
    Public Event ApplicationConfigurationChanged(ByVal sender As Object, ByVal e As EventArgs)

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' The window icon is converted from a 32-pixel bitmap resource, because a Form icon must
        ' be an Icon and not a Bitmap.
        Me.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.Resources.Einstellungen_32)

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    ''' <summary>
    ''' Node names are upper-cased before matching, so the case used for the designer names does not
    ''' matter; any other node empties the grid.
    ''' </summary>
    Private Sub trvConfig_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvConfig.NodeMouseClick
        Select Case e.Node.Name.ToUpper
            Case "TNPROGSETTINGS"
                ' User settings come first, then the PropertyService entries are appended to the
                ' same descriptor, so both sets show in one grid under their own categories.
                Dim AllSettings As TORTERIOTypeDescriptor = M_TORTERIOSettings.GetUserSettingsClass()
                AddPropertyServiceSettings(AllSettings)
                prgConfig.SelectedObject = AllSettings
            Case "TNUPDATE"
                ' ELDATIAView.Costumer is the same key that cmdUpdate_Click checks and
                ' prgConfig_PropertyValueChanged writes. All three must stay in step.
                Dim sCostumer As String = PropertyService.Get("ELDATIAView.Costumer", "")
                ' A fresh descriptor with one String property is built on every click, seeded with
                ' the stored name or an empty string.
                Dim UpdateSettings As New TORTERIOTypeDescriptor
                UpdateSettings.AddProperty("Costumer", "Kunde", GetType(String), "Den Kundenname für das Programmupdate", sCostumer, "Update")
                prgConfig.SelectedObject = UpdateSettings
            Case Else
                prgConfig.SelectedObject = Nothing
        End Select

    End Sub

    ''' <summary>
    ''' Each property name is the PropertyService key with dots replaced by double underscores, e.g.
    ''' "ELDATIAView.Documents.Timeout" becomes "ELDATIAView__Documents__Timeout"; the last argument
    ''' is the grid category.
    ''' </summary>
    Private Sub AddPropertyServiceSettings(ByVal Settings As TORTERIOTypeDescriptor)
        'Einlesen der Servereinstellungs werte aus der Konfigurationsdatei

        '** Documente ****************************************************************
        Settings.AddProperty("ELDATIAView__Documents__DocServerPath", "Dokumenten Pfad", GetType(String), "", PropertyService.Get("ELDATIAView.Documents.DocServerPath"), "Dokumentenserver")

        Settings.AddProperty("ELDATIAView__Documents__DocServerVerifyPath", "Dokumenten Besätigungs Pfad", GetType(String), "", PropertyService.Get("ELDATIAView.Documents.DocServerVerifyPath"), "Dokumentenserver")

        ' Boolean entries get a BooleanConverter so the grid shows a true/false drop-down.
        Settings.AddProperty("ELDATIAView__Documents__UseDocServer", "Benutze Dokumentenserver", GetType(Boolean), "", PropertyService.Get("ELDATIAView.Documents.UseDocServer"), "Dokumentenserver", New TypeConverters.BooleanConverter)

        Settings.AddProperty("ELDATIAView__Documents__Timeout", "Max. Wartezeit (sek.)", GetType(Integer), "", PropertyService.Get("ELDATIAView.Documents.Timeout"), "Dokumentenserver")


        '*****************************************************************************
        '** Darstellung *************************************************************
        Settings.AddProperty("ELDATIAView__DockPanel__ShowOnlyActiveDocumentCaption", "Nur bei aktive Tabs Text anzeigen", GetType(Boolean), "", PropertyService.Get("ELDATIAView.DockPanel.ShowOnlyActiveDocumentCaption"), "Darstellungseigenschaften", New TypeConverters.BooleanConverter)
        '*****************************************************************************
        '** Editor ******************************************************************
        Settings.AddProperty("ELDATIAView__Core__ShadowCopy", "Schattenkopien anlegen", GetType(Boolean), "", PropertyService.Get("ELDATIAView.Core.ShadowCopy"), "Einstellungen", New TypeConverters.BooleanConverter)
        '*****************************************************************************
        Settings.AddProperty("ELDATIAView__Quickinfo__Show", "Anzeigen", GetType(Boolean), "", PropertyService.Get(Of Boolean)("ELDATIAView.Quickinfo.Show", True), "Quick Info", New TypeConverters.BooleanConverter)
        ' The typed Get overloads supply defaults when a key is absent: Quickinfo is shown by
        ' default with a delay of 800, and database logging is off with a threshold of 0.0.
        Settings.AddProperty("ELDATIAView__Quickinfo__Delay", "Zeit bis zur Anzeige", GetType(Integer), "", PropertyService.Get(Of Integer)("ELDATIAView.Quickinfo.Delay", 800), "Quick Info")

        Settings.AddProperty("ELDATIAView__Core__DBLog", "Datenbankprotokollierung", GetType(Boolean), "", PropertyService.Get(Of Boolean)("ELDATIAView.Core.DBLog", False), "Logging", New TypeConverters.BooleanConverter())
        Settings.AddProperty("ELDATIAView__Core__DBLogThresold", "Datenbankprotokollierung Schwellwert", GetType(Double), "", PropertyService.Get(Of Double)("ELDATIAView.Core.DBLogThresold", 0.0), "Logging")

    End Sub

    ''' <summary>
    ''' My.Settings is saved before SelectAlpha is read from as_HighlightVal, and both stores are
    ''' saved before the event is raised, so listeners see persisted values.
    ''' </summary>
    Private Sub cmdSaveSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSaveSettings.Click
        My.Settings.Save()
        TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer.SelectAlpha = My.Settings.as_HighlightVal
        PropertyService.Save()
        RaiseEvent ApplicationConfigurationChanged(Me, New EventArgs)
    End Sub

    Private Sub cmdProgrammInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdProgrammInfo.Click
        ' Using disposes the about dialog once ShowDialog returns, because a modal form is not
        ' disposed on close.
        Using frmAbout As New FAbout
            frmAbout.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Nothing is checked or downloaded until a customer name is stored; without one the user is
    ''' told to enter it under the Update category.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        Try
            If PropertyService.Get(Of String)("ELDATIAView.Costumer", "") <> String.Empty Then
                Dim sQuest As String = "Achtung, vor der Programmaktualisierung wird das Programm geschlossen und neu gestartet." & vbCrLf
                sQuest &= "Wollen Sie die Aktualisierung wirklich durchführen?"
                ' GetUpdateConfig is called here and again for DoUpdate, so each call works on its
                ' own new configuration object.
                Dim sUpd As String() = RegUpdate.Update.Update.CheckIfUpdatesAvailable(System.AppDomain.CurrentDomain.BaseDirectory, GetUpdateConfig)
                ' A Nothing or empty result means no updates, and the handler ends without any
                ' message.
                If sUpd IsNot Nothing AndAlso sUpd.Length > 0 Then
                    MsgBox(String.Join(vbCrLf, sUpd))
                    If MsgBox(sQuest, MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, "Programmaktualisierung...") = MsgBoxResult.Yes Then
                        ' End terminates the process immediately after DoUpdate starts, which is
                        ' why the prompt warns that the program will close and restart.
                        RegUpdate.Update.Update.DoUpdate(System.AppDomain.CurrentDomain.BaseDirectory, GetUpdateConfig)
                        End
                    End If
                End If
            Else
                MsgBox("Achtung es wurde noch kein Kundenname hinterleget! Bitte wählen Sie links die Einstellungskategorie Update" & vbNewLine & _
                       "und tragen Sie den Kundennamen ein.", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "Update...")
            End If

        Catch ex As Exception
            ' Any exception from the update checks or the update itself is shown with its message
            ' instead of escaping the click handler.
            MsgBox("Beim Update des Progamms ist ein unerwarteter Fehler aufgetreten!" & vbNewLine & ex.Message, MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, "Update...")
        End Try
    End Sub

    Private Sub ConfigDoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a close by the user is cancelled and turned into Hide; other close reasons such as
        ' application shutdown let the form close normally.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub prgConfig_PropertyValueChanged(ByVal s As Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles prgConfig.PropertyValueChanged
        If Me.trvConfig.SelectedNode IsNot Nothing Then
            ' Grid edits are written back only while the Update node is selected; with no node
            ' selected nothing is stored.
            Select Case Me.trvConfig.SelectedNode.Name.ToUpper
                Case "TNUPDATE"
                    PropertyService.Set("ELDATIAView.Costumer", e.ChangedItem.Value)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Builds a new update configuration on every call; it is passed to both
    ''' CheckIfUpdatesAvailable and DoUpdate.
    ''' </summary>
    Private Function GetUpdateConfig() As RegUpdate.Update.UpdateCFG
        'Neuen Instanz der Updateklasse anlegen
        Dim cfg As New RegUpdate.Update.UpdateCFG
        'Optionen für das Update definieren
        cfg.SearchSubForlders = True    'Suche auch in Unterordner -> False
        ' The relative server path is fixed here and does not depend on the customer name.
        cfg.ServerpathRel = "ELDATIAView\ELDATIAView"    'Pfad ausgehend vom Kundenverzeichnis der UpdateServers aus der Registry. Bsp.: \Version2007\Test, \ELDATIAView\ELDATIAView
        cfg.ShowForm = True       'True = Form wird angezeigt anstelle einer Messagebox. Muss falls Update in einem Thread aufgerufen wird immer True sein. Schließt Form automatisch nach Abschluß
        cfg.RunSynchron = False  'True = Warten bis update.exe beendet ist. False = Nicht warten bis update.exe beendet ist.
        cfg.DeleteFiles = True   'True = Dateien und Ordner die auf dem Server gelöscht sind werden auch lokal gelöscht.
        cfg.doExchange = True    'True = Config Dateien werden nicht ersetzt.
        ' Together with RunSynchron False, the updater is not awaited, which fits the End that
        ' follows DoUpdate.
        cfg.WaitforMainExeToClose = True
        cfg.AddNewFiles = True   'True = Neuen Dateien die sich im Updatestamm befinden werden ebenfalls kopiert.
        ' The running executable's path is passed as DoAppActivate.
        cfg.DoAppActivate = System.Windows.Forms.Application.ExecutablePath  'Pfad zur ausführbare Datei die mit Appactivate angesteuert wird.

        GetUpdateConfig = cfg
    End Function
End Class
