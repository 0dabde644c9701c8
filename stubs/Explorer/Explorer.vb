' Stand-in for Windows Explorer (explorer.exe), the host program the program starts to show a folder
' (Process.Start("explorer.exe", folder), Shell("explorer ""folder/""")). It hands the folder on to the
' desktop's opener, xdg-open (Debian package xdg-utils).
Module Explorer

    Function Main(args As String()) As Integer
        Dim folder = String.Join(" ", args)
        Try
            Process.Start(New ProcessStartInfo("xdg-open", """" & folder & """") With {.UseShellExecute = False})
            Return 0
        Catch ex As ComponentModel.Win32Exception
            Console.Error.WriteLine("xdg-open nicht gestartet (" & folder & "): " & ex.Message)
            Return 1
        End Try
    End Function

End Module
