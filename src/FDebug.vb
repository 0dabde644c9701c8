''' <summary>
''' Binds a property grid to My.Settings on load so every setting can be viewed and edited in place,
''' and writes the edits to storage when Save is clicked.
''' </summary>
Public Class FDebug

    Private Sub FDebug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.prgAppSettings.SelectedObject = My.Settings
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        My.Settings.Save()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

    End Sub

End Class
