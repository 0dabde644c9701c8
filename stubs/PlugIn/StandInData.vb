' Stand-in for the maker's plug-ins (not available here): the data both stand-in plug-ins answer
' from, read from StandInPlugIn.xml beside this assembly, or from the file named by the setting
' StandInPlugIn.DataFile.
Imports System.IO

Namespace StandInPlugIn

    Public Class StandInPlan
        Public Property Name As String
        Public Property RkvId As String
        Public Property DrawingPath As String
        Public Property Hids As New List(Of String)
    End Class

    Public NotInheritable Class StandInData

        Public Shared ReadOnly Property DataFile As String
            Get
                Dim defaultFile = Path.Combine(Path.GetDirectoryName(GetType(StandInData).Assembly.Location), "StandInPlugIn.xml")
                Return TORTERIO.PropertyService.Get(Of String)("StandInPlugIn.DataFile", defaultFile)
            End Get
        End Property

        Public Shared Function Load() As XElement
            Return If(File.Exists(DataFile), XElement.Load(DataFile), New XElement("StandInData"))
        End Function

        Public Shared Function Plans() As List(Of StandInPlan)
            Dim folder = Path.GetDirectoryName(Path.GetFullPath(DataFile))
            Return Load().Elements("Plan").Select(Function(p) New StandInPlan With {
                .Name = CStr(p.@name),
                .RkvId = CStr(p.@rkvid),
                .DrawingPath = Path.GetFullPath(Path.Combine(folder, CStr(p.@path).Replace("\"c, Path.DirectorySeparatorChar))),
                .Hids = p.Elements("Element").Select(Function(e) CStr(e.@hid)).ToList()}).ToList()
        End Function

        ''' <summary>AppSpace (id, name) to symbol representation (id, name).</summary>
        Public Shared Function Representations() As Dictionary(Of Tuple(Of Guid, String), Tuple(Of Guid, String))
            Dim result As New Dictionary(Of Tuple(Of Guid, String), Tuple(Of Guid, String))
            For Each r In Load().Elements("Representation")
                result(Tuple.Create(Guid.Parse(r.@appSpaceId), CStr(r.@appSpaceName))) = Tuple.Create(Guid.Parse(r.@symbRepId), CStr(r.@symbRepName))
            Next
            Return result
        End Function

    End Class

End Namespace
