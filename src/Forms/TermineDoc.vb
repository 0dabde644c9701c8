Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument

''' <summary>
''' Dock window listing the appointments of the current XML document: those of each element's
''' node and those of the node's file links. The list is read again whenever the window is shown
''' or refreshed, and when another plan's data becomes current. Closing by the user only hides it, like the other dock windows.
''' </summary>
Public Class TermineDoc
    Inherits DockContent

    Public Sub New()
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.TermineDoc.Fenster$Text")
        Me.TabText = Me.Text
        tsbRefresh.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.TermineDoc.ToolStripButton$tsbRefresh")
        colDate.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.TermineDoc.ColumnHeader$colDate")
        colName.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.TermineDoc.ColumnHeader$colName")
        colType.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.TermineDoc.ColumnHeader$colType")
        colObject.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.TermineDoc.ColumnHeader$colObject")
        colLink.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.TermineDoc.ColumnHeader$colLink")
    End Sub

    Public Sub LoadTermine()
        Dim items As New List(Of ListViewItem)
        Try
            Dim doc As XMLDoc = XMLDoc.CurrentXMLDoc
            If doc IsNot Nothing AndAlso doc.GraphDoc IsNot Nothing Then
                For Each element As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In doc.GraphDoc.GraphObjects
                    Dim node As TORTERIOGraphNode = TryCast(element.AttachedObjects, TORTERIOGraphNode)
                    If node Is Nothing Then Continue For
                    AddTermine(items, node.Termine, element.Name, String.Empty)
                    If node.FileLinks IsNot Nothing Then
                        For Each link As TORTERIOFileLink In node.FileLinks
                            AddTermine(items, link.Termine, element.Name, link.Name)
                        Next
                    End If
                Next
            End If
        Catch ex As Exception
            LogHandler.LogError(GetType(TermineDoc), "Fehler beim Lesen der Termine.", ex)
        End Try
        lstTermine.BeginUpdate()
        lstTermine.Items.Clear()
        lstTermine.Items.AddRange(items.OrderBy(Function(i) CType(i.Tag, TORTERIOTermin).Datum).ToArray())
        lstTermine.EndUpdate()
    End Sub

    Private Sub AddTermine(items As List(Of ListViewItem), termine As Collection, elementName As String, linkName As String)
        If termine Is Nothing Then Return
        For Each termin As TORTERIOTermin In termine
            Dim item As New ListViewItem(termin.Datum.ToShortDateString())
            item.SubItems.Add(termin.Name)
            item.SubItems.Add(termin.Type)
            item.SubItems.Add(elementName)
            item.SubItems.Add(linkName)
            item.Tag = termin
            items.Add(item)
        Next
    End Sub

    Private Sub tsbRefresh_Click(sender As Object, e As EventArgs) Handles tsbRefresh.Click
        LoadTermine()
    End Sub

    Private Sub TermineDoc_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then LoadTermine()
    End Sub

    Private Sub TermineDoc_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

End Class
