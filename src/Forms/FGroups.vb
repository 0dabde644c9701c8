''' <summary>
''' Picks the groups of a plan view. Groups come and go as ";"-separated ids, e.g. "3;7".
''' </summary>
Public Class FGroups

    Private ReadOnly m_Selected As New List(Of String)

    Private Class GroupItem
        Public Id As String
        Public Name As String
        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Sub New(groupString As String)
        InitializeComponent()
        ApplyLocalization()
        If Not String.IsNullOrEmpty(groupString) Then
            m_Selected.AddRange(groupString.Split(New Char() {";"c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(s) s.Trim()))
        End If
        LoadGroups()
    End Sub

    Private Sub ApplyLocalization()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FGroups.Fenster$Text")
        chkShowAll.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FGroups.CheckBox$chkShowAll")
        cmdOK.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FGroups.Button$cmdOK")
        cmdCancel.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FGroups.Button$cmdCancel")
    End Sub

    Public ReadOnly Property SelectedGroups As String
        Get
            Return String.Join(";", m_Selected)
        End Get
    End Property

    Private Sub LoadGroups()
        clbGroups.Items.Clear()
        Dim dt As DataTable = Nothing
        Try
            dt = PlanDarstellungsManager.GetGroups(chkShowAll.Checked)
        Catch ex As Exception
            LogHandler.LogError(GetType(FGroups), "Fehler beim Lesen der Gruppen.", ex)
        End Try
        If dt Is Nothing Then Return
        For Each row As DataRow In dt.Rows
            Dim item As New GroupItem With {.Id = row("Id").ToString(), .Name = row("Name").ToString()}
            clbGroups.Items.Add(item, m_Selected.Contains(item.Id))
        Next
    End Sub

    Private Sub clbGroups_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbGroups.ItemCheck
        Dim id As String = CType(clbGroups.Items(e.Index), GroupItem).Id
        m_Selected.Remove(id)
        If e.NewValue = CheckState.Checked Then m_Selected.Add(id)
    End Sub

    Private Sub chkShowAll_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAll.CheckedChanged
        LoadGroups()
    End Sub

End Class
