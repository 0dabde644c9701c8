' Stand-in for CefSharp (Chromium browser engine, not served): start and shutdown bookkeeping only; no browser is created here.
Namespace Global.CefSharp
    Public NotInheritable Class Cef
        Public Shared ReadOnly Property IsInitialized As Boolean?
        Public Shared ReadOnly Property IsShutdown As Boolean

        Public Shared Function Initialize(settings As CefSharp.WinForms.CefSettings) As Boolean
            If _IsShutdown OrElse _IsInitialized.GetValueOrDefault() Then Return False
            _IsInitialized = True
            Return True
        End Function

        Public Shared Sub Shutdown()
            If _IsInitialized.GetValueOrDefault() Then
                _IsInitialized = False
                _IsShutdown = True
            End If
        End Sub
    End Class
End Namespace

Namespace Global.CefSharp.WinForms
    Public Class CefSettings
        Public Property BrowserSubprocessPath As String
        Public Property LocalesDirPath As String
        Public Property ResourcesDirPath As String
        Public Property CachePath As String
        Public ReadOnly Property CefCommandLineArgs As New Dictionary(Of String, String)
    End Class
End Namespace
