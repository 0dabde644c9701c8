Imports System.ComponentModel
Imports System.Globalization
Imports System.IO

''' <summary>
''' Program settings ("ELDATIAView.*" keys), one file per configuration name:
''' &lt;path&gt;\&lt;configName&gt;.xml holding &lt;Properties&gt;&lt;Property key="..." value="..."/&gt;.
''' </summary>
Public Class PropertyService

    Private Shared ReadOnly Values As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
    Private Shared ReadOnly SyncRoot As New Object
    Private Shared pLoadPath As String
    Private Shared pSavePath As String
    Private Shared pConfigName As String

    Public Shared ReadOnly Property Initialized As Boolean
        Get
            Return pConfigName IsNot Nothing
        End Get
    End Property

    Public Shared Sub InitializeService(loadPath As String, savePath As String, configName As String)
        SyncLock SyncRoot
            pLoadPath = loadPath
            pSavePath = savePath
            pConfigName = If(String.IsNullOrEmpty(configName), "ELDATIAView", configName)
            Values.Clear()
        End SyncLock
    End Sub

    Private Shared Function FileIn(folder As String) As String
        Return Path.Combine(folder, pConfigName & ".xml")
    End Function

    Public Shared Sub Load()
        If Not Initialized Then Return
        Dim file = FileIn(pLoadPath)
        If Not IO.File.Exists(file) Then Return
        Dim doc = XDocument.Load(file)
        SyncLock SyncRoot
            For Each p In doc.Root.Elements("Property")
                Values(CStr(p.Attribute("key"))) = CStr(p.Attribute("value"))
            Next
        End SyncLock
    End Sub

    Public Shared Sub Save()
        If Not Initialized Then Return
        Directory.CreateDirectory(pSavePath)
        Dim root As New XElement("Properties")
        SyncLock SyncRoot
            For Each kv In Values.OrderBy(Function(x) x.Key)
                If kv.Value IsNot Nothing Then
                    root.Add(New XElement("Property", New XAttribute("key", kv.Key), New XAttribute("value", Convert.ToString(kv.Value, CultureInfo.InvariantCulture))))
                End If
            Next
        End SyncLock
        root.Save(FileIn(pSavePath))
    End Sub

    ''' <summary>The stored value (as read from the file: a String), or Nothing.</summary>
    Public Shared Function [Get](key As String) As Object
        SyncLock SyncRoot
            Dim value As Object = Nothing
            Values.TryGetValue(key, value)
            Return value
        End SyncLock
    End Function

    ''' <summary>The value converted to T; defaultValue when missing or not convertible.</summary>
    Public Shared Function [Get](Of T)(key As String, defaultValue As T) As T
        Return ConvertValue([Get](key), defaultValue)
    End Function

    Public Shared Sub [Set](key As String, value As Object)
        SyncLock SyncRoot
            Values(key) = value
        End SyncLock
    End Sub

    Friend Shared Function ConvertValue(Of T)(value As Object, defaultValue As T) As T
        If value Is Nothing Then Return defaultValue
        If TypeOf value Is T Then Return DirectCast(value, T)
        Try
            Dim s = TryCast(value, String)
            If s IsNot Nothing Then
                Return DirectCast(TypeDescriptor.GetConverter(GetType(T)).ConvertFromInvariantString(s), T)
            End If
            Return DirectCast(Convert.ChangeType(value, GetType(T), CultureInfo.InvariantCulture), T)
        Catch
            Return defaultValue
        End Try
    End Function

End Class
