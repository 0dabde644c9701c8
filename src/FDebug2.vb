''' <summary>
''' Two debug buttons: one forces a full garbage collection and waits for pending finalizers, the
''' other writes the current managed memory in kilobytes, possibly fractional, onto its own caption.
''' </summary>
Public Class FDebug2

    Private Sub cmdForceGCCollection_Click(sender As Object, e As EventArgs) Handles cmdForceGCCollection.Click
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub
    Private Sub cmdShowMemoryConsum_Click(sender As Object, e As EventArgs) Handles cmdShowMemoryConsum.Click
        Me.cmdShowMemoryConsum.Text = "Memory " & (GC.GetTotalMemory(False) / 1024) & " kb"
    End Sub
End Class
