Imports System.ComponentModel
Imports System.Globalization
Imports System.IO
Imports System.IO.Compression
Imports System.Xml
Imports System.Xml.Linq
Imports TORTERIO.TORTERIOCollections
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIO2DEngine.TORTERIOLayers

Namespace XMLStructure.XMLDocument

    Public Class GraphNodeValuesEventArgs : Inherits EventArgs
        Public Property Base As ISHGBase
        Public Property Values As Object
        Public Sub New(base As ISHGBase, values As Object)
            Me.Base = base
            Me.Values = values
        End Sub
    End Class

    ''' <summary>
    ''' The data file of a plan (&lt;plan&gt;.&lt;us_XMLDataExt&gt; beside the drawing; format in the README):
    ''' themes, the plan's viewports, and the 2D engine document (GraphDoc) with its layers and graph
    ''' elements, each element carrying its TORTERIOGraphNode. Stored as plain XML, gzip-compressed
    ''' (".gzip" appended) and/or as binary XML (extension ".rkvv").
    ''' </summary>
    Public Class XMLDoc

        Public Event UpdateElementProperties(sender As Object, e As GraphNodeValuesEventArgs)
        Public Event ApplyRightsOnNodeValues(sender As Object, e As GraphNodeValuesEventArgs)

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private pSnapshot As String

        ''' <summary>The data document of the project's start plan (holds the themes).</summary>
        Public Shared Property MainXMLDoc As XMLDoc
        ''' <summary>The data document of the plan shown in the viewer.</summary>
        Public Shared Property CurrentXMLDoc As XMLDoc

        <Category("Datei"), DisplayName("Pfad"), [ReadOnly](True)> Public Property XMLPath As String = ""
        <Category("Datei"), DisplayName("Komprimiert")> Public Property Compress As Boolean
        <Category("Datei"), DisplayName("Binär")> Public Property Binary As Boolean
        <Category("Zeichnung"), DisplayName("Zeichnungseinheiten-Faktor")> Public Property DrawingUnitsFactor As Double = 1
        <Browsable(False)> Public Property Themes As New TORTERIOHashArrayList
        <Browsable(False)> Public Property GraphDoc As ISHGDocument
        ''' <summary>TORTERIOAcadViewport items, 1-based.</summary>
        <Browsable(False)> Public ReadOnly Property ViewPortCol As New Collection

        Public Sub New()
            GraphDoc = New ISHGDocument()
            pSnapshot = ToXml().ToString(SaveOptions.DisableFormatting)
        End Sub

        <Browsable(False)> Public ReadOnly Property ViewPort As Collection
            Get
                Return ViewPortCol
            End Get
        End Property

        <Browsable(False)> Public ReadOnly Property IsViewportAviable As Boolean
            Get
                Return ViewPortCol.Count > 0
            End Get
        End Property

        ''' <summary>True when the content differs from what was last loaded or saved.</summary>
        <Browsable(False)> Public ReadOnly Property Changed As Boolean
            Get
                Return ToXml().ToString(SaveOptions.DisableFormatting) <> pSnapshot
            End Get
        End Property

        Friend Sub OnUpdateElementProperties(base As ISHGBase, values As Object)
            RaiseEvent UpdateElementProperties(Me, New GraphNodeValuesEventArgs(base, values))
        End Sub

        Friend Sub OnApplyRightsOnNodeValues(values As TORTERIOTypeDescriptor, base As ISHGBase)
            RaiseEvent ApplyRightsOnNodeValues(Me, New GraphNodeValuesEventArgs(base, values))
        End Sub

