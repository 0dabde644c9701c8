Imports System.IO
Imports Newtonsoft.Json.Linq

Namespace Localization

    ''' <summary>
    ''' Texts from a JSON file: { "&lt;language&gt;": { "&lt;key&gt;": "&lt;text&gt;", ... }, ... }.
    ''' </summary>
    Public Class DataProviderJson

        Private ReadOnly pFile As String
        Private pRoot As JObject

        Public Sub New(file As String)
            pFile = file
        End Sub

        Public Function GetTexts(language As String) As IEnumerable(Of KeyValuePair(Of String, String))
            If pRoot Is Nothing Then pRoot = JObject.Parse(File.ReadAllText(pFile))
            Dim lang = TryCast(pRoot.Properties().FirstOrDefault(Function(p) String.Equals(p.Name, language, StringComparison.OrdinalIgnoreCase))?.Value, JObject)
            If lang Is Nothing Then Return Enumerable.Empty(Of KeyValuePair(Of String, String))()
            Return lang.Properties().Select(Function(p) New KeyValuePair(Of String, String)(p.Name, CStr(p.Value))).ToList()
        End Function

    End Class

End Namespace
