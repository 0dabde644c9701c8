' Stand-in for Microsoft Outlook's automation object (ProgId Outlook.Application) as used to mail the log file: a mail item
' is written with its attachments to a folder in Temp instead of being sent.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Global.Outlook
    <ComVisible(True), ProgId("Outlook.Application"), Guid("5F0B1D2C-6E0A-4C56-9D3B-0A6F2B7C9E41")>
    Public Class Application
        ''' <summary>Item type 0 is a mail item, the only one there is here.</summary>
        Public Function CreateItem(itemType As Integer) As MailItem
            If itemType <> 0 Then Throw New ArgumentOutOfRangeException(NameOf(itemType))
            Return New MailItem()
        End Function
    End Class

    Public Class Attachments
        Friend ReadOnly Files As New List(Of String)
        Public Sub Add(source As String)
            If Not File.Exists(source) Then Throw New FileNotFoundException(source)
            Files.Add(source)
        End Sub
    End Class

    Public Class MailItem
        Public Property Subject As String = ""
        Public Property [To] As String = ""
        Public Property Body As String = ""
        Public ReadOnly Property Attachments As New Attachments

        ''' <summary>Writes the message (message.txt) and copies of its attachments to Temp\Mail_&lt;time&gt;; returns that folder.</summary>
        Public Function Display(Optional modal As Object = Nothing) As String
            Dim folder = Path.Combine(Path.GetTempPath(), "Mail_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff"))
            Directory.CreateDirectory(folder)
            Dim text = "To: " & [To] & vbNewLine & "Subject: " & Subject & vbNewLine
            For Each f In Attachments.Files
                File.Copy(f, Path.Combine(folder, Path.GetFileName(f)), True)
                text &= "Attachment: " & Path.GetFileName(f) & vbNewLine
            Next
            File.WriteAllText(Path.Combine(folder, "message.txt"), text & vbNewLine & Body)
            Return folder
        End Function
    End Class
End Namespace
