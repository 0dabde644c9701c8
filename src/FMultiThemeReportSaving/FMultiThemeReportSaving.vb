' Applies and stores saved layouts of a DataVisualizer report. LoadSchema selects the schema's
' theme in a combo box and then applies its layout, filter and sort. SaveSchema serialises the
' visualizer, adds a rendered preview image and returns what DBLayerThemeReport.InsertSchema
' returns.
Imports log4net

Namespace FMultiThemeReportSaving

    Module FMultiThemeReportSaving

        Public Sub LoadSchema(dvreport As DataVisualizer, cmb As ComboBox, schema As DataVisualizer.SerializeableDataVisualizer)
            ' Items must be KeyValuePair(Of String, DataTable), or the loop throws an
            ' InvalidCastException. A theme that is already selected is not set again, and with no
            ' match the selection stays as it was.
            For Each item As KeyValuePair(Of String, DataTable) In cmb.Items
                If item.Key = schema.Thema AndAlso (cmb.SelectedItem Is Nothing OrElse cmb.SelectedItem.ToString <> item.ToString) Then
                    cmb.SelectedItem = item
                    Exit For
                End If
            Next
            dvreport.LoadNewLayout(schema)
            ' Clearing first keeps earlier filters from combining with the schema's filter and
            ' sort.
            dvreport.MainGrid.ClearFilter(False, Nothing)
            dvreport.MainGrid.LoadFilter(schema.FilterString, schema.SortString)
            Application.DoEvents()
        End Sub


        ''' <summary>
        ''' Speichert einen Schematischen Layoutbericht als neues Layout in die Datenbank. Layout wird sichtbar in der entsprechenden Variable.
        ''' </summary>
        ''' <param name="ds">Datenquelle</param>
        ''' <param name="name">Bezeichnung des Layouts</param>
        ''' <param name="visualizer">Dataviualiszer Steuerelement</param>
        ''' <returns>Schemanummer. 0 bei einem Fehler (UniquerName ist vmtl Ursache).</returns>
        Public Function SaveSchema(ds As TORTERIO.XMLStructure.TORTERIODataSource, name As String, visualizer As DataVisualizer, userid As Integer, isTemp As Boolean) As Integer
            Dim jsonschema As DataVisualizer.SerializeableDataVisualizer = visualizer.GetSerializeableDV()

            ' Temporary layouts get a prefix, so Netz with isTemp gives Temp_Netz.
            Dim layoutName As String = If(isTemp = True, String.Format("Temp_{0}", name), name)

            ' The preview covers the control's full size. Using disposes it once InsertSchema
            ' returns.
            Using layoutImage As Bitmap = New Bitmap(visualizer.Width, visualizer.Height)
                visualizer.DrawToBitmap(layoutImage, New Rectangle(0, 0, visualizer.Width, visualizer.Height))
                Return DBLayerThemeReport.InsertSchema(ds, userid, "Themenbericht", jsonschema, layoutName, layoutImage, isTemp, True)
            End Using
        End Function

    End Module

End Namespace
