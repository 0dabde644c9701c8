''' <summary>
''' Admin view of the viewer's command list: one row per command, its Toggled, Enabled and
''' Visible state can be switched directly. Names are read by the 1-based running index.
''' </summary>
Public Class FViewerCommands

    Private m_Loading As Boolean

    Public Sub New(commands As AdCommon.IAdCollection)
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FViewerCommands.Fenster$Text")
        colName.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FViewerCommands.DataGridViewTextBoxColumn$colName")
        colToggled.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FViewerCommands.DataGridViewCheckBoxColumn$colToggled")
        colEnabled.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FViewerCommands.DataGridViewCheckBoxColumn$colEnabled")
        colVisible.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FViewerCommands.DataGridViewCheckBoxColumn$colVisible")
        If commands Is Nothing Then Return

        m_Loading = True
        Dim index As Integer = 1
        For Each command As Object In commands
            Dim name As String = String.Empty
            Try
                name = commands.ItemName(index)
            Catch ex As Exception
            End Try
            Dim row As Integer = dgvCommands.Rows.Add(name, CBool(command.Toggled), CBool(command.Enabled), CBool(command.Visible))
            dgvCommands.Rows(row).Tag = command
            index += 1
        Next
        m_Loading = False
    End Sub

    Private Sub dgvCommands_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvCommands.CurrentCellDirtyStateChanged
        If dgvCommands.IsCurrentCellDirty Then dgvCommands.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub dgvCommands_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvCommands.CellValueChanged
        If m_Loading OrElse e.RowIndex < 0 Then Return
        Dim command As Object = dgvCommands.Rows(e.RowIndex).Tag
        Dim value As Boolean = CBool(dgvCommands.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)
        Try
            Select Case e.ColumnIndex
                Case colToggled.Index : command.Toggled = value
                Case colEnabled.Index : command.Enabled = value
                Case colVisible.Index : command.Visible = value
            End Select
        Catch ex As Exception
            LogHandler.LogError(GetType(FViewerCommands), "Fehler beim Setzen des Viewer-Befehls.", ex)
        End Try
    End Sub

End Class
