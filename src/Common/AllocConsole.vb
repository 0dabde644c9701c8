Imports System.Runtime.InteropServices

''' <summary>Opens a console window for the log output (-console); elsewhere than Windows the process keeps its terminal.</summary>
Public Class AllocConsole

    <DllImport("kernel32.dll", EntryPoint:="AllocConsole", SetLastError:=True)>
    Private Shared Function NativeAllocConsole() As Boolean
    End Function

    Public Shared Sub ShowConsole()
        If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return
        Try
            NativeAllocConsole()
        Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
        End Try
    End Sub

End Class
