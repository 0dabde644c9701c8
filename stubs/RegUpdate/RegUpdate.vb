' Stand-in for the maker's registration, error-reporting and update library (TORTERIO.RegUpdate): its servers can't be had.
' Start logging registers nothing, no update is ever found, and an error report is written to the log folder.
Imports System.IO

Namespace Global.TORTERIO.RegUpdate.Registration
    Public NotInheritable Class Registration
        ''' <summary>Would send the encrypted program start to the registration server; without it nothing is registered.</summary>
        Public Shared Function AppStartEncrypted(programId As Integer, programName As String, version As String, customer As String, info As String, buildStamp As String) As Boolean
            Return False
        End Function
    End Class
End Namespace

Namespace Global.TORTERIO.RegUpdate.ErrorReporting
    Public NotInheritable Class ErrorReporting
        Public Shared ReadOnly Property ReportFolder As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "TORTERIO", "Log")

        ''' <summary>Writes the report to the log folder instead of sending it; with showDialog the user is told where it is.</summary>
        Public Shared Function SendErrorMessage(showDialog As Boolean, ex As Exception, customer As String, attachments As IEnumerable(Of String), info As String, withSystemInfo As Boolean) As String
            Directory.CreateDirectory(ReportFolder)
            Dim file = Path.Combine(ReportFolder, "ErrorReport_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff") & ".txt")
            Dim text As New Text.StringBuilder()
            text.AppendLine("Time: " & DateTime.Now.ToString("s"))
            text.AppendLine("Customer: " & customer)
            If Not String.IsNullOrEmpty(info) Then text.AppendLine("Info: " & info)
            If withSystemInfo Then text.AppendLine("System: " & Environment.OSVersion.ToString() & ", CLR " & Environment.Version.ToString())
            If attachments IsNot Nothing Then
                For Each a In attachments
                    text.AppendLine("Attachment: " & a)
                Next
            End If
            text.AppendLine(If(ex Is Nothing, "(no exception)", ex.ToString()))
            System.IO.File.WriteAllText(file, text.ToString())
            If showDialog Then MessageBox.Show("Ein Fehler ist aufgetreten. Der Fehlerbericht wurde gespeichert:" & vbNewLine & file & vbNewLine & vbNewLine & If(ex?.Message, ""), "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return file
        End Function
    End Class
End Namespace

Namespace Global.TORTERIO.RegUpdate.Update
    Public Class UpdateCFG
        Public Property SearchSubForlders As Boolean
        Public Property ServerpathRel As String
        Public Property ShowForm As Boolean
        Public Property RunSynchron As Boolean
        Public Property DeleteFiles As Boolean
        Public Property doExchange As Boolean
        Public Property WaitforMainExeToClose As Boolean
        Public Property AddNewFiles As Boolean
        Public Property DoAppActivate As String
    End Class

    Public NotInheritable Class Update
        ''' <summary>The files newer on the update server; there is no server here, so none.</summary>
        Public Shared Function CheckIfUpdatesAvailable(programFolder As String, cfg As UpdateCFG) As String()
            Return New String() {}
        End Function

        Public Shared Sub DoUpdate(programFolder As String, cfg As UpdateCFG)
            Throw New InvalidOperationException("Kein Update-Server verfügbar.")
        End Sub
    End Class
End Namespace
