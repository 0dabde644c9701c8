Imports System.Data.Common
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib

''' <summary>The DB layer calls as the forms make them, on the SQLite stand-in with a fresh database per test.</summary>
Public Class DatabaseTests

  Private Shared Function Count(ds As TORTERIODataSource, table As String) As Integer
    Return CInt(ds.GetValue("select count(*) from " & table))
  End Function

  Private Shared Sub Exec(ds As TORTERIODataSource, sql As String, ParamArray values As Object())
    ds.ExcecuteNonQuery(sql, values.Select(Function(v, i) ds.GetNewParameter("@p" & i, v)).ToArray())
  End Sub

  ''' <summary>Saves as PlanDarstellungsManager does. The value rows go by SqlBulkCopy, which needs SQL Server's own connection (followed through code): on the stand-in only the header is written.</summary>
  Private Shared Sub Save(ds As TORTERIODataSource, pd As PlanDarstellung)
    Try
      DBLayerPlanDarstellung.InsertUpdatePlanDarstellung(ds, pd)
    Catch ex As InvalidCastException When Not TypeOf ds.Connection Is SqlClient.SqlConnection
    End Try
  End Sub

  <Fact>
  Public Sub PlanDisplaysInsertedListedByGroupRightsUpdatedActivatedAndDeleted()
    TestEnv.CreateDemoProject("DbPlan")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim ds As TORTERIODataSource = XMLProject.ActiveProject.DefaultDataSource
      Exec(ds, "insert into ixuser (Id, Name) values (@p0, @p1)", 1, "Anna")
      Exec(ds, "insert into ixGroup (Id, Name) values (@p0, @p1)", 5, "KG Plandarstellung Nord")
      Exec(ds, "insert into ixGroup (Id, Name) values (@p0, @p1)", 6, "Andere")
      Exec(ds, "insert into ixXTab (XId, Id1, Id2) values (1, @p0, @p1)", 1, 5)

      Dim pd As New PlanDarstellung With {.Name = "Nord", .DisplayText = "N", .Sort = 2}
      pd.Groups.Add(5)
      pd.ActiveLayerSettings.Add("Raeume")
      Save(ds, pd)
      Assert.True(pd.HasKey)
      Exec(ds, "insert into T_FM_PLAN_VIEW_VALUES (PLAN_VIEW_UID, APP, NAME, VALUE) values (@p0, @p1, 'Setting', 'Raeume')", pd.Key, CInt(PlanDarstellungsApps.LayerSettings))

      Dim all As DataTable = DBLayerPlanDarstellung.SelectPlanDarstellungen(ds)
      Dim loaded As New PlanDarstellung(all.Rows.Cast(Of DataRow).Single(), DBLayerPlanDarstellung.SelectPlanDarstellungsValues(ds, pd.Key))
      Assert.Equal(pd.Key, loaded.Key)
      Assert.Equal("Nord", loaded.Name)
      Assert.Equal({5}, loaded.Groups)
      Assert.Equal({"Raeume"}, loaded.ActiveLayerSettings)
      Assert.Equal(1, DBLayerPlanDarstellung.SelectPlanDarstellungen(ds, 1).Rows.Count)
      Assert.Equal(0, DBLayerPlanDarstellung.SelectPlanDarstellungen(ds, 2).Rows.Count)

      Assert.Equal({"KG Plandarstellung Nord"}, DBLayerPlanDarstellung.SelectPlanGroups(ds).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))))
      Assert.Equal(2, DBLayerPlanDarstellung.SelectPlanGroups(ds, -1, True).Rows.Count)
      Assert.Equal(1, DBLayerPlanDarstellung.SelectPlanGroups(ds, 1).Rows.Count)
      Assert.Equal(0, DBLayerPlanDarstellung.SelectPlanGroups(ds, 2).Rows.Count)

      pd.Name = "Nord neu"
      Save(ds, pd)
      DBLayerPlanDarstellung.UpdatePlanDarstellungActive(ds, pd.Key, True)
      Dim row As DataRow = DBLayerPlanDarstellung.SelectPlanDarstellungen(ds).Rows.Cast(Of DataRow).Single()
      Assert.Equal("Nord neu", row("Name"))
      Assert.True(CBool(row("Active")))
      Assert.Equal(0, DBLayerPlanDarstellung.SelectPlanDarstellungsValues(ds, pd.Key).Rows.Count)

      DBLayerPlanDarstellung.DeletePlanDarstellung(ds, pd.Key)
      Assert.Equal(0, Count(ds, "T_FM_PLAN_VIEW"))
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  <Fact>
  Public Sub ThemeReportSchemasSavedUpdatedListedLoadedAndDeleted()
    TestEnv.CreateDemoProject("DbSchema")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim ds As TORTERIODataSource = XMLProject.ActiveProject.DefaultDataSource
      Dim sdv As New DataVisualizer.SerializeableDataVisualizer With {.Thema = "Raum", .FilterString = "a"}
      Dim id As Integer = DBLayerThemeReport.InsertSchema(ds, 7, "TR", sdv, "S1", New Bitmap(4, 4), False)
      Assert.True(id > 0)
      sdv.FilterString = "b"
      Assert.Equal(id, DBLayerThemeReport.InsertSchema(ds, 7, "TR", sdv, "S1", New Bitmap(4, 4), False))
      DBLayerThemeReport.InsertSchema(ds, 7, "TR", New DataVisualizer.SerializeableDataVisualizer With {.Thema = "Gebäude"}, "S2", New Bitmap(4, 4), False, False)
      Dim tempId As Integer = DBLayerThemeReport.InsertSchema(ds, 7, "TR", sdv, "Temp_Raum", New Bitmap(4, 4), True)

      Assert.Equal("b", DBLayerThemeReport.SelectSchemaByID(ds, id).FilterString)
      Dim mine As DataTable = DBLayerThemeReport.SelectSchemata(ds, 7, "TR")
      Assert.Equal({"S1", "S2"}, mine.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))).OrderBy(Function(n) n))
      Assert.IsType(Of Bitmap)(mine.Rows(0)("PreviewImage"))
      Assert.Equal({"S2"}, DBLayerThemeReport.SelectSchemata(ds, 8, "TR").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))))
      Assert.Equal({"S1"}, DBLayerThemeReport.SelectSchemataByThema(ds, 7, "TR", "raum").Rows.Cast(Of DataRow).Select(Function(r) CStr(r("Name"))))
      Assert.Equal({tempId}, DBLayerThemeReport.SelectSchemata(ds, 7, "TR", True).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("ID"))))

      DBLayerThemeReport.DeleteTemporarySchema(ds, 7, "Raum")
      Assert.Equal(0, DBLayerThemeReport.SelectSchemata(ds, 7, "TR", True).Rows.Count)
      DBLayerThemeReport.DeleteSchema(ds, id)
      Assert.Throws(Of ArgumentOutOfRangeException)(Sub() DBLayerThemeReport.SelectSchemaByID(ds, id))
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

  ''' <summary>The start writes its trace rows (EndLoad, OpenDrawing) and the error log appender writes logged errors.</summary>
  <Fact>
  Public Sub TraceAndErrorLogRowsAreWrittenFromTheStart()
    TestEnv.CreateDemoProject("DbTrace")
    Dim main As FMainMDI = TestEnv.ShowMainWindow()
    Try
      Dim ds As TORTERIODataSource = XMLProject.ActiveProject.DefaultDataSource
      Dim actions = ds.RunQuery("select Action from T_FM_TRACE").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToList()
      Assert.Contains("EndLoad", actions)
      Assert.Contains("OpenDrawing", actions)
      PlugInManager.Instance.DBTrace.WriteLog(ds, 3, "ELDATIA-View", "", "OpenThemeReport", "v", "", False)
      Assert.Equal(1, CInt(ds.GetValue("select count(*) from T_FM_TRACE where UID = 3 and Action = 'OpenThemeReport'")))

      LogHandler.LogError(GetType(DatabaseTests), "Fehler für die Datenbank", New InvalidOperationException("x"))
      Dim logged As DataRow = ds.RunQuery("select * from T_FM_ERRORLOG where Message = 'Fehler für die Datenbank'").Rows.Cast(Of DataRow).Single()
      Assert.Equal("ERROR", logged("Level"))
      Assert.Contains("InvalidOperationException", CStr(logged("Exception")))
    Finally
      TestEnv.CloseMain(main)
    End Try
  End Sub

End Class
