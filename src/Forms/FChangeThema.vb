Imports TORTERIO.TORTERIO2DEngine.TORTERIOLayers

''' <summary>
''' One row per layer and theme in use; the user picks a new theme per row. ChangedLayers maps
''' each layer to its pairs (old theme, new theme), only for rows with a different new theme.
''' </summary>
Public Class FChangeThema

    Public Sub New(layerThemes As Dictionary(Of TORTERIOLayer, List(Of String)), themes As List(Of String))
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FChangeThema.Fenster$Text")
        colLayer.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FChangeThema.DataGridViewTextBoxColumn$colLayer")
        colOldTheme.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FChangeThema.DataGridViewTextBoxColumn$colOldTheme")
        colNewTheme.HeaderText = Localization.ResourceManager.Instance.GetResource("TORTERIO.FChangeThema.DataGridViewComboBoxColumn$colNewTheme")
        cmdOK.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FChangeThema.Button$cmdOK")
        cmdCancel.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FChangeThema.Button$cmdCancel")

        colNewTheme.Items.Add(String.Empty)
        If themes IsNot Nothing Then colNewTheme.Items.AddRange(themes.Cast(Of Object).ToArray())
        If layerThemes Is Nothing Then Return
        For Each entry In layerThemes
            For Each theme As String In entry.Value
                Dim idx As Integer = dgvThemes.Rows.Add(entry.Key.Name, theme, String.Empty)
                dgvThemes.Rows(idx).Tag = entry.Key
            Next
        Next
    End Sub

    Public ReadOnly Property ChangedLayers As Dictionary(Of TORTERIOLayer, Dictionary(Of String, String))

    Private Sub FChangeThema_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> DialogResult.OK Then Return
        dgvThemes.EndEdit()
        _ChangedLayers = New Dictionary(Of TORTERIOLayer, Dictionary(Of String, String))
        For Each row As DataGridViewRow In dgvThemes.Rows
            Dim oldTheme As String = CStr(row.Cells(colOldTheme.Index).Value)
            Dim newTheme As String = If(row.Cells(colNewTheme.Index).Value, String.Empty).ToString()
            If newTheme = String.Empty OrElse newTheme = oldTheme Then Continue For
            Dim layer As TORTERIOLayer = CType(row.Tag, TORTERIOLayer)
            If Not _ChangedLayers.ContainsKey(layer) Then _ChangedLayers.Add(layer, New Dictionary(Of String, String))
            _ChangedLayers(layer)(oldTheme) = newTheme
        Next
    End Sub

End Class
