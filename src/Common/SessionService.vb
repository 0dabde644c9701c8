''' <summary>
''' In-memory values shared between the host and the plug-ins for one program run. Every Set
''' raises SessionValueChanged, also when the value is unchanged (some keys act as signals).
''' </summary>
Public Class SessionService

    Private Shared ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly SyncRoot As New Object

    Public Shared Event SessionValueChanged(sender As Object, e As PlugInLib.SessionValueChangedEventArgs)

    Public Shared Sub InitializeService()
        SyncLock SyncRoot
            Values.Clear()
        End SyncLock
    End Sub

    Public Shared Function [Get](key As String) As Object
        SyncLock SyncRoot
            Dim value As Object = Nothing
            Values.TryGetValue(key, value)
            Return value
        End SyncLock
    End Function

    Public Shared Function [Get](Of T)(key As String, defaultValue As T) As T
        Return PropertyService.ConvertValue([Get](key), defaultValue)
    End Function

    Public Shared Sub [Set](key As String, value As Object)
        [Set](String.Empty, key, value)
    End Sub

    ''' <summary>sender names the publisher, so a listener can skip its own changes.</summary>
    Public Shared Sub [Set](sender As String, key As String, value As Object)
        SyncLock SyncRoot
            Values(key) = value
        End SyncLock
        RaiseEvent SessionValueChanged(sender, New PlugInLib.SessionValueChangedEventArgs(sender, key, value))
    End Sub

End Class