#Region "Files"
        ''' <summary>The file a document with this XMLPath is stored in: binary as .rkvv, compressed with ".gzip" appended.</summary>
        Public Shared Function StoragePath(xmlPath As String, compress As Boolean, binary As Boolean) As String
            Dim p As String = If(binary, Path.ChangeExtension(xmlPath, ".rkvv"), xmlPath)
            Return If(compress, p & ".gzip", p)
        End Function

        ''' <summary>
        ''' Loads the data file for xmlPath, preferring the variant compress/binary name and falling back to the
        ''' other variants; Nothing when none exists or it cannot be read (reported as a message when showErrors).
        ''' </summary>
        Public Shared Function LoadFromXML(xmlPath As String, compress As Boolean, showErrors As Boolean, binary As Boolean) As XMLDoc
            Dim candidates = {StoragePath(xmlPath, compress, binary), StoragePath(xmlPath, False, False), StoragePath(xmlPath, True, False),
                              StoragePath(xmlPath, False, True), StoragePath(xmlPath, True, True)}
            Dim file As String = candidates.FirstOrDefault(Function(f) IO.File.Exists(f))
            If file Is Nothing Then Return Nothing
            Try
                Dim doc As New XMLDoc With {.XMLPath = xmlPath, .Compress = compress, .Binary = binary}
                doc.FromXml(ReadFile(file))
                doc.pSnapshot = doc.ToXml().ToString(SaveOptions.DisableFormatting)
                Return doc
            Catch ex As Exception
                If showErrors Then
                    LogHandler.ShowError(GetType(XMLDoc), "Die Datendatei '" & file & "' konnte nicht gelesen werden.", ex)
                Else
                    LogHandler.LogError(GetType(XMLDoc), "Die Datendatei '" & file & "' konnte nicht gelesen werden.", ex)
                End If
                Return Nothing
            End Try
        End Function

        Private Shared Function ReadFile(file As String) As XDocument
            Dim data As Byte() = IO.File.ReadAllBytes(file)
            If data.Length > 2 AndAlso data(0) = &H1F AndAlso data(1) = &H8B Then
                Using gz As New GZipStream(New MemoryStream(data), CompressionMode.Decompress), ms As New MemoryStream
                    gz.CopyTo(ms)
                    data = ms.ToArray()
                End Using
            End If
            Dim first As Integer = Array.FindIndex(data, Function(b) b <> &HEF AndAlso b <> &HBB AndAlso b <> &HBF AndAlso Not Char.IsWhiteSpace(ChrW(b)))
            If first >= 0 AndAlso data(first) = AscW("<"c) Then Return XDocument.Load(New MemoryStream(data))
            Using rd = XmlDictionaryReader.CreateBinaryReader(data, XmlDictionaryReaderQuotas.Max)
                Return XDocument.Load(rd)
            End Using
        End Function

        ''' <summary>Writes the document to StoragePath(XMLPath, Compress, Binary). Returns False on failure (reported when showErrors).</summary>
        Public Function Save(Optional showErrors As Boolean = True) As Boolean
            Dim file As String = StoragePath(XMLPath, Compress, Binary)
            Try
                Dim xml As XDocument = ToXml()
                Dim raw As New MemoryStream
                If Binary Then
                    Using w = XmlDictionaryWriter.CreateBinaryWriter(raw, Nothing, Nothing, False)
                        xml.Save(w)
                    End Using
                Else
                    xml.Save(raw)
                End If
                Dim data As Byte() = raw.ToArray()
                If Compress Then
                    Using ms As New MemoryStream
                        Using gz As New GZipStream(ms, CompressionMode.Compress, True)
                            gz.Write(data, 0, data.Length)
                        End Using
                        data = ms.ToArray()
                    End Using
                End If
                IO.File.WriteAllBytes(file, data)
                pSnapshot = xml.ToString(SaveOptions.DisableFormatting)
                Return True
            Catch ex As Exception
                If showErrors Then
                    LogHandler.ShowError(GetType(XMLDoc), "Die Datendatei '" & file & "' konnte nicht gespeichert werden.", ex)
                Else
                    LogHandler.LogError(GetType(XMLDoc), "Die Datendatei '" & file & "' konnte nicht gespeichert werden.", ex)
                End If
                Return False
            End Try
        End Function
#End Region

