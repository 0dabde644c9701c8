Public Class PlugInSorterTests

  <Fact>
  Public Sub SortsPlugInNodesByTextAndRanksOtherObjectsEqual()
    Dim tree As New TreeView()
    tree.Nodes.Add("Zeichnung")
    tree.Nodes.Add("Auswertung")
    tree.TreeViewNodeSorter = New TORTERIO.PlugInSorter()
    tree.Sort()
    Assert.Equal("Auswertung", tree.Nodes(0).Text)
    Assert.Equal(0, New TORTERIO.PlugInSorter().Compare("a", Nothing))
  End Sub

End Class
