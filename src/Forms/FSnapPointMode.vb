Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments

''' <summary>
''' Shows the snap modes of the 2D engine as a check list. A flags enum allows several modes,
''' any other enum exactly one. Without OK, SnapMode keeps the value it was given.
''' </summary>
Public Class FSnapPointMode

    Private m_SnapMode As Object
    Private m_ModeType As Type
    Private m_Flags As Boolean

    Public Sub New(graphDoc As ISHGDocument)
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSnapPointMode.Fenster$Text")
        cmdOK.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSnapPointMode.Button$cmdOK")
        cmdCancel.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSnapPointMode.Button$cmdCancel")
        If graphDoc IsNot Nothing Then SnapMode = graphDoc.SnapMode
    End Sub

    Public Property SnapMode As Object
        Get
            If Me.DialogResult <> DialogResult.OK OrElse m_ModeType Is Nothing Then Return m_SnapMode
            Dim bits As Long = 0
            For Each item In clbModes.CheckedItems
                bits = bits Or Convert.ToInt64(item)
            Next
            Return [Enum].ToObject(m_ModeType, bits)
        End Get
        Set(value As Object)
            m_SnapMode = value
            clbModes.Items.Clear()
            m_ModeType = If(value IsNot Nothing AndAlso value.GetType().IsEnum, value.GetType(), Nothing)
            If m_ModeType Is Nothing Then Return
            m_Flags = m_ModeType.IsDefined(GetType(FlagsAttribute), False)
            Dim current As Long = Convert.ToInt64(value)
            For Each mode In [Enum].GetValues(m_ModeType)
                Dim bit As Long = Convert.ToInt64(mode)
                If m_Flags AndAlso bit = 0 Then Continue For
                clbModes.Items.Add(mode, If(m_Flags, (current And bit) = bit, current = bit))
            Next
        End Set
    End Property

    Private Sub clbModes_ItemCheck(sender As Object, e As ItemCheckEventArgs) Handles clbModes.ItemCheck
        If m_Flags OrElse e.NewValue <> CheckState.Checked Then Return
        For i As Integer = 0 To clbModes.Items.Count - 1
            If i <> e.Index Then clbModes.SetItemChecked(i, False)
        Next
    End Sub

End Class