#Region "XML"
        Public Function ToXml() As XDocument
            Dim root As New XElement("TORTERIOData", New XAttribute("Version", 1), New XAttribute("DrawingUnitsFactor", DrawingUnitsFactor.ToString(Inv)))
            Dim themesEl As New XElement("Themes")
            For Each t As TORTERIOTheme In Themes
                Dim te As New XElement("Theme", New XAttribute("Name", t.ThemeName))
                For Each r As DataRow In t.FieldTable.Rows
                    te.Add(New XElement("Field", From c As DataColumn In t.FieldTable.Columns Select New XAttribute(c.ColumnName, Convert.ToString(r(c), Inv))))
                Next
                For Each c As TORTERIOCategory In t.Categories
                    te.Add(New XElement("Category", New XAttribute("Name", If(c.Name, "")), New XAttribute("Description", If(c.Description, "")),
                                        From k As Object In c.ReleatedFields.Keys Select New XElement("Field", New XAttribute("Name", k))))
                Next
                themesEl.Add(te)
            Next
            root.Add(themesEl)
            root.Add(New XElement("Viewports", ViewPortCol.Cast(Of TORTERIOAcadViewport).Select(Function(vp) vp.ToXml())))
            If GraphDoc IsNot Nothing Then
                root.Add(New XElement("Layers", From l As TORTERIOLayer In GraphDoc.LayerManager.AllLayers Where Not l.SystemLayer Select LayerToXml(l)))
                root.Add(New XElement("Elements", From b As ISHGBase In GraphDoc.GraphObjects Select ElementToXml(b)))
            End If
            Return New XDocument(root)
        End Function

        Private Sub FromXml(xml As XDocument)
            Dim root As XElement = xml.Root
            DrawingUnitsFactor = Dbl(root.Attribute("DrawingUnitsFactor"), 1)
            Themes = New TORTERIOHashArrayList
            For Each te As XElement In root.Elements("Themes").Elements("Theme")
                Dim t As New TORTERIOTheme(CStr(te.Attribute("Name")))
                For Each fe As XElement In te.Elements("Field")
                    Dim r As DataRow = t.FieldTable.NewRow()
                    For Each a As XAttribute In fe.Attributes()
                        If t.FieldTable.Columns.Contains(a.Name.LocalName) AndAlso a.Value <> "" Then r(a.Name.LocalName) = Convert.ChangeType(a.Value, t.FieldTable.Columns(a.Name.LocalName).DataType, Inv)
                    Next
                    t.FieldTable.Rows.Add(r)
                Next
                For Each ce As XElement In te.Elements("Category")
                    Dim c As New TORTERIOCategory(CStr(ce.Attribute("Name")), CStr(ce.Attribute("Description")))
                    For Each f As XElement In ce.Elements("Field")
                        c.ReleatedFields(CStr(f.Attribute("Name"))) = CStr(f.Attribute("Name"))
                    Next
                    t.Categories.Add(c, c.Name)
                Next
                Themes.Add(t, t.ThemeName)
            Next
            ViewPortCol.Clear()
            For Each ve As XElement In root.Elements("Viewports").Elements("Viewport")
                ViewPortCol.Add(TORTERIOAcadViewport.FromXml(ve))
            Next
            GraphDoc = New ISHGDocument()
            For Each le As XElement In root.Elements("Layers").Elements("Layer")
                LayerFromXml(le)
            Next
            For Each ee As XElement In root.Elements("Elements").Elements("Element")
                Dim b As ISHGBase = ElementFromXml(ee)
                If b IsNot Nothing Then GraphDoc.AddGraphObject(b, b.LayerName)
            Next
        End Sub

        Private Shared Function LayerToXml(l As TORTERIOLayer) As XElement
            Return New XElement("Layer", New XAttribute("Name", l.Name), New XAttribute("Parent", If(l.ParentLayer?.Name, "")),
                                New XAttribute("Color", ColorTranslator.ToHtml(l.Color)), New XAttribute("Alpha", l.Alpha),
                                New XAttribute("LineWidth", l.LineWidth.ToString(Inv)), New XAttribute("DrawOrder", l.DrawOrder),
                                New XAttribute("Frozen", l.Frozen), New XAttribute("SelectAble", l.SelectAble), New XAttribute("Locked", l.Locked),
                                New XAttribute("PrintAble", l.PrintAble), New XAttribute("InheritFromParent", l.InheritFromParent),
                                New XAttribute("OutLineFullAlpha", l.OutLineFullAlpha))
        End Function

        Private Sub LayerFromXml(le As XElement)
            Dim parent As String = CStr(le.Attribute("Parent"))
            Dim l As TORTERIOLayer = GraphDoc.LayerManager.GetLayer(CStr(le.Attribute("Name")))
            If l Is Nothing Then l = GraphDoc.LayerManager.AddLayer(CStr(le.Attribute("Name")), If(parent = "", Nothing, parent))
            l.Color = ColorTranslator.FromHtml(CStr(le.Attribute("Color")))
            l.Alpha = CByte(CInt(le.Attribute("Alpha")))
            l.LineWidth = CSng(Dbl(le.Attribute("LineWidth"), 1))
            l.DrawOrder = CShort(CInt(le.Attribute("DrawOrder")))
            l.Frozen = CBool(le.Attribute("Frozen"))
            l.SelectAble = CBool(le.Attribute("SelectAble"))
            l.Locked = CBool(le.Attribute("Locked"))
            l.PrintAble = CBool(le.Attribute("PrintAble"))
            l.InheritFromParent = CBool(le.Attribute("InheritFromParent"))
            l.OutLineFullAlpha = CBool(le.Attribute("OutLineFullAlpha"))
        End Sub

        Private Shared Function Dbl(a As XAttribute, def As Double) As Double
            Dim v As Double
            Return If(a IsNot Nothing AndAlso Double.TryParse(a.Value, NumberStyles.Float, Inv, v), v, def)
        End Function

        Private Shared Function Pts(points As IEnumerable(Of TORTERIOPoint)) As String
            Return String.Join(";", points.Select(Function(p) p.X.ToString("R", Inv) & " " & p.Y.ToString("R", Inv)))
        End Function

        Private Function ElementToXml(b As ISHGBase) As XElement
            Dim e As New XElement("Element", New XAttribute("Type", b.GraphObjectType.ToString().Replace("CODE_GOTYPE_", "")),
                                  New XAttribute("Name", If(b.Name, "")), New XAttribute("Layer", If(b.LayerName, "")),
                                  New XAttribute("X", b.X.ToString("R", Inv)), New XAttribute("Y", b.Y.ToString("R", Inv)))
            If b.ELDATIAId <> "" Then e.Add(New XAttribute("ELDATIAId", b.ELDATIAId))
            If b.HID <> "" Then e.Add(New XAttribute("HID", b.HID))
            If b.GewerkID <> 0 Then e.Add(New XAttribute("GewerkID", b.GewerkID))
            If Not b.Color.IsEmpty Then e.Add(New XAttribute("Color", ColorTranslator.ToHtml(b.Color)))
            If b.IsReadonly Then e.Add(New XAttribute("ReadOnly", True))
            Select Case True
                Case TypeOf b Is ISHGPolyLine
                    Dim p = DirectCast(b, ISHGPolyLine)
                    e.Add(New XAttribute("Closed", p.Closed), New XAttribute("Filled", p.Filled), New XAttribute("Points", Pts(p.Points)))
                Case TypeOf b Is ISHGCircle
                    Dim c = DirectCast(b, ISHGCircle)
                    e.Add(New XAttribute("Radius", c.Radius.ToString("R", Inv)), New XAttribute("Filled", c.Filled))
                Case TypeOf b Is ISHGText
                    Dim t = DirectCast(b, ISHGText)
                    e.Add(New XAttribute("Text", If(t.Text, "")), New XAttribute("Height", t.CadHeight.ToString("R", Inv)))
                Case TypeOf b Is ISHGIcon
                    Dim i = DirectCast(b, ISHGIcon)
                    e.Add(New XAttribute("Width", i.Width.ToString("R", Inv)), New XAttribute("Height", i.Height.ToString("R", Inv)),
                          New XAttribute("Scale", i.Scale.ToString("R", Inv)), New XAttribute("Scaled", i.Scaled))
                    If i.Image IsNot Nothing Then
                        Using ms As New MemoryStream
                            Call New Bitmap(i.Image).Save(ms, Imaging.ImageFormat.Png)
                            e.Add(New XAttribute("Image", Convert.ToBase64String(ms.ToArray())))
                        End Using
                    End If
                Case TypeOf b Is ISHGGroupInstance
                    e.Add(DirectCast(b, ISHGGroupInstance).Items.Select(Function(x) ElementToXml(x)))
            End Select
            Dim n = TryCast(b.AttachedObjects, TORTERIOGraphNode)
            If n IsNot Nothing Then e.Add(NodeToXml(n))
            Return e
        End Function

        Private Function ElementFromXml(e As XElement) As ISHGBase
            Dim x As Double = Dbl(e.Attribute("X"), 0), y As Double = Dbl(e.Attribute("Y"), 0)
            Dim b As ISHGBase
            Select Case CStr(e.Attribute("Type"))
                Case "POLYLINE"
                    Dim p = CStr(e.Attribute("Points")).Split({";"c}, StringSplitOptions.RemoveEmptyEntries).
                        Select(Function(s) s.Split(" "c)).Select(Function(s) New TORTERIOPoint(Double.Parse(s(0), Inv), Double.Parse(s(1), Inv)))
                    b = New ISHGPolyLine(p, CBool(e.Attribute("Closed")), CBool(e.Attribute("Filled")))
                Case "CIRCLE"
                    b = New ISHGCircle(x, y, Dbl(e.Attribute("Radius"), 0), CBool(e.Attribute("Filled")))
                Case "TEXT"
                    b = New ISHGText(x, y, CStr(e.Attribute("Text")), Dbl(e.Attribute("Height"), 2.5))
                Case "ICON"
                    Dim img As Image = Nothing
                    If e.Attribute("Image") IsNot Nothing Then img = Image.FromStream(New MemoryStream(Convert.FromBase64String(CStr(e.Attribute("Image")))))
                    b = New ISHGIcon(img, x, y, Dbl(e.Attribute("Width"), 1), Dbl(e.Attribute("Height"), 1)) With {
                        .Scale = Dbl(e.Attribute("Scale"), 1), .Scaled = CBool(If(CStr(e.Attribute("Scaled")), "False"))}
                Case "GROUP"
                    Dim g As New ISHGGroupInstance(x, y)
                    g.Items.AddRange(e.Elements("Element").Select(Function(c) ElementFromXml(c)).Where(Function(c) c IsNot Nothing))
                    b = g
                Case Else
                    Return Nothing
            End Select
            b.X = x : b.Y = y
            b.Name = If(CStr(e.Attribute("Name")), "")
            b.LayerName = If(CStr(e.Attribute("Layer")), "")
            b.ELDATIAId = If(CStr(e.Attribute("ELDATIAId")), "")
            b.HID = If(CStr(e.Attribute("HID")), "")
            b.GewerkID = CInt(If(CStr(e.Attribute("GewerkID")), "0"))
            If e.Attribute("Color") IsNot Nothing Then b.Color = ColorTranslator.FromHtml(CStr(e.Attribute("Color")))
            b.IsReadonly = e.Attribute("ReadOnly") IsNot Nothing AndAlso CBool(e.Attribute("ReadOnly"))
            Dim ne As XElement = e.Element("Node")
            If ne IsNot Nothing Then
                Dim n As TORTERIOGraphNode = NodeFromXml(ne)
                n.GElement = b
                b.AttachedObjects = n
            End If
            Return b
        End Function

        Private Shared Function NodeToXml(n As TORTERIOGraphNode) As XElement
            Dim e As New XElement("Node", New XAttribute("Theme", n.ThemeStr), New XAttribute("AutoLinkDir", n.AutoLinkDir))
            For Each kv In n.ThemeFieldValColl
                e.Add(New XElement("Value", New XAttribute("Name", kv.Key), Convert.ToString(kv.Value, Inv)))
            Next
            For Each l As TORTERIOFileLink In n.FileLinks.Where(Function(x) Not x.IsAutoLink OrElse x.Name <> "" OrElse x.Comment <> "" OrElse (x.Termine IsNot Nothing AndAlso x.Termine.Count > 0))
                e.Add(New XElement("FileLink", New XAttribute("Link", l.Link), New XAttribute("Name", If(l.Name, "")), New XAttribute("Comment", If(l.Comment, "")),
                                   New XAttribute("IsForwardLink", l.IsForwardLink), TermineToXml(l.Termine)))
            Next
            e.Add(TermineToXml(n.Termine))
            Return e
        End Function

        Private Function NodeFromXml(e As XElement) As TORTERIOGraphNode
            Dim n As New TORTERIOGraphNode With {.Doc = Me, .AutoLinkDir = CStr(e.Attribute("AutoLinkDir"))}
            n.ThemeStr = CStr(e.Attribute("Theme"))
            For Each v As XElement In e.Elements("Value")
                n.ThemeFieldValColl(CStr(v.Attribute("Name"))) = v.Value
            Next
            For Each l As XElement In e.Elements("FileLink")
                n.AddFileLink(New TORTERIOFileLink With {.Link = CStr(l.Attribute("Link")), .Name = CStr(l.Attribute("Name")), .Comment = CStr(l.Attribute("Comment")),
                              .IsForwardLink = CBool(If(CStr(l.Attribute("IsForwardLink")), "True")), .Termine = TermineFromXml(l)})
            Next
            n.Termine = TermineFromXml(e)
            Return n
        End Function

        Private Shared Function TermineToXml(list As Collection) As IEnumerable(Of XElement)
            If list Is Nothing Then Return Enumerable.Empty(Of XElement)()
            Return From t As TORTERIOTermin In list Select New XElement("Termin", New XAttribute("Name", t.Name), New XAttribute("Type", t.Type),
                       New XAttribute("Datum", t.Datum.ToString("s", Inv)), New XAttribute("Description", If(t.Description, "")),
                       New XAttribute("ParFilename", If(t.ParFilename, "")), New XAttribute("ParLink", If(t.ParLink, "")), New XAttribute("ParObject", If(t.ParObject, "")))
        End Function

        Private Shared Function TermineFromXml(e As XElement) As Collection
            If Not e.Elements("Termin").Any() Then Return Nothing
            Dim c As New Collection
            For Each t As XElement In e.Elements("Termin")
                Dim tm As New TORTERIOTermin With {.Name = CStr(t.Attribute("Name")), .Type = CStr(t.Attribute("Type")), .Description = CStr(t.Attribute("Description")),
                    .Datum = Date.Parse(CStr(t.Attribute("Datum")), Inv), .ParFilename = CStr(t.Attribute("ParFilename")), .ParLink = CStr(t.Attribute("ParLink")),
                    .ParObject = CStr(t.Attribute("ParObject"))}
                c.Add(tm, tm.Name)
            Next
            Return c
        End Function
