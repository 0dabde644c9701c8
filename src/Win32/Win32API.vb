Imports System.Runtime.InteropServices

Namespace Win32

    Public Class Win32API

        ''' <summary>Process DPI awareness; where the system has no such call nothing is done.</summary>
        Public Class DPIAware

            Public Enum PROCESS_DPI_AWARENESS
                Process_DPI_Unaware = 0
                Process_System_DPI_Aware = 1
            End Enum

            <DllImport("shcore.dll", EntryPoint:="SetProcessDpiAwareness")>
            Private Shared Function NativeSetProcessDpiAwareness(value As PROCESS_DPI_AWARENESS) As Integer
            End Function

            <DllImport("user32.dll", EntryPoint:="SetProcessDPIAware")>
            Private Shared Function NativeSetProcessDPIAware() As Boolean
            End Function

            Public Shared Sub SetProcessDpiAwareness(value As PROCESS_DPI_AWARENESS)
                If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return
                Try
                    NativeSetProcessDpiAwareness(value)
                Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                End Try
            End Sub

            Public Shared Sub SetProcessDPIAware()
                If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return
                Try
                    NativeSetProcessDPIAware()
                Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
                End Try
            End Sub

        End Class

    End Class

End Namespace
