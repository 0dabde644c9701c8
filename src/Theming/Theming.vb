Namespace TORTERIO_Theming

    ''' <summary>Colours of the user interface; read from AppData\Theme\torterio.theme (JSON) at startup.</summary>
    Public Class TORTERIO_Theme
        Public Property BackColorDark As Color = Color.FromArgb(204, 213, 240)
        Public Property BackColorDark2 As Color = Color.FromArgb(188, 199, 216)
        Public Property BackColorLight As Color = Color.FromArgb(245, 245, 245)
        Public Property TextColor As Color = Color.Black
    End Class

    Public Class Theming
        Public Shared Property CurrentTheme As TORTERIO_Theme = New TORTERIO_Theme()
    End Class

End Namespace
