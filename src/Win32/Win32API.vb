Imports System.Runtime.InteropServices

Namespace Win32

    Public Class Win32API

        ''' <summary>An icon copied from a bitmap; the bitmap's native icon handle is destroyed where the system has such a call.</summary>
        Public Shared Function IconFromBitmap(bitmap As Bitmap) As Icon
            Dim hIcon As IntPtr = bitmap.GetHicon
            Dim copy As Icon = CType(Icon.FromHandle(hIcon).Clone, Icon)
            If Environment.OSVersion.Platform = PlatformID.Win32NT Then NativeDestroyIcon(hIcon)
            Return copy
        End Function

        <DllImport("user32.dll", EntryPoint:="DestroyIcon")>
        Private Shared Function NativeDestroyIcon(hIcon As IntPtr) As Boolean
        End Function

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
