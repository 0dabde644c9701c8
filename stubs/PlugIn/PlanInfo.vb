' Stand-in for the maker's plug-ins (not available here): the info panel page. It adds one tab page to
' the program's info panel (IInfoPanel.TabPages) and fills it at each plan load with the plan's data
' file and its element count.
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments

Namespace TORTERIOPlugIn

    <PlugIn("Plan-Info", Description:="Stand-in service: a page of the info panel about the loaded plan.", ServicePlugIn:=True)>
    Public Class PlanInfo
        Implements IPlugIn

        Private ReadOnly m_Page As New TabPage("Plan")
        Private ReadOnly m_Text As New Label With {.Dock = DockStyle.Fill}

        Public Sub New()
            m_Page.Controls.Add(m_Text)
            PlugInManager.Instance?.InfoPanel?.TabPages.Add(m_Page)
        End Sub

        Public Sub InitializePlugIn(graphDoc As ISHGDocument, xmlDoc As XMLDoc) Implements IPlugIn.InitializePlugIn
            m_Text.Text = String.Format("Datendatei: {0}{1}Elemente: {2}", xmlDoc?.XMLPath, vbCrLf, If(graphDoc Is Nothing, 0, graphDoc.GraphObjects.Count))
        End Sub

        Public Function QueryInformation(query As String, sender As Object) As Object Implements IPlugIn.QueryInformation
            Return Nothing
        End Function

    End Class

End Namespace
