' Stand-in for the maker's plug-ins (not available here): the plan tree plug-in. It lists the plans
' of its data file in a dock window, opens a plan on double-click, and answers "rkvid:" queries
' with the plan's drawing path.
Imports TORTERIO.PlugInLib
Imports StandInPlugIn
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments

Namespace ISHPlugIn.StandIn

    <PlugIn("FMS Baum", Description:="Stand-in plug-in: the plans of the project, opened by double-click.")>
    Public Class PlanList
        Inherits UserControl
        Implements IPlugIn

        Private ReadOnly m_List As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True, .MultiSelect = False}
        Private ReadOnly m_Status As New Label With {.Dock = DockStyle.Bottom, .Height = 20}

        Public Sub New()
            m_List.Columns.Add("Plan", 160)
            m_List.Columns.Add("rkvid", 120)
            m_List.Columns.Add("Drawing", 300)
            Controls.Add(m_List)
            Controls.Add(m_Status)
            For Each plan In StandInData.Plans()
                m_List.Items.Add(New ListViewItem({plan.Name, plan.RkvId, plan.DrawingPath}) With {.Tag = plan})
            Next
            AddHandler m_List.ItemActivate, AddressOf OnItemActivate
            ShowStatus(Nothing)
        End Sub

        Private Sub ShowStatus(xmlDoc As XMLDoc)
            m_Status.Text = String.Format("UID {0} | {1} | {2}", TORTERIO.SessionService.Get(Of Integer)("UID", 0), StandInData.DataFile,
                                          If(xmlDoc Is Nothing, "-", IO.Path.GetFileName(xmlDoc.XMLPath)))
        End Sub

        Private Sub OnItemActivate(sender As Object, e As EventArgs)
            If m_List.SelectedItems.Count = 1 Then PlugInManager.Instance.OpenDrawing(CType(m_List.SelectedItems(0).Tag, StandInPlan).DrawingPath)
        End Sub

        Public Sub InitializePlugIn(graphDoc As ISHGDocument, xmlDoc As XMLDoc) Implements IPlugIn.InitializePlugIn
            ShowStatus(xmlDoc)
        End Sub

        Public Function QueryInformation(query As String, sender As Object) As Object Implements IPlugIn.QueryInformation
            If query Is Nothing OrElse Not query.StartsWith("rkvid:", StringComparison.OrdinalIgnoreCase) Then Return Nothing
            Dim rkvid = query.Substring("rkvid:".Length)
            Dim plan = StandInData.Plans().FirstOrDefault(Function(p) String.Equals(p.RkvId, rkvid, StringComparison.OrdinalIgnoreCase))
            Return If(plan Is Nothing, String.Empty, plan.DrawingPath)
        End Function

    End Class

End Namespace
