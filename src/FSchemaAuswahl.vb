''' <summary>
''' Lets the user pick a saved "Themenbericht" schema: on load it queries the schemata for the user
''' and hides rows flagged temp before binding them to the grid. Selecting exactly one row enables
''' the load button and shows that row's PreviewImage. Clicking load stores the bound DataRow in
''' SelectedDataRow for the caller to read. The delete column removes the schema from
''' T_FM_Themenbericht_Schema after confirmation and rebinds a fresh query.
''' </summary>
Public Class FSchemaAuswahl
  Dim m_ds As XMLStructure.TORTERIODataSource
  Dim m_Serializer As New Xml.Serialization.XmlSerializer(GetType(DataVisualizer.SerializeableDataVisualizer))

  Private m_SelectedDataRow As DataRow
  ReadOnly Property SelectedDataRow As DataRow
    Get
      Return m_SelectedDataRow
    End Get
  End Property

  Private m_UserID As Integer

  Public Sub New(ds As XMLStructure.TORTERIODataSource, UserID As Integer)

    ' Dieser Aufruf ist für den Designer erforderlich.
    InitializeComponent()
    ' Only the designer-defined columns are shown, including the colDelete button column checked
    ' in CellContentClick.
    dgSchemas.AutoGenerateColumns = False
    ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    m_ds = ds
    m_UserID = UserID
  End Sub

  Private Sub FSchemaAuswahl_Load(sender As Object, e As EventArgs) Handles Me.Load
    Dim dt As DataTable = DBLayerThemeReport.SelectSchemata(m_ds, m_UserID, "Themenbericht", False)
    ' Temp rows are collected first and removed afterwards, since removing rows from dt.Rows
    ' inside the For Each would break the enumeration.
    Dim list As New List(Of DataRow)
    For Each dr As DataRow In dt.Rows
      If dr("temp") = True Then
        list.Add(dr)
      End If
    Next
    For Each dr In list
      dt.Rows.Remove(dr)
    Next
    dt.AcceptChanges()
    dgSchemas.DataSource = dt
  End Sub

  Private Sub cmdLoad_Click(sender As Object, e As EventArgs) Handles cmdLoad.Click
    ' Reads SelectedRows(0) without a check, relying on SelectionChanged enabling cmdLoad only
    ' when exactly one row is selected.
    m_SelectedDataRow = CType(dgSchemas.SelectedRows(0).DataBoundItem, DataRowView).Row
  End Sub

  Private Sub dgSchemas_SelectionChanged(sender As Object, e As EventArgs) Handles dgSchemas.SelectionChanged
    Dim bOK As Boolean = False
    Dim img = Nothing
    If dgSchemas.SelectedRows.Count = 1 Then
      bOK = True
      img = CType(dgSchemas.SelectedRows(0).DataBoundItem, DataRowView)("PreviewImage")
      ' A DBNull preview becomes Nothing, so the PictureBox is cleared instead of being handed a
      ' DBNull.
      If IsDBNull(img) Then img = Nothing
    End If
    cmdLoad.Enabled = bOK
    pctPreview.Image = img
  End Sub

  Private Sub dgSchemas_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgSchemas.CellContentClick
    Try
      ' Header clicks report index -1 and are ignored here.
      If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
        Dim row = dgSchemas.Rows(e.RowIndex)
        Dim drv As DataRowView = CType(dgSchemas.Rows(e.RowIndex).DataBoundItem, DataRowView)
        If dgSchemas.Columns(e.ColumnIndex).Name = "colDelete" Then
          Select Case MsgBox("Wollen Sie den Eintrag wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Question)
            Case MsgBoxResult.Yes
              Dim strSQL As String = "delete from T_FM_Themenbericht_Schema where id=" & drv("id")
              m_ds.ExcecuteNonQuery(strSQL)
              Dim ds As DataTable = DBLayerThemeReport.SelectSchemata(m_ds, m_UserID, "Themenbericht", False)
              dgSchemas.DataSource = ds
          End Select

        End If
      End If
    Catch ex As Exception
      LogHandler.ShowError(GetType(FSchemaAuswahl), "Fehler " & vbNewLine & ex.Message, ex)

    End Try
  End Sub
End Class
