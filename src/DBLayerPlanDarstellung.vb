' Reads and writes plan views, each stored as one header row in T_FM_PLAN_VIEW plus a set of
' name/value setting rows in T_FM_PLAN_VIEW_VALUES, grouped by an APP code and linked to the
' header's UID. InsertUpdatePlanDarstellung saves the header with parameters, then rebuilds every
' setting row. It deletes the old setting rows first when updating, collects the new ones in an
' in-memory table through GetNewSavePlanDarstellungRow, and bulk-copies them to the server. The
' select methods return plain DataTables, optionally limited to what a user created or can reach
' through group membership. Deleting removes the header first, then its setting rows.
Imports System.Data.Common
Imports TORTERIO.XMLStructure


Public Class DBLayerPlanDarstellung

    ''' <summary>
    ''' With the default userId of -1, every view is returned with its creator's name; the left join
    ''' leaves UserName null when no ixuser row matches cruid.
    ''' </summary>
    Public Shared Function SelectPlanDarstellungen(ds As TORTERIODataSource, Optional userId As Integer = -1) As DataTable

        Dim sql As String = "select p.*,u.Name as UserName from T_FM_PLAN_VIEW as p" & vbCrLf
        sql &= "left join ixuser as u on cruid = u.id" & vbCrLf
        ' For a real user, the semicolon-separated Groups column is split into rows. A view
        ' qualifies if the user created it, or if one split entry is the id of a group linked to
        ' the user through ixXTab with XId = 1. For example, Groups "3;7" matches a user linked to
        ' group 7.
        If userId <> -1 Then
            sql &= "CROSS APPLY " & vbCrLf
            sql &= "(select * from dbo.spSplitString(p.groups,';')) as x" & vbCrLf
            sql &= "where p.cruid = " & userId & vbCrLf
            sql &= "or x.PNR in (" & vbCrLf
            sql &= "select g.Id from [dbo].[ixGroup] as g" & vbCrLf
            sql &= "inner join [dbo].[ixXTab] as t on g.Id = t.Id2 and XId = 1 and id1 =  " & userId & vbCrLf
            sql &= ")" & vbCrLf
        End If
        sql &= "order by p.SORT" & vbCrLf
        Return ds.RunQuery(sql)
    End Function

    ''' <summary>
    ''' Sorting by APP and then NAME keeps all settings of one app together in the result.
    ''' </summary>
    Public Shared Function SelectPlanDarstellungsValues(ds As TORTERIODataSource, key As Guid) As DataTable

        Dim sql As String = "select * from T_FM_PLAN_VIEW_VALUES" & vbCrLf

        sql &= "where PLAN_VIEW_UID = '" & key.ToString & "'" & vbCrLf

        sql &= "order by APP, NAME"

        Return ds.RunQuery(sql)
    End Function

    ''' <summary>
    ''' Every returned group carries a Selected column that starts at 0. A userId other than -1
    ''' restricts the result to the user's groups through the same ixXTab link as above. Unless
    ''' showAll is set, only groups whose name begins with "KG Plandarstellung " are kept.
    ''' </summary>
    Public Shared Function SelectPlanGroups(ds As TORTERIODataSource, Optional userId As Integer = -1, Optional showAll As Boolean = False) As DataTable

        Dim sql As String = "select *, 0 as Selected from [dbo].[ixGroup] as g" & vbCrLf

        If userId <> -1 Then
            sql &= "inner join [dbo].[ixXTab] as t on g.Id = t.Id2 and XId = 1 and id1 = " & userId & vbCrLf
        End If

        If Not showAll Then
            sql &= "where g.Name like 'KG Plandarstellung %'" & vbCrLf
        End If
        sql &= "order by Name" & vbCrLf

        Return ds.RunQuery(sql)
    End Function

    ''' <summary>
    ''' NewRow only creates a row with the table's schema; the caller still has to add it. Callers
    ''' pass Boolean and numeric properties for value, so they are stored as their text form, for
    ''' example True becomes "True".
    ''' </summary>
    Public Shared Function GetNewSavePlanDarstellungRow(dt As DataTable, parentId As Guid, app As PlanDarstellungsApps, name As String, value As String) As DataRow
        Dim ret As DataRow
        ret = dt.NewRow
        ret("PLAN_VIEW_ID") = parentId
        ret("APP") = app
        ret("NAME") = name
        ret("VALUE") = value
        Return ret
    End Function

    ''' <summary>
    ''' Returns False only when no object is passed; otherwise the header and all settings are
    ''' written and True is returned. On insert, the generated key is written back to the object.
    ''' </summary>
    Public Shared Function InsertUpdatePlanDarstellung(ds As TORTERIODataSource, ByRef planDarstellung As PlanDarstellung) As Boolean
        Dim ret As Boolean
        If Not planDarstellung Is Nothing Then

            Dim sql As String = ""
            Dim params As New List(Of DbParameter)
            params.Add(ds.GetNewParameter("@name", planDarstellung.Name))
            ' A missing display text or description is stored as an empty string, not as NULL.
            params.Add(ds.GetNewParameter("@dname", If(planDarstellung.DisplayText, "")))
            params.Add(ds.GetNewParameter("@desc", If(planDarstellung.Description, "")))
            params.Add(ds.GetNewParameter("@group", planDarstellung.GroupString))
            params.Add(ds.GetNewParameter("@active", planDarstellung.Active))
            ' The change user and change date are set on both insert and update.
            params.Add(ds.GetNewParameter("@chuid", PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser.ID))
            params.Add(ds.GetNewParameter("@chdat", Now))
            params.Add(ds.GetNewParameter("@sort", planDarstellung.Sort))

            ' The presence of a key decides between updating an existing header and inserting a
            ' new one.
            If planDarstellung.HasKey Then
                params.Add(ds.GetNewParameter("@uid", planDarstellung.Key))

                ' All old setting rows are removed before the header update, because the full set
                ' is re-added below; without this the bulk copy would add duplicates.
                DeletePlanDarstellungValues(ds, planDarstellung.Key)

                sql = "update T_FM_PLAN_VIEW " & vbCrLf
                sql &= "set Name=@name, DisplayName=@dname, Description=@desc, Groups=@group, Active=@active,chuid=@chuid,chdat=@chdat,sort=@sort" & vbCrLf
                sql &= "where uid = @uid" & vbCrLf
                ds.RunQuery(sql, params.ToArray())

            Else
                ' The key is created on the client so the setting rows built below can refer to it
                ' immediately.
                planDarstellung.Key = Guid.NewGuid
                params.Add(ds.GetNewParameter("@uid", planDarstellung.Key))

                sql = "Insert into T_FM_PLAN_VIEW (UID,Name,DisplayName,Description,Groups,Active,cruid,crdat,chuid,chdat,sort) values(@uid,@name,@dname,@desc,@group,@active,@cruid,@crdat,@chuid,@chdat,@sort)"
                ' The creator and creation date are set only on insert, so updates keep the
                ' original creator.
                params.Add(ds.GetNewParameter("@cruid", PlugInLib.PlugInManager.Instance.SecurityProvider.CurrentUser.ID))
                params.Add(ds.GetNewParameter("@crdat", Now))
                ds.RunQuery(sql, params.ToArray())
            End If

            ' SqlBulkCopy without column mappings matches columns by position, so these four
            ' columns must follow the order of the T_FM_PLAN_VIEW_VALUES columns.
            Dim saveTable As DataTable = New DataTable
            saveTable.Columns.Add("PLAN_VIEW_ID", GetType(Guid))
            saveTable.Columns.Add("APP", GetType(Integer))
            saveTable.Columns.Add("NAME", GetType(String))
            saveTable.Columns.Add("VALUE", GetType(String))

            ' Each active layer setting becomes its own row, and all of them share the NAME
            ' "Setting".
            If Not planDarstellung.ActiveLayerSettings Is Nothing AndAlso planDarstellung.ActiveLayerSettings.Count > 0 Then
                For Each settingValue In planDarstellung.ActiveLayerSettings
                    saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.LayerSettings, "Setting", settingValue))
                Next
            End If

            ' The annotation IsActive row is always written, even when there are no annotations.
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgAnnotation, "IsActive", planDarstellung.IsAnnotationActive))
            If Not planDarstellung.ActiveAnnotations Is Nothing AndAlso planDarstellung.ActiveAnnotations.Count > 0 Then
                For Each annotationValue In planDarstellung.ActiveAnnotations
                    saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgAnnotation, "Annotation", annotationValue))
                Next
            End If

            'DoxHighlight
            If Not planDarstellung.DoxDataHighlightActive = String.Empty Then
                ' This row is left out when the value is empty, so a saved view may have no
                ' DoxHighlight row at all.
                saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DoxHighlight, "DoxDataHighlightActive", planDarstellung.DoxDataHighlightActive))
            End If


            ' The color rows are a fixed set, one per property, and are written whether or not
            ' coloring is active.
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "IsActive", planDarstellung.IsColorActive))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "ColorProperty", planDarstellung.ColorProperty))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "ColorSumProperty", planDarstellung.ColorSumProperty))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "AktCategory", planDarstellung.Color_AktCategory))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "AktProperty", planDarstellung.Color_AktProperty))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "DefaultSum", planDarstellung.Color_DefaultSum))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "DrawLegend", planDarstellung.Color_DrawLegend))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "PrintFullColor", planDarstellung.Color_PrintFullColor))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "ShowCount", planDarstellung.Color_ShowCount))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "ShowEmpty", planDarstellung.Color_ShowEmpty))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "ShowOptionalFields", planDarstellung.Color_ShowOptionalFields))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "ShowUsed", planDarstellung.Color_ShowUsed))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Width", planDarstellung.Color_Legend_Width))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Height", planDarstellung.Color_Legend_Height))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Distance", planDarstellung.Color_Legend_Distance))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_DistanceLR", planDarstellung.Color_Legend_DistanceLR))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_DistanceTB", planDarstellung.Color_Legend_DistanceTB))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_ColumnValueCount", planDarstellung.Color_Legend_ColumnValueCount))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Font", planDarstellung.Color_Legend_Font))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Position", planDarstellung.Color_Legend_Position))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Orientation", planDarstellung.Color_Legend_Orientation))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Background_Color", planDarstellung.Color_Legend_Background_Color))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Background_Show", planDarstellung.Color_Legend_Background_Show))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_TextAlign", planDarstellung.Color_Legend_TextAlign))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_ViewWindow", planDarstellung.Color_Legend_ViewWindow))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_ShowTitle", planDarstellung.Color_Legend_ShowTitle))
            saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.DwgColor, "Legend_Scale", planDarstellung.Color_Legend_Scale))

            ' All symbol representations go into a single row as "a:b|c:d;" per entry, built from
            ' the key and value pairs. For example, key (1,2) with value (3,4) gives "1:2|3:4;". A
            ' null or empty collection writes no row.
            If If(planDarstellung.SymbolRepresentations?.Count, 0) > 0 Then
                Dim appText = String.Empty
                For Each item In planDarstellung.SymbolRepresentations
                    appText &= item.Key.Item1.ToString & ":" & item.Key.Item2.ToString & "|" & item.Value.Item1.ToString & ":" & item.Value.Item2.ToString & ";"
                Next
                saveTable.Rows.Add(GetNewSavePlanDarstellungRow(saveTable, planDarstellung.Key, PlanDarstellungsApps.HiwisSymbolRepresentation, "SymbolRepresentations", appText))
            End If

            ' There is always at least one row here, since the annotation IsActive row and the
            ' color rows are added unconditionally. TableLock takes a bulk update lock for the
            ' copy, and no transaction is passed to it.
            If saveTable?.Rows.Count > 0 Then
                Using bulkCopy As New SqlClient.SqlBulkCopy(ds.Connection, SqlClient.SqlBulkCopyOptions.TableLock, Nothing) With {.DestinationTableName = "T_FM_PLAN_VIEW_VALUES"}
                    bulkCopy.WriteToServer(saveTable)
                End Using
            End If

            ret = True
        Else
            ret = False
        End If

        Return ret
    End Function

    ''' <summary>
    ''' Saves only the object's Active flag, leaving its other fields and settings untouched.
    ''' </summary>
    Public Shared Sub UpdatePlanDarstellungActive(ds As TORTERIODataSource, planDarstellung As PlanDarstellung)
        UpdatePlanDarstellungActive(ds, planDarstellung.Key, planDarstellung.Active)
    End Sub
    Public Shared Sub UpdatePlanDarstellungActive(ds As TORTERIODataSource, key As Guid, active As Boolean)
        Dim sql As String
        sql = "update T_FM_PLAN_VIEW" & vbCrLf
        ' The flag is written as the literal 1 or 0; an unknown key changes no rows.
        sql &= String.Format("set Active = {0}", If(active, 1, 0)) & vbCrLf
        sql &= "where UID = '" & key.ToString & "'"
        ds.RunQuery(sql)
    End Sub

    ''' <summary>
    ''' The header row is removed before its setting rows; both steps match on the same key.
    ''' </summary>
    Public Shared Sub DeletePlanDarstellung(ds As TORTERIODataSource, key As Guid)

        Dim sql As String

        sql = "delete from T_FM_PLAN_VIEW" & vbCrLf
        sql &= "where uid = '" & key.ToString & "'" & vbCrLf
        ds.RunQuery(sql)

        DeletePlanDarstellungValues(ds, key)
    End Sub

    ''' <summary>
    ''' Also called by InsertUpdatePlanDarstellung before it rewrites the settings of an existing
    ''' view.
    ''' </summary>
    Public Shared Sub DeletePlanDarstellungValues(ds As TORTERIODataSource, key As Guid)

        Dim sql As String
        sql = "delete from T_FM_PLAN_VIEW_VALUES" & vbCrLf
        sql &= "where PLAN_VIEW_UID = '" & key.ToString & "'" & vbCrLf
        ds.RunQuery(sql)
    End Sub

End Class