#End Region

        Public Overrides Function ToString() As String
            Return Path.GetFileName(XMLPath)
        End Function
    End Class

End Namespace

Namespace XMLStructure

    Public Class TORTERIOAcadVPPoint
        Public Property x As Double
        Public Property y As Double
        Public Sub New()
        End Sub
        Public Sub New(x As Double, y As Double)
            Me.x = x : Me.y = y
        End Sub
    End Class

    ''' <summary>A layout viewport of the plan: where model space (ModelLL, scaled by ScalingX/Y, rotated) appears on the paper (PaperLL-PaperUR).</summary>
    Public Class TORTERIOAcadViewport
        Public Property PaperLL As New TORTERIOAcadVPPoint
        Public Property PaperUR As New TORTERIOAcadVPPoint
        Public Property ModelLL As New TORTERIOAcadVPPoint
        Public Property ScalingX As Double = 1
        Public Property ScalingY As Double = 1
        Public Property Rotation As Double
        Public Property RotationNullPoint As New TORTERIOAcadVPPoint
        Public Property RotationNullPointPaper As New TORTERIOGeometrics.TORTERIOPoint

        Private Shared ReadOnly Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        Private Shared Function P(v As TORTERIOAcadVPPoint) As String
            Return v.x.ToString("R", Inv) & " " & v.y.ToString("R", Inv)
        End Function

        Private Shared Function P(s As String) As TORTERIOAcadVPPoint
            Dim a() As String = If(s, "0 0").Split(" "c)
            Return New TORTERIOAcadVPPoint(Double.Parse(a(0), Inv), Double.Parse(a(1), Inv))
        End Function

        Friend Function ToXml() As XElement
            Return New XElement("Viewport", New XAttribute("PaperLL", P(PaperLL)), New XAttribute("PaperUR", P(PaperUR)), New XAttribute("ModelLL", P(ModelLL)),
                                New XAttribute("ScalingX", ScalingX.ToString("R", Inv)), New XAttribute("ScalingY", ScalingY.ToString("R", Inv)),
                                New XAttribute("Rotation", Rotation.ToString("R", Inv)), New XAttribute("RotationNullPoint", P(RotationNullPoint)),
                                New XAttribute("RotationNullPointPaper", P(New TORTERIOAcadVPPoint(RotationNullPointPaper.X, RotationNullPointPaper.Y))))
        End Function

        Friend Shared Function FromXml(e As XElement) As TORTERIOAcadViewport
            Dim rp = P(CStr(e.Attribute("RotationNullPointPaper")))
            Return New TORTERIOAcadViewport With {.PaperLL = P(CStr(e.Attribute("PaperLL"))), .PaperUR = P(CStr(e.Attribute("PaperUR"))), .ModelLL = P(CStr(e.Attribute("ModelLL"))),
                .ScalingX = Double.Parse(CStr(e.Attribute("ScalingX")), Inv), .ScalingY = Double.Parse(CStr(e.Attribute("ScalingY")), Inv),
                .Rotation = Double.Parse(CStr(e.Attribute("Rotation")), Inv), .RotationNullPoint = P(CStr(e.Attribute("RotationNullPoint"))),
                .RotationNullPointPaper = New TORTERIOGeometrics.TORTERIOPoint(rp.x, rp.y)}
        End Function
    End Class

    ''' <summary>A provider that publishes changed element data (plug-ins, e.g. "BaseObjectData").</summary>
    Public Interface IElementsDataProvider
        Sub PublishData(elements As IList)
        Sub PublishAll(doc As XMLDocument.XMLDoc)
    End Interface

    ''' <summary>Resolves serialized type names against the loaded assemblies, ignoring assembly versions.</summary>
    Public Class SOAPBinder : Inherits Runtime.Serialization.SerializationBinder
        Public Overrides Function BindToType(assemblyName As String, typeName As String) As Type
            For Each a As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
                Dim t As Type = a.GetType(typeName, False)
                If t IsNot Nothing Then Return t
            Next
            Return Type.GetType(typeName & ", " & assemblyName, False)
        End Function
    End Class

    ''' <summary>
    ''' "Synchronise themes": brings every graph node's values in line with its theme's fields (missing fields get
    ''' their standard value, values of removed fields are dropped) on a background thread, then saves if asked.
    ''' </summary>
    Public Class XMLDataCollector
        Private Shared pBusy As Boolean

        Public Shared ReadOnly Property IsBusy As Boolean
            Get
                Return pBusy
            End Get
        End Property

        Public Shared Sub StartAsyncCollection(doc As XMLDocument.XMLDoc, compress As Boolean, save As Boolean)
            If doc Is Nothing OrElse pBusy Then Return
            pBusy = True
            Dim t As New Threading.Thread(Sub()
                                              Try
                                                  Collect(doc)
                                                  If save Then
                                                      doc.Compress = compress
                                                      doc.Save(False)
                                                  End If
                                              Catch ex As Exception
                                                  LogHandler.LogError(GetType(XMLDataCollector), "Fehler beim Synchronisieren der Themen.", ex)
                                              Finally
                                                  pBusy = False
                                              End Try
                                          End Sub) With {.IsBackground = True}
            t.Start()
        End Sub

        Friend Shared Sub Collect(doc As XMLDocument.XMLDoc)
            For Each b As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In doc.GraphDoc.GraphObjects
                Dim n = TryCast(b.AttachedObjects, TORTERIOGraphNode)
                Dim th As TORTERIOTheme = n?.Theme
                If th Is Nothing Then Continue For
                Dim fields As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
                For Each r As DataRow In th.FieldTable.Rows
                    Dim name As String = CStr(r(TORTERIOTheme.ThemeFieldCols.Name))
                    fields.Add(name)
                    If Not n.ThemeFieldValColl.ContainsKey(name) AndAlso r(TORTERIOTheme.ThemeFieldCols.TypeInt).ToString() <> CInt(TORTERIOTheme.ThemeFieldDataTyp.SuggestionField).ToString() Then
                        Dim std As String = r(TORTERIOTheme.ThemeFieldCols.StdValue).ToString()
                        If std <> "" Then n.ThemeFieldValColl(name) = std
                    End If
                Next
                For Each k In n.ThemeFieldValColl.Keys.Where(Function(x) Not fields.Contains(x)).ToList()
                    n.ThemeFieldValColl.Remove(k)
                Next
            Next
        End Sub
    End Class

End Namespace
