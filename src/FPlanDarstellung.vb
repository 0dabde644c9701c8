' Shows the plan displays held by PlanDarstellungsManager, except system ones, in a ListView, with
' buttons to create, edit, delete and switch them on or off. Every change goes through the manager
' and then through RefreshDarstellungsList, which reloads the manager's data and brings the list
' items up to date, matching them by the entry's Key as a GUID string. Which buttons are enabled
' depends on PlanDarstellungsManager.GroupLvl and, for middle levels, on whether the current user
' created the selected entry. On load, the column names are set first, then the list is filled,
' then the permissions are applied.
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure

Public Class FPlanDarstellung

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.Resources.Plandarstellung_32)
    End Sub

    ''' <summary>
    ''' Any exception here is swallowed without a message, so a failed load leaves the form open
    ''' with whatever the list and buttons hold at that point.
    ''' </summary>
    Private Sub FPlanDarstellungsSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.colActive.Name = "colActive"
            Me.colName.Name = "colName"
            Me.colDesc.Name = "colDesc"
            Me.colDisplayText.Name = "colDisplayText"
            Me.colGroup.Name = "colGroup"

            ' The list is filled before permissions are applied; LoadBerechtigung does not read
            ' the selection itself.
            Me.RefreshDarstellungsList()
            Me.LoadBerechtigung()

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' New, edit and delete are enabled for everyone here, and only the on/off button depends on
    ''' the level: GroupLvl 100 enables it, 101 disables it. Edit and delete are narrowed afterwards
    ''' by the selection handler below.
    ''' </summary>
    Private Sub LoadBerechtigung()
        Try
            Me.cmdNew.Enabled = True
            Me.cmdEdit.Enabled = True
            Me.cmdDelete.Enabled = True
            If PlanDarstellungsManager.GroupLvl <= 100 Then
                Me.cmdOnOff.Enabled = True
            Else
                Me.cmdOnOff.Enabled = False
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FPlanDarstellung), "Fehler beim Laden der Berechtigung " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNew.Click
        ' A fresh PlanDarstellung goes to the edit dialog, and the list is reloaded only if the
        ' dialog returns OK; Using disposes the dialog either way.
        Using frm As New FPlanDarstellungsEdit(New PlanDarstellung)
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Me.RefreshDarstellungsList()
            End If
        End Using
    End Sub

    Private Sub cmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEdit.Click
        If Me.lstPlanDarstellung.SelectedItems.Count = 0 Then
            MsgBox("Es wurde keine Plandarstellung ausgewählt.", MsgBoxStyle.Exclamation, "Plandarstellung bearbeiten...")
            Return
        End If
        ' The dialog receives the PlanDarstellung instance stored in the item's Tag, so any
        ' changes it makes act on that object directly.
        Using frm As New FPlanDarstellungsEdit(DirectCast(Me.lstPlanDarstellung.SelectedItems(0).Tag, PlanDarstellung))
            If frm.ShowDialog(Me) = DialogResult.OK Then
                Me.RefreshDarstellungsList()
            End If
        End Using
    End Sub

    Private Sub cmdDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
        Try
            If Me.lstPlanDarstellung.SelectedItems.Count = 0 Then
                MsgBox("Es wurde keine Plandarstellung ausgewählt.", MsgBoxStyle.Exclamation, "Plandarstellung bearbeiten...")
                Return
            End If
            If MsgBox("Sind Sie sicher das Sie die Plandarstellung löschen möchten?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Plandarstellung löschen...") = MsgBoxResult.Yes Then
                ' RemoveDarstellung catches a failure itself and returns False.
                If Not PlanDarstellungsManager.RemoveDarstellung(Me.lstPlanDarstellung.SelectedItems(0).Tag) Then
                    LogHandler.ShowError(GetType(FPlanDarstellung), "Fehler beim Löschen der Plandarstellung")
                End If
                ' The list is reloaded even when the removal returned False, so it shows what the
                ' manager now holds.
                Me.RefreshDarstellungsList()
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FPlanDarstellung), "Fehler beim Löschen der Plandarstellung " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    Private Sub cmdOnOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOnOff.Click
        Try
            ' Only a selection of exactly one item is handled, so the loop runs once; with none or
            ' several selected, nothing happens and no message is shown.
            If Me.lstPlanDarstellung.SelectedItems.Count = 1 Then
                For Each item In Me.lstPlanDarstellung.SelectedItems
                    Dim planD As PlanDarstellung = item.Tag
                    ' The flag is flipped before SetActive is called. If SetActive throws, the
                    ' flag is flipped back and the exception is rethrown to the outer handler, so
                    ' the object keeps the state it had before the click.
                    planD.Active = Not planD.Active
                    Try
                        PlanDarstellungsManager.SetActive(planD)
                    Catch
                        planD.Active = Not planD.Active
                        Throw
                    End Try
                Next
                Me.RefreshDarstellungsList()
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FPlanDarstellung), "Fehler beim Umschalten der Plandarstellung " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' With GroupLvl up to 100, edit and delete stay enabled. From 101 to 500, they are enabled
    ''' only if the first selected entry's CreateUser equals the current user's ID, and disabled
    ''' when nothing is selected. Above 500, they are always disabled. Example: at GroupLvl 300,
    ''' selecting an entry created by another user disables both buttons.
    ''' </summary>
    Private Sub lstPlanDarstellungSelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPlanDarstellung.SelectedIndexChanged
        Try
            Select Case PlanDarstellungsManager.GroupLvl
                Case Is <= 100
                    Me.cmdDelete.Enabled = True
                    Me.cmdEdit.Enabled = True
                Case Is <= 500
                    If Me.lstPlanDarstellung.SelectedItems.Count > 0 Then
                        If DirectCast(Me.lstPlanDarstellung.SelectedItems(0).Tag, PlanDarstellung).CreateUser = PlugInManager.Instance.SecurityProvider.CurrentUser.ID Then
                            Me.cmdDelete.Enabled = True
                            Me.cmdEdit.Enabled = True
                        Else
                            Me.cmdDelete.Enabled = False
                            Me.cmdEdit.Enabled = False
                        End If
                    Else
                        Me.cmdDelete.Enabled = False
                        Me.cmdEdit.Enabled = False
                    End If
                Case Else
                    Me.cmdDelete.Enabled = False
                    Me.cmdEdit.Enabled = False
            End Select
        Catch ex As Exception
            LogHandler.ShowError(GetType(FPlanDarstellung), "Fehler " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' The list is synced in two passes rather than rebuilt, which keeps existing items and their
    ''' selection: first every non-system entry is updated or added by key, then items whose key is
    ''' no longer in the manager are removed.
    ''' </summary>
    Private Sub RefreshDarstellungsList()
        Try
            ' LoadDarstellung catches a failure itself and returns False.
            If Not PlanDarstellungsManager.LoadDarstellung() Then
                LogHandler.ShowError(GetType(FPlanDarstellung), "Fehler beim Laden der Plandarstellungen")
            End If
            ' When the manager has no collection at all, the list is simply cleared.
            If Not PlanDarstellungsManager.PlanDarstellungen Is Nothing Then
                For Each darst As PlanDarstellung In PlanDarstellungsManager.PlanDarstellungen.Values
                    If Not darst.IsSystem Then
                        ' An existing item is found by its Name, which is the key string, and its
                        ' subitems are found by the names given when it was added. Its Tag is left
                        ' unchanged.
                        If Me.lstPlanDarstellung.Items.ContainsKey(darst.Key.ToString) Then
                            Dim it = Me.lstPlanDarstellung.Items(darst.Key.ToString)
                            it.SubItems.Item("NAME").Text = darst.Name
                            it.SubItems.Item("DESC").Text = darst.Description
                            it.SubItems.Item("DISPLAY").Text = darst.DisplayText
                            it.SubItems.Item("GRUPPE").Text = darst.GroupString
                            it.SubItems.Item("ERSTELLER").Text = darst.CreateUserName
                            it.Name = darst.Key.ToString
                            it.ImageKey = IIf(darst.Active, "on", "off")
                        Else
                            ' Items.Add with the key string as the item key, empty text and the
                            ' "off" image; the ImageKey set below then picks "on" or "off". The
                            ' subitems are named so that the update branch above can address them.
                            Dim it As ListViewItem = Me.lstPlanDarstellung.Items.Add(darst.Key.ToString, "", "off")
                            it.Name = darst.Key.ToString
                            it.SubItems.Add(darst.Name).Name = "NAME"
                            it.SubItems.Add(darst.DisplayText).Name = "DISPLAY"
                            it.SubItems.Add(darst.Description).Name = "DESC"
                            it.SubItems.Add(darst.GroupString).Name = "GRUPPE"
                            it.SubItems.Add(darst.CreateUserName).Name = "ERSTELLER"
                            it.ImageKey = IIf(darst.Active, "on", "off")
                            it.Tag = darst
                        End If
                    End If
                Next

                ' Alle die nicht mehr in der PlanDarstellung enthalten sind rauswerfen
                For i = Me.lstPlanDarstellung.Items.Count - 1 To 0 Step -1
                    ' The loop runs backwards so that RemoveAt does not shift items that have not
                    ' been checked yet. Each item's Name is a key string, so Guid.Parse can turn
                    ' it back into the dictionary key.
                    If PlanDarstellungsManager.PlanDarstellungen.ContainsKey(Guid.Parse(Me.lstPlanDarstellung.Items(i).Name)) = False Then
                        Me.lstPlanDarstellung.Items.RemoveAt(i)
                    End If
                Next
            Else
                Me.lstPlanDarstellung.Items.Clear()
            End If

            ' Sorting runs after every refresh, so newly added items take their place in the
            ' list's sort order.
            Me.lstPlanDarstellung.Sort()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FPlanDarstellung), "Fehler beim Laden der Plandarstellungen " & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Closing is the only action of this button; nothing is saved here, since each change was
    ''' already passed to the manager.
    ''' </summary>
    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        Me.Close()
    End Sub
End Class
