' Stores theme report schemas in T_FM_Themenbericht_Schema. Each row holds a data visualizer
' serialized to XML, a shrunken JPEG preview, an owner string, an area and a temporary flag. The
' owner string is ";uid;" for a private schema and empty for a shared one. InsertSchema inserts or
' overwrites a row identified by name, owner and temp flag, then reads its ID back. SelectSchemata
' deserializes each visible row and turns preview bytes into bitmaps, and SelectSchemataByThema
' filters that result by theme in memory.
Imports System.Data.Common
Imports System.Xml.Serialization
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Text
Imports TORTERIO.XMLStructure

''' <summary>
''' Themen Bericht
''' </summary>
Public Class DBLayerThemeReport

    ''' <summary>
    ''' One serializer instance serves every serialize and deserialize call in this class.
    ''' </summary>
    Private Shared Serializer As XmlSerializer = New XmlSerializer(GetType(DataVisualizer.SerializeableDataVisualizer))

    ''' <summary>
    ''' Wandelt einen Buffer wieder in ein Bitmap
    ''' </summary>
    Public Shared Function BitmapFromBuffer(buffer As Byte()) As Bitmap

        ' The stream is not closed, because a Bitmap created from a stream needs that stream for
        ' as long as the bitmap lives.
        Dim temp As MemoryStream
        temp = New MemoryStream(buffer)

        Return New Bitmap(temp)
    End Function
    ''' <summary>
    ''' Wandelt das Bitmap in einen Buffer
    ''' </summary>
    Public Shared Function BufferFromBitmap(Bitmap As Bitmap) As Byte()

        ' The image is halved in both directions, and only the top half is kept as JPEG at quality
        ' 80. For example, 800x600 becomes 400x300 and then 400x150. Width/2 is a floating-point
        ' division rounded to even, so a width of 801 gives 400.
        Using stream As MemoryStream = New MemoryStream()
            Using SmallImage As Bitmap = New Bitmap(Bitmap, New Size(Bitmap.Width / 2, Bitmap.Height / 2))
                Using TopHalf As Bitmap = SmallImage.Clone(New Rectangle(0, 0, SmallImage.Width, SmallImage.Height / 2), Imaging.PixelFormat.DontCare)
                    TopHalf.Save(stream, GetEncoder(ImageFormat.Jpeg), New EncoderParameters(1) With {.Param = New EncoderParameter() {New EncoderParameter(System.Drawing.Imaging.Encoder.Quality, 80L)}})
                End Using
            End Using

            ' Assigning to the function name sets the return value before the stream is disposed.
            BufferFromBitmap = stream.ToArray
            stream.Close()
        End Using

        Return BufferFromBitmap

    End Function
    ''' <summary>
    ''' Löscht ein Schema
    ''' </summary>
    Public Shared Sub DeleteSchema(ds As TORTERIODataSource, id As Integer)
        Dim sql As String

        sql = "delete FROM T_FM_Themenbericht_Schema WHERE id = @id"

        ds.ExcecuteNonQuery(sql, New DbParameter() {ds.GetNewParameter("id", id)})
    End Sub

    Public Shared Sub DeleteTemporarySchema(ds As TORTERIODataSource, uid As Integer, thema As String)
        Dim sql As String

        ' Matches only temporary rows whose owner is exactly ";uid;" and whose name is "Temp_"
        ' plus the theme. For uid 5 and theme "X", these are users ";5;" and name "Temp_X", the
        ' values InsertSchema produces for a private temporary schema with that name.
        sql = "delete FROM T_FM_Themenbericht_Schema WHERE users = @users and name = @name and temp = 1"

        ds.ExcecuteNonQuery(sql, New DbParameter() {ds.GetNewParameter("users", String.Format(";{0};", uid)), ds.GetNewParameter("name", String.Format("Temp_{0}", thema))})
    End Sub
    ''' <summary>
    ''' Schema eintragen
    ''' </summary>
    ''' <param name="ds">aktuelle DB</param>
    ''' <param name="UID">aktueller User</param>
    ''' <param name="Bereich">aktueller Bereich</param>
    ''' <param name="Data">Data Schema</param>
    ''' <param name="Name">Name des Schemas</param>
    ''' <param name="Preview">Vorschaubild</param>
    ''' <param name="isTemp">Ist das Schema Temporär</param>
    ''' <param name="isPrivate">Ist das Schema Privat</param>
    Public Shared Function InsertSchema(ds As TORTERIODataSource, UID As Integer, Bereich As String, Data As DataVisualizer.SerializeableDataVisualizer, Name As String, Preview As Bitmap, isTemp As Boolean, Optional isPrivate As Boolean = True) As Integer
        Try
            Dim sql As String

            ' An existing row with the same name, owner and temp flag is overwritten rather than
            ' duplicated. CRDAT is reset to the server time on overwrite as well.
            sql = "
															if exists(select ID from T_FM_Themenbericht_Schema WHERE Name=@name AND Users=@users AND temp=@temp)
																begin
																	UPDATE T_FM_Themenbericht_Schema SET Name=@name,Data=@data,Users=@users,Bereich=@bereich,CRUID=@cruid,CRDAT=GETDATE(),Preview=@preview, temp=@temp
																	WHERE Name=@name AND Users=@users AND temp=@temp
																end
															else
																begin
																	INSERT INTO T_FM_Themenbericht_Schema (Name,Data,Users,Bereich,CRUID,CRDAT,Preview,temp) VALUES (@name,@data,@users,@bereich,@cruid,GETDATE(),@preview,@temp)
																end"

            Dim params As New List(Of DbParameter)
            params.Add(ds.GetNewParameter("@name", Name))

            Dim writer As New StringWriter

            Serializer.Serialize(writer, Data)
            Dim daten As String = writer.ToString

            params.Add(ds.GetNewParameter("@data", daten))

            ' A private schema gets ";UID;" so that SelectSchemata's like pattern finds it; a
            ' shared schema gets an empty string, matched there by Users = ''.
            Dim users As String = If(isPrivate, String.Format(";{0};", UID), "")

            params.Add(ds.GetNewParameter("@users", users))
            params.Add(ds.GetNewParameter("@bereich", Bereich))
            params.Add(ds.GetNewParameter("@cruid", UID))
            ' The stored preview is the reduced top half produced by BufferFromBitmap. A missing
            ' preview raises an exception here, which the Catch turns into -1.
            Dim previewBuffer = BufferFromBitmap(Preview)
            params.Add(ds.GetNewParameter("@preview", previewBuffer))
            params.Add(ds.GetNewParameter("@temp", isTemp))

            ds.ExcecuteNonQuery(sql, params.ToArray)

            'ID zurückgeben
            Dim newID As Integer = ds.GetValue("select ID from T_FM_Themenbericht_Schema WHERE Name=@name AND Users=@users AND temp=@temp", New DbParameter() {ds.GetNewParameter("@name", Name), ds.GetNewParameter("@users", users), ds.GetNewParameter("@temp", isTemp)})
            Return newID

        Catch ex As Exception
            ' Any failure is logged and reported to the caller as -1 instead of being thrown.
            LogHandler.ShowError(GetType(DBLayerThemeReport), "Fehler beim Speichern eines Schema " & vbNewLine & ex.Message, ex)
            Return -1
        End Try

    End Function

    Public Shared Function SelectSchemaByID(ds As TORTERIODataSource, id As Integer) As DataVisualizer.SerializeableDataVisualizer
        Dim sql As String = "select data from T_FM_Themenbericht_Schema where id = @id"
        ' A missing row or empty data raises ArgumentOutOfRangeException rather than returning
        ' Nothing.
        Dim daten = ds.GetValue(sql, New DbParameter() {ds.GetNewParameter("id", id)})
        If String.IsNullOrEmpty(daten) Then
            Throw New ArgumentOutOfRangeException(String.Format("Zur angegebenen ID {0} wurde kein Schema gefunden.", id))
        End If
        Return Serializer.Deserialize(New StringReader(daten))
    End Function

    ''' <summary>
    ''' Holt alle Schemata
    ''' </summary>
    ''' <param name="ds">aktuelle DB</param>
    ''' <param name="UID">aktuelle User</param>
    ''' <param name="Bereich">aktueller Bereich</param>
    Public Shared Function SelectSchemata(ds As TORTERIODataSource, UID As Integer, Bereich As String, Optional ByVal isTemp As Boolean = False) As DataTable
        Dim dt As DataTable

        ' A user sees shared schemas and those whose owner string contains ";UID;". The delimiters
        ' prevent uid 5 from matching ";15;". isTemp is inserted as 'True' or 'False', which SQL
        ' Server converts to the bit value.
        dt = ds.RunQuery("SELECT * FROM T_FM_Themenbericht_Schema WHERE (Users like '%;" & UID & ";%' OR Users = '') AND temp = '" & isTemp & "' AND Bereich = @bereich", New DbParameter() {ds.GetNewParameter("@bereich", Bereich)})
        dt.Columns.Add("Thema", GetType(String))
        dt.Columns.Add("SDV", GetType(DataVisualizer.SerializeableDataVisualizer))
        dt.Columns.Add("PreviewImage", GetType(Bitmap))

        If Not dt Is Nothing AndAlso Not dt.Rows.Count = 0 Then
            For Each row As DataRow In dt.Rows

                ' A row whose XML deserializes to Nothing keeps empty Thema, SDV and PreviewImage
                ' cells.
                Dim result As DataVisualizer.SerializeableDataVisualizer = Serializer.Deserialize(New StringReader(row("Data")))
                If Not result Is Nothing Then
                    row("SDV") = result
                    row("Thema") = result.Thema
                    ' A row without preview bytes gets a 1x1 bitmap, so PreviewImage is never
                    ' DBNull for a deserialized row.
                    row("PreviewImage") = If(Not IsDBNull(row("Preview")), BitmapFromBuffer(row("Preview")), New Bitmap(1, 1))
                End If

            Next
            ' The raw bytes are dropped once converted, and AcceptChanges marks every row as
            ' unchanged, which SelectSchemataByThema relies on.
            dt.Columns.Remove("Preview")
            dt.AcceptChanges()
        End If

        Return dt

    End Function

    Public Shared Function SelectSchemataByThema(ds As TORTERIODataSource, uid As Integer, Bereich As String, Thema As String, Optional ByVal isTemp As Boolean = False) As DataTable
        Dim dt As DataTable = SelectSchemata(ds, uid, Bereich, isTemp)
        If Not dt Is Nothing AndAlso Not dt.Rows.Count = 0 Then
            For Each row As DataRow In dt.Rows
                ' The comparison ignores case through ToLower. Delete only marks these unchanged
                ' rows, so the loop can keep enumerating, and the later AcceptChanges actually
                ' removes them. A row with an empty Thema is removed unless the requested theme is
                ' also empty.
                If row.Item("Thema").ToString.ToLower <> Thema.ToLower Then
                    row.Delete()
                End If
            Next
            dt.AcceptChanges()
        End If

        Return dt
    End Function

    Private Shared Function GetEncoder(ByVal format As ImageFormat) As ImageCodecInfo
        Dim codecs As ImageCodecInfo() = ImageCodecInfo.GetImageEncoders()

        Dim codec As ImageCodecInfo
        ' Returns the first installed encoder whose format id matches, or Nothing if there is
        ' none.
        For Each codec In codecs
            If codec.FormatID = format.Guid Then
                Return codec
            End If
        Next codec
        Return Nothing

    End Function
End Class
