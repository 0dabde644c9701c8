Namespace Localization

    ''' <summary>
    ''' Texts of the user interface by key. A key is looked up in the chosen language, then in its
    ''' neutral language ("de" for "de-AT"), then in the fallback language; a key found nowhere
    ''' is returned as it is.
    ''' </summary>
    Public Class ResourceManager

        Private Shared pInstance As New ResourceManager(Nothing, Nothing, Nothing)
        Private ReadOnly pTexts As New Dictionary(Of String, String)(StringComparer.Ordinal)

        Private Sub New(provider As DataProviderJson, language As String, fallbackLanguage As String)
            If provider Is Nothing Then Return
            Dim languages As New List(Of String)
            If Not String.IsNullOrEmpty(fallbackLanguage) Then languages.Add(fallbackLanguage)
            If Not String.IsNullOrEmpty(language) Then
                If language.Contains("-") Then languages.Add(language.Substring(0, language.IndexOf("-"c)))
                languages.Add(language)
            End If
            For Each lang In languages
                For Each kv In provider.GetTexts(lang)
                    pTexts(kv.Key) = kv.Value
                Next
            Next
        End Sub

        Public Shared ReadOnly Property Instance As ResourceManager
            Get
                Return pInstance
            End Get
        End Property

        Public Shared Sub Initialize(provider As DataProviderJson, language As String, Optional fallbackLanguage As String = Nothing)
            pInstance = New ResourceManager(provider, language, fallbackLanguage)
        End Sub

        Public Function GetResource(key As String) As String
            Dim text As String = Nothing
            If key IsNot Nothing AndAlso pTexts.TryGetValue(key, text) Then Return text
            Return key
        End Function

        ''' <summary>The text with {0}, {1} ... replaced by args.</summary>
        Public Function GetResource(key As String, args As String()) As String
            Dim text = GetResource(key)
            If args Is Nothing OrElse args.Length = 0 Then Return text
            Return String.Format(text, args)
        End Function

    End Class

End Namespace
