' Stand-in for the maker's plug-ins (not available here): the data object service. It answers
' "dwffromhid:" and "apprepresentationnames" queries from its data file and registers the
' "BaseObjectData" elements data provider, which keeps what the program publishes to it.
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace TORTERIOPlugIn

    <PlugIn("Dynamic Data Object Extension Service Loader", Description:="Stand-in service: plan lookups and base object data.", ServicePlugIn:=True)>
    Public Class DOXLoader
        Implements IPlugIn

        Public Sub New()
            If PlugInManager.Instance IsNot Nothing Then PlugInManager.Instance.ElementsDataProviders("BaseObjectData") = New BaseObjectDataProvider()
        End Sub

        Public Sub InitializePlugIn(graphDoc As ISHGDocument, xmlDoc As XMLDoc) Implements IPlugIn.InitializePlugIn
        End Sub

        Public Function QueryInformation(query As String, sender As Object) As Object Implements IPlugIn.QueryInformation
            If query Is Nothing Then Return Nothing
            If query.Equals("apprepresentationnames", StringComparison.OrdinalIgnoreCase) Then Return StandInPlugIn.StandInData.Representations()
            If query.StartsWith("dwffromhid:", StringComparison.OrdinalIgnoreCase) Then
                Dim hid = query.Substring("dwffromhid:".Length)
                Dim plan = StandInPlugIn.StandInData.Plans().FirstOrDefault(Function(p) p.Hids.Contains(hid, StringComparer.OrdinalIgnoreCase))
                Return If(plan Is Nothing, String.Empty, plan.DrawingPath)
            End If
            Return Nothing
        End Function

    End Class

    ''' <summary>Keeps the base data (id, name, layer) of the elements last published, by element name.</summary>
    Public Class BaseObjectDataProvider
        Implements IElementsDataProvider

        Private ReadOnly m_Published As New Dictionary(Of String, String())

        Public Sub PublishData(elements As IList) Implements IElementsDataProvider.PublishData
            For Each element As ISHGBase In elements
                m_Published(element.Name) = {element.ELDATIAId, element.Name, element.LayerName}
            Next
        End Sub

        Public Sub PublishAll(doc As XMLDoc) Implements IElementsDataProvider.PublishAll
            If doc?.GraphDoc IsNot Nothing Then PublishData(doc.GraphDoc.GraphObjects.Cast(Of ISHGBase)().ToList())
        End Sub

    End Class

End Namespace
