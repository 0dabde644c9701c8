Namespace PlugInLib
    Public Class SessionValueChangedEventArgs
        Inherits EventArgs

        Public Sub New(sender As String, key As String, newValue As Object)
            Me.Sender = sender
            Me.Key = key
            Me.NewValue = newValue
        End Sub

        Public ReadOnly Property Sender As String
        Public ReadOnly Property Key As String
        Public ReadOnly Property NewValue As Object
    End Class
End Namespace
