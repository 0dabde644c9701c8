Imports TORTERIO.PlugInLib

''' <summary>
''' Asks for user and password and lets the security provider check them. Authenticated is True
''' only after a successful check; without a provider nobody is authenticated.
''' </summary>
Public Class FLoginForm

    Public Sub New()
        InitializeComponent()
        ApplyLocalization()
    End Sub

    Private Sub ApplyLocalization()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLoginForm.Fenster$Text")
        lblUser.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLoginForm.Label$lblUser")
        lblPassword.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLoginForm.Label$lblPassword")
        cmdOK.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLoginForm.Button$cmdOK")
        cmdCancel.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FLoginForm.Button$cmdCancel")
    End Sub

    Public ReadOnly Property Authenticated As Boolean

    Public Function CheckLogin(user As String, password As String) As Boolean
        _Authenticated = False
        Try
            Dim provider = PlugInManager.Instance?.SecurityProvider
            If provider IsNot Nothing AndAlso Not String.IsNullOrEmpty(user) Then
                _Authenticated = provider.Authenticate(user, password)
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(FLoginForm), "Fehler bei der Anmeldung.", ex)
        End Try
        Return _Authenticated
    End Function

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        CheckLogin(txtUser.Text, txtPassword.Text)
    End Sub

End Class
