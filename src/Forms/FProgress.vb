''' <summary>
''' Small window shown while a longer task runs; the caller keeps the message loop going.
''' </summary>
Public Class FProgress

    Public Sub New()
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FProgress.Fenster$Text")
    End Sub

    Public Property Caption As String
        Get
            Return lblCaption.Text
        End Get
        Set(value As String)
            lblCaption.Text = value
            lblCaption.Refresh()
        End Set
    End Property

End Class
