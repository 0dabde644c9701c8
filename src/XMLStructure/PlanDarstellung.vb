Namespace XMLStructure

    ''' <summary>The APP column of T_FM_PLAN_VIEW_VALUES: which part of the viewer a stored value belongs to.</summary>
    Public Enum PlanDarstellungsApps
        None = 0
        LayerSettings = 1
        DwgAnnotation = 2
        DwgColor = 3
        DoxHighlight = 4
        HiwisSymbolRepresentation = 5
    End Enum

    ''' <summary>
    ''' A plan display preset: active layer settings, annotations, colouring with legend, data highlight and
    ''' symbol representations. Stored as a T_FM_PLAN_VIEW row plus name/value rows (DBLayerPlanDarstellung).
    ''' </summary>
    Public Class PlanDarstellung

        Public Property Key As Guid
        Public Property Name As String = ""
        Public Property DisplayText As String = ""
        Public Property Description As String = ""
        Public Property Groups As New List(Of Integer)
        Public Property Active As Boolean
        Public Property Sort As Integer
        Public Property IsSystem As Boolean
        Public Property CreateUser As Integer
        Public Property CreateUserName As String = ""

        Public Property ActiveLayerSettings As New List(Of String)
        Public Property IsAnnotationActive As Boolean
        Public Property ActiveAnnotations As New List(Of String)
        Public Property DoxDataHighlightActive As String = ""
        Public Property SymbolRepresentations As New Dictionary(Of Tuple(Of Guid, String), Tuple(Of Guid, String))

        Public Property IsColorActive As Boolean
        Public Property ColorProperty As String = ""
        Public Property ColorSumProperty As String = ""
        Public Property Color_AktCategory As Boolean
        Public Property Color_AktProperty As Boolean
        Public Property Color_ShowUsed As Boolean
        Public Property Color_DefaultSum As Boolean
        Public Property Color_PrintFullColor As Boolean
        Public Property Color_ShowOptionalFields As Boolean
        Public Property Color_DrawLegend As Boolean
        Public Property Color_ShowCount As Boolean
        Public Property Color_ShowEmpty As Boolean
        Public Property Color_Legend_Width As Object
        Public Property Color_Legend_Height As Object
        Public Property Color_Legend_Distance As Object
        Public Property Color_Legend_DistanceLR As Object
        Public Property Color_Legend_DistanceTB As Object
        Public Property Color_Legend_ColumnValueCount As Object
        Public Property Color_Legend_Font As Object
        Public Property Color_Legend_Position As Object
        Public Property Color_Legend_Orientation As Object
        Public Property Color_Legend_Background_Color As Object
        Public Property Color_Legend_Background_Show As Object
        Public Property Color_Legend_TextAlign As Object
        Public Property Color_Legend_ViewWindow As Object
        Public Property Color_Legend_ShowTitle As Object
        Public Property Color_Legend_Scale As Object

        Public Sub New()
        End Sub

        Public Sub New(key As Guid)
            Me.Key = key
        End Sub

        ''' <summary>From a T_FM_PLAN_VIEW row (with UserName) and its T_FM_PLAN_VIEW_VALUES rows.</summary>
        Public Sub New(row As DataRow, values As DataTable)
            Key = CType(row("UID"), Guid)
            Name = Str(row, "Name")
            DisplayText = Str(row, "DisplayName")
            Description = Str(row, "Description")
            For Each g As String In Str(row, "Groups").Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim id As Integer
                If Integer.TryParse(g, id) Then Groups.Add(id)
            Next
            Active = Not IsDBNull(row("Active")) AndAlso CBool(row("Active"))
            Integer.TryParse(Str(row, "SORT"), Sort)
            Integer.TryParse(Str(row, "CRUID"), CreateUser)
            CreateUserName = Str(row, "UserName")
            If values Is Nothing Then Return
            For Each v As DataRow In values.Rows
                Dim value As String = Str(v, "VALUE")
                Select Case CType(CInt(v("APP")), PlanDarstellungsApps)
                    Case PlanDarstellungsApps.LayerSettings : ActiveLayerSettings.Add(value)
                    Case PlanDarstellungsApps.DoxHighlight : DoxDataHighlightActive = value
                    Case PlanDarstellungsApps.DwgAnnotation
                        If Str(v, "NAME") = "IsActive" Then IsAnnotationActive = ToBool(value) Else ActiveAnnotations.Add(value)
                    Case PlanDarstellungsApps.HiwisSymbolRepresentation
                        For Each entry As String In value.Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
                            Dim kv() As String = entry.Split("|"c), k() As String = kv(0).Split(":"c), w() As String = kv(1).Split(":"c)
                            SymbolRepresentations(Tuple.Create(Guid.Parse(k(0)), k(1))) = Tuple.Create(Guid.Parse(w(0)), w(1))
                        Next
                    Case PlanDarstellungsApps.DwgColor : SetColorValue(Str(v, "NAME"), value)
                End Select
            Next
        End Sub

        Private Sub SetColorValue(name As String, value As String)
            Select Case name
                Case "IsActive" : IsColorActive = ToBool(value)
                Case "ColorProperty" : ColorProperty = value
                Case "ColorSumProperty" : ColorSumProperty = value
                Case "AktCategory" : Color_AktCategory = ToBool(value)
                Case "AktProperty" : Color_AktProperty = ToBool(value)
                Case "DefaultSum" : Color_DefaultSum = ToBool(value)
                Case "DrawLegend" : Color_DrawLegend = ToBool(value)
                Case "PrintFullColor" : Color_PrintFullColor = ToBool(value)
                Case "ShowCount" : Color_ShowCount = ToBool(value)
                Case "ShowEmpty" : Color_ShowEmpty = ToBool(value)
                Case "ShowOptionalFields" : Color_ShowOptionalFields = ToBool(value)
                Case "ShowUsed" : Color_ShowUsed = ToBool(value)
                Case Else
                    Dim p = GetType(PlanDarstellung).GetProperty("Color_" & name)
                    If p IsNot Nothing AndAlso p.PropertyType Is GetType(Object) Then p.SetValue(Me, value, Nothing)
            End Select
        End Sub

        Private Shared Function Str(r As DataRow, col As String) As String
            If Not r.Table.Columns.Contains(col) OrElse IsDBNull(r(col)) Then Return ""
            Return r(col).ToString()
        End Function

        Private Shared Function ToBool(s As String) As Boolean
            Dim b As Boolean
            Return Boolean.TryParse(s, b) AndAlso b OrElse s = "1"
        End Function

        Public ReadOnly Property HasKey As Boolean
            Get
                Return Key <> Guid.Empty
            End Get
        End Property

        ''' <summary>Groups as stored: "3;7".</summary>
        Public ReadOnly Property GroupString As String
            Get
                Return String.Join(";", Groups)
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return If(DisplayText <> "", DisplayText, Name)
        End Function
    End Class

End Namespace
