Imports System.Xml.Serialization

''' <summary>The program's own controls: the file tree and the report grid.</summary>
Public Class LibraryControlsTests

  Private Shared Function FileNames(nodes As TreeNodeCollection) As List(Of String)
    Dim result As New List(Of String)
    For Each n As TreeNode In nodes
      If n.Nodes.Count = 0 Then result.Add(Path.GetFileName(CType(n.Tag, AsyncTreeView.NodeInfo).FileName)) Else result.AddRange(FileNames(n.Nodes))
    Next
    Return result
  End Function

  ''' <summary>Filled in the background as the project file tree does (include/exclude patterns, name and info filters); folders without shown files are left out.</summary>
  <Fact>
  Public Sub FileTreeShowsOnlyIncludedFilesMatchingItsFilters()
    Dim dir = Path.Combine(Path.GetTempPath(), "torterio-tests", "tree-" & Guid.NewGuid().ToString("N"))
    Directory.CreateDirectory(Path.Combine(dir, "sub", "deep"))
    For Each f In {"a.dwf", "b.xml", Path.Combine("sub", "Plan1.PDF"), Path.Combine("sub", "deep", "c.bak")}
      File.WriteAllText(Path.Combine(dir, f), "x")
    Next
    Using form As New Form, tree As New AsyncTreeView
      form.Controls.Add(tree)
      form.Show()
      tree.FilesInclude = "*.dwf;*.pdf;*.bak"
      tree.FilesExclude = "*.xml;*.bak"
      tree.FileFilter = ""
      tree.FileInfoFilter = ""
      tree.BaseDir = dir
      TestEnv.Pump(800)
      Assert.Equal({"Plan1.PDF", "a.dwf"}, FileNames(tree.Nodes))
      Assert.Equal(Path.Combine(dir, "sub"), CType(tree.Nodes(0).Tag, AsyncTreeView.NodeInfo).FileName)
      tree.FileFilter = "plan"
      TestEnv.Pump(800)
      Assert.Equal({"Plan1.PDF"}, FileNames(tree.Nodes))
      tree.FileFilter = "*.dwf"
      tree.FileInfoFilter = Now.ToString("dd.MM.yyyy")
      TestEnv.Pump(800)
      Assert.Equal({"a.dwf"}, FileNames(tree.Nodes))
      tree.FileInfoFilter = "01.01.1999"
      TestEnv.Pump(800)
      Assert.Empty(tree.Nodes)
    End Using
  End Sub

  Private Shared Function RoomTable() As DataTable
    Dim dt As New DataTable("Räume")
    dt.Columns.Add("op_elementname", GetType(String))
    dt.Columns.Add("Flaeche", GetType(Double))
    dt.Columns.Add("Leer", GetType(String))
    dt.Columns.Add("Art", GetType(String)).ExtendedProperties("Category") = "Objekt"
    dt.Rows.Add("R1", 10.5, DBNull.Value, "Büro")
    dt.Rows.Add("R2", 20, "", "Büro")
    dt.Rows.Add("R3", 5, DBNull.Value, "Lager")
    Return dt
  End Function

  ''' <summary>As the multi-theme report uses it: empty columns hidden, a filter and sort, and the layout saved (XML, as DBLayerThemeReport stores it) and loaded back as FMultiThemeReportSaving.LoadSchema does.</summary>
  <Fact>
  Public Sub ReportGridHidesEmptyColumnsFiltersAndRestoresASavedLayout()
    Using form As New Form, dv As New DataVisualizer With {.Dock = DockStyle.Fill, .ShowEmptyColumns = True}
      form.Controls.Add(dv)
      form.Show()
      dv.ShowEmptyColumns = False
      dv.DataSource = RoomTable()
      Assert.False(dv.MainGrid.Columns("Leer").Visible)
      Assert.True(dv.MainGrid.Columns("Flaeche").Visible)
      dv.ShowEmptyColumns = True
      Assert.True(dv.MainGrid.Columns("Leer").Visible)
      dv.MainGrid.LoadFilter("[Art] = 'Büro'", "Flaeche DESC")
      Assert.Equal(2, dv.MainGrid.Rows.Count)
      Assert.Equal("R2", dv.MainGrid.Rows(0).Cells("op_elementname").Value)
      Assert.False(dv.MainGrid.Columns("Art").Visible)
      dv.CategoryTree.Nodes("Objekt").Checked = True
      Assert.True(dv.MainGrid.Columns("Art").Visible)
      Dim serializer As New XmlSerializer(GetType(DataVisualizer.SerializeableDataVisualizer))
      Dim text As New StringWriter
      serializer.Serialize(text, dv.GetSerializeableDV())
      Dim saved As DataVisualizer.SerializeableDataVisualizer = serializer.Deserialize(New StringReader(text.ToString()))
      dv.DataSource = RoomTable()
      Assert.Equal(3, dv.MainGrid.Rows.Count)
      Assert.False(dv.MainGrid.Columns("Art").Visible)
      dv.LoadNewLayout(saved)
      dv.MainGrid.ClearFilter(False, Nothing)
      dv.MainGrid.LoadFilter(saved.FilterString, saved.SortString)
      Assert.Equal("Räume", saved.Thema)
      Assert.True(dv.MainGrid.Columns("Art").Visible)
      Assert.Equal(2, dv.MainGrid.Rows.Count)
      Assert.Equal("R2", dv.MainGrid.Rows(0).Cells("op_elementname").Value)
    End Using
  End Sub

End Class
