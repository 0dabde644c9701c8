Namespace TORTERIOCollections

    ''' <summary>An ArrayList whose items can also be reached by a key (Add(value, key)).</summary>
    <Serializable>
    Public Class TORTERIOHashArrayList
        Inherits ArrayList

        Private ReadOnly pKeys As New Hashtable

        Public Overloads Sub Add(value As Object, key As Object)
            If key IsNot Nothing AndAlso pKeys.ContainsKey(key) Then Remove(pKeys(key))
            MyBase.Add(value)
            If key IsNot Nothing Then pKeys(key) = value
        End Sub

        Default Public Overloads Property Item(key As String) As Object
            Get
                Return If(key Is Nothing, Nothing, pKeys(key))
            End Get
            Set(value As Object)
                Add(value, key)
            End Set
        End Property

        Public Function ContainsKey(key As Object) As Boolean
            Return key IsNot Nothing AndAlso pKeys.ContainsKey(key)
        End Function

        Public Overloads Sub Remove(key As String)
            If pKeys.ContainsKey(key) Then Remove(pKeys(key))
        End Sub

        Public Overrides Sub Remove(value As Object)
            If TypeOf value Is String AndAlso pKeys.ContainsKey(value) Then value = pKeys(value)
            Dim i = IndexOf(value)
            If i >= 0 Then RemoveAt(i)
        End Sub

        Public Overrides Sub RemoveAt(index As Integer)
            Dim v = MyBase.Item(index)
            MyBase.RemoveAt(index)
            If Contains(v) Then Return
            For Each k In pKeys.Keys.Cast(Of Object).Where(Function(x) pKeys(x) Is v).ToList()
                pKeys.Remove(k)
            Next
        End Sub

        Public Overrides Sub Clear()
            MyBase.Clear()
            pKeys.Clear()
        End Sub

        Friend Sub ReKey(oldKey As Object, newKey As Object)
            If oldKey Is Nothing OrElse Not pKeys.ContainsKey(oldKey) Then Return
            Dim v = pKeys(oldKey)
            pKeys.Remove(oldKey)
            If newKey IsNot Nothing Then pKeys(newKey) = v
        End Sub
    End Class

End Namespace
