Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOLayers
Imports M = TORTERIO.TORTERIO2DEngine.Math.Math

Namespace TORTERIO2DEngine.TORTERIOGraphObjects

    ''' <summary>A graph object of the overlay. X/Y is its reference point in drawing coordinates.</summary>
    <Serializable>
    Public MustInherit Class ISHGBase
        Inherits TORTERIOPoint

        <NonSerialized> Private pDocument As ISHGDocument
        <NonSerialized> Private pLayer As TORTERIOLayer
        Private pLayerName As String = ""
        Friend pSelected As Boolean

        Public Property AttachedObjects As Object
        Public Property ELDATIAId As String = ""
        Public Property HID As String = ""
        Public Property GewerkID As Integer
        Public Property Name As String = ""
        Public Property IsReadonly As Boolean
        ''' <summary>Own colour; Color.Empty draws in the layer colour.</summary>
        Public Property Color As Color = Color.Empty
        Public MustOverride ReadOnly Property GraphObjectType As GraphObjectType

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double)
            MyBase.New(x, y)
        End Sub

        Public Property Document As ISHGDocument
            Get
                Return pDocument
            End Get
            Set(value As ISHGDocument)
                pDocument = value
            End Set
        End Property

        Public Property Layer As TORTERIOLayer
            Get
                Return pLayer
            End Get
            Set(value As TORTERIOLayer)
                pLayer = value
                If value IsNot Nothing Then pLayerName = value.Name
            End Set
        End Property

        Public Property LayerName As String
            Get
                Return If(pLayer IsNot Nothing, pLayer.Name, pLayerName)
            End Get
            Set(value As String)
                pLayerName = value
                Dim l = pDocument?.LayerManager.GetLayer(value)
                pLayer = If(l, If(pDocument Is Nothing, Nothing, pLayer))
            End Set
        End Property

        Public ReadOnly Property Selected As Boolean
            Get
                Return pSelected
            End Get
        End Property

        ''' <summary>Selects the object; multi keeps the other selected objects also in single-select mode.</summary>
        Public Sub SelectMe(Optional multi As Boolean = False)
            If pDocument Is Nothing Then pSelected = True Else pDocument.SelectObject(Me, multi)
        End Sub

        Public Sub DeselectMe()
            If pDocument Is Nothing Then pSelected = False Else pDocument.DeselectObject(Me)
        End Sub

        ''' <summary>Characteristic points (vertices, corners); they are the grip and snap points.</summary>
        Friend MustOverride Function Vertices() As List(Of TORTERIOPoint)
        Friend MustOverride Sub Paint(g As Graphics, doc As ISHGDocument, pen As Pen, brush As Brush)

        Friend Overridable Function HitTest(p As TORTERIOPoint, tol As Double) As Boolean
            Dim b = Bounds()
            Return p.X >= b.Left - tol AndAlso p.X <= b.Right + tol AndAlso p.Y >= b.Top - tol AndAlso p.Y <= b.Bottom + tol
        End Function

        ''' <summary>Bounding box in drawing coordinates (Top is the smaller Y).</summary>
        Friend Function Bounds() As RectangleF
            Dim v = Vertices()
            If v.Count = 0 Then Return New RectangleF(CSng(X), CSng(Y), 0, 0)
            Dim x0 = v.Min(Function(p) p.X), y0 = v.Min(Function(p) p.Y)
            Return New RectangleF(CSng(x0), CSng(y0), CSng(v.Max(Function(p) p.X) - x0), CSng(v.Max(Function(p) p.Y) - y0))
        End Function

        Friend Overridable Sub Move(dx As Double, dy As Double)
            X += dx
            Y += dy
        End Sub

        Friend Overridable Sub Rotate(center As TORTERIOPoint, angle As Double)
            Dim r = M.RotateVector(center, Me, angle)
            X = r.X
            Y = r.Y
        End Sub

        ''' <summary>Puts vertex i at p; objects without own vertices move as a whole.</summary>
        Friend Overridable Sub SetVertex(i As Integer, p As TORTERIOPoint)
            Dim v = Vertices()(i)
            Move(p.X - v.X, p.Y - v.Y)
        End Sub

        Friend Overridable Function Clone() As ISHGBase
            Dim c = DirectCast(MemberwiseClone(), ISHGBase)
            c.pSelected = False
            c.AttachedObjects = Nothing
            c.pDocument = Nothing
            c.Name = ""
            Return c
        End Function
    End Class

    <Serializable>
    Public Class ISHGGripPoint
        Inherits TORTERIOPoint
        Public Property Owner As ISHGBase
        Public Property Index As Integer

        Public Sub New(owner As ISHGBase, index As Integer, p As TORTERIOPoint)
            MyBase.New(p.X, p.Y, p.Z)
            Me.Owner = owner
            Me.Index = index
        End Sub
    End Class

    ''' <summary>Open or closed (area) line through Points; Filled paints the inside.</summary>
    <Serializable>
    Public Class ISHGPolyLine
        Inherits ISHGBase
        Public Property Points As New List(Of TORTERIOPoint)
        Public Property Closed As Boolean
        Public Property Filled As Boolean

        Public Sub New()
        End Sub

        Public Sub New(points As IEnumerable(Of TORTERIOPoint), closed As Boolean, filled As Boolean)
            Me.Points.AddRange(points)
            Me.Closed = closed
            Me.Filled = filled
            If Me.Points.Count > 0 Then
                X = Me.Points(0).X
                Y = Me.Points(0).Y
            End If
        End Sub

        Public Overrides ReadOnly Property GraphObjectType As GraphObjectType
            Get
                Return GraphObjectType.CODE_GOTYPE_POLYLINE
            End Get
        End Property

        Public ReadOnly Property Area As Double
            Get
                Return If(Closed AndAlso Points.Count > 2, M.PolygonArea(Points), 0)
            End Get
        End Property

        ''' <summary>Length of the line; for a closed line including the closing segment.</summary>
        Public ReadOnly Property Perimeter As Double
            Get
                Dim s As Double = 0
                For i = 1 To Points.Count - 1
                    s += M.GetDist2d(Points(i - 1), Points(i))
                Next
                If Closed AndAlso Points.Count > 2 Then s += M.GetDist2d(Points(Points.Count - 1), Points(0))
                Return s
            End Get
        End Property

        Public ReadOnly Property GetBounds As RectangleF
            Get
                Return Bounds()
            End Get
        End Property

        ''' <summary>Annotation point: centroid of an area, middle of the length for an open line.</summary>
        Public Function GetAnnPnt() As TORTERIOPoint
            If Points.Count = 0 Then Return New TORTERIOPoint(X, Y)
            If Closed AndAlso Area > 0 Then
                Dim cx As Double = 0, cy As Double = 0, a As Double = 0
                For i = 0 To Points.Count - 1
                    Dim p = Points(i), n = Points((i + 1) Mod Points.Count)
                    Dim f = p.X * n.Y - n.X * p.Y
                    a += f
                    cx += (p.X + n.X) * f
                    cy += (p.Y + n.Y) * f
                Next
                Return New TORTERIOPoint(cx / (3 * a), cy / (3 * a))
            End If
            Dim half = Perimeter / 2
            For i = 1 To Points.Count - 1
                Dim d = M.GetDist2d(Points(i - 1), Points(i))
                If d >= half AndAlso d > 0 Then
                    Return New TORTERIOPoint(Points(i - 1).X + (Points(i).X - Points(i - 1).X) * half / d,
                                             Points(i - 1).Y + (Points(i).Y - Points(i - 1).Y) * half / d)
                End If
                half -= d
            Next
            Return New TORTERIOPoint(Points(0).X, Points(0).Y)
        End Function

        Friend Overrides Function Vertices() As List(Of TORTERIOPoint)
            Return Points
        End Function

        Friend Overrides Function HitTest(p As TORTERIOPoint, tol As Double) As Boolean
            If Closed AndAlso M.PointInArea(p, Points) Then Return True
            Dim n = If(Closed, Points.Count, Points.Count - 1)
            For i = 0 To n - 1
                If M.DistToSegment(p, Points(i), Points((i + 1) Mod Points.Count)) <= tol Then Return True
            Next
            Return Points.Count = 1 AndAlso M.GetDist2d(p, Points(0)) <= tol
        End Function

        Friend Overrides Sub Paint(g As Graphics, doc As ISHGDocument, pen As Pen, brush As Brush)
            If Points.Count = 0 Then Return
            Dim s = Points.Select(Function(p) doc.ToScreen(p)).ToArray()
            If s.Length = 1 Then
                g.DrawEllipse(pen, s(0).X - 2, s(0).Y - 2, 4, 4)
            ElseIf Closed AndAlso s.Length > 2 Then
                If Filled Then g.FillPolygon(brush, s)
                g.DrawPolygon(pen, s)
            Else
                g.DrawLines(pen, s)
            End If
        End Sub

        Friend Overrides Sub Move(dx As Double, dy As Double)
            MyBase.Move(dx, dy)
            For Each p In Points
                p.X += dx
                p.Y += dy
            Next
        End Sub

        Friend Overrides Sub Rotate(center As TORTERIOPoint, angle As Double)
            MyBase.Rotate(center, angle)
            Points = Points.Select(Function(p) M.RotateVector(center, p, angle)).ToList()
        End Sub

        Friend Overrides Sub SetVertex(i As Integer, p As TORTERIOPoint)
            Points(i) = New TORTERIOPoint(p.X, p.Y, p.Z)
        End Sub

        Friend Overrides Function Clone() As ISHGBase
            Dim c = DirectCast(MyBase.Clone(), ISHGPolyLine)
            c.Points = Points.Select(Function(p) New TORTERIOPoint(p.X, p.Y, p.Z)).ToList()
            Return c
        End Function
    End Class

    ''' <summary>Circle around X/Y.</summary>
    <Serializable>
    Public Class ISHGCircle
        Inherits ISHGBase
        Public Property Radius As Double
        Public Property Filled As Boolean

        Public Sub New(x As Double, y As Double, radius As Double, filled As Boolean)
            MyBase.New(x, y)
            Me.Radius = radius
            Me.Filled = filled
        End Sub

        Public Overrides ReadOnly Property GraphObjectType As GraphObjectType
            Get
                Return GraphObjectType.CODE_GOTYPE_CIRCLE
            End Get
        End Property

        Friend Overrides Function Vertices() As List(Of TORTERIOPoint)
            Return New List(Of TORTERIOPoint) From {New TORTERIOPoint(X, Y), New TORTERIOPoint(X + Radius, Y), New TORTERIOPoint(X, Y + Radius),
                                                   New TORTERIOPoint(X - Radius, Y), New TORTERIOPoint(X, Y - Radius)}
        End Function

        Friend Overrides Function HitTest(p As TORTERIOPoint, tol As Double) As Boolean
            Dim d = M.GetDist2d(p, Me)
            Return If(Filled, d <= Radius + tol, System.Math.Abs(d - Radius) <= tol)
        End Function

        Friend Overrides Sub Paint(g As Graphics, doc As ISHGDocument, pen As Pen, brush As Brush)
            Dim c = doc.ToScreen(Me)
            Dim r = CSng(Radius * doc.ScaleFactor)
            If Filled Then g.FillEllipse(brush, c.X - r, c.Y - r, 2 * r, 2 * r)
            g.DrawEllipse(pen, c.X - r, c.Y - r, 2 * r, 2 * r)
        End Sub

        Friend Overrides Sub SetVertex(i As Integer, p As TORTERIOPoint)
            If i = 0 Then MyBase.SetVertex(i, p) Else Radius = M.GetDist2d(Me, p)
        End Sub
    End Class

    ''' <summary>Text with its lower-left corner at X/Y; CadHeight in drawing units.</summary>
    <Serializable>
    Public Class ISHGText
        Inherits ISHGBase
        Public Property Text As String = ""
        Public Property CadHeight As Double = 2.5

        Public Sub New(x As Double, y As Double, text As String, cadHeight As Double)
            MyBase.New(x, y)
            Me.Text = text
            Me.CadHeight = cadHeight
        End Sub

        Public Overrides ReadOnly Property GraphObjectType As GraphObjectType
            Get
                Return GraphObjectType.CODE_GOTYPE_TEXT
            End Get
        End Property

        Friend Overrides Function Vertices() As List(Of TORTERIOPoint)
            Dim w = System.Math.Max(1, If(Text, "").Length) * CadHeight * 0.6
            Return New List(Of TORTERIOPoint) From {New TORTERIOPoint(X, Y), New TORTERIOPoint(X + w, Y), New TORTERIOPoint(X + w, Y + CadHeight), New TORTERIOPoint(X, Y + CadHeight)}
        End Function

        Friend Overrides Sub Paint(g As Graphics, doc As ISHGDocument, pen As Pen, brush As Brush)
            Dim px = CSng(CadHeight * doc.ScaleFactor)
            If px < 1 OrElse String.IsNullOrEmpty(Text) Then Return
            Dim p = doc.ToScreen(New TORTERIOPoint(X, Y + CadHeight))
            Dim st = g.Save()
            g.TranslateTransform(p.X, p.Y)
            g.RotateTransform(CSng(-doc.Rotation))
            Using f As New Font(FontFamily.GenericSansSerif, px, GraphicsUnit.Pixel), b As New SolidBrush(pen.Color)
                g.DrawString(Text, f, b, 0, 0)
            End Using
            g.Restore(st)
        End Sub
    End Class

    ''' <summary>Picture symbol with its lower-left corner at X/Y. Width/Height in drawing units, times Scale when Scaled.</summary>
    <Serializable>
    Public Class ISHGIcon
        Inherits ISHGBase
        Public Property Image As Image
        Public Property Width As Double
        Public Property Height As Double
        Public Property Scale As Double = 1
        Public Property Scaled As Boolean

        Public Sub New(image As Image, x As Double, y As Double, width As Double, height As Double)
            MyBase.New(x, y)
            Me.Image = image
            Me.Width = width
            Me.Height = height
        End Sub

        Public Overrides ReadOnly Property GraphObjectType As GraphObjectType
            Get
                Return GraphObjectType.CODE_GOTYPE_ICON
            End Get
        End Property

        Friend Overrides Function Vertices() As List(Of TORTERIOPoint)
            Dim f = If(Scaled, Scale, 1), w = Width * f, h = Height * f
            Return New List(Of TORTERIOPoint) From {New TORTERIOPoint(X, Y), New TORTERIOPoint(X + w, Y), New TORTERIOPoint(X + w, Y + h), New TORTERIOPoint(X, Y + h)}
        End Function

        Friend Overrides Sub Paint(g As Graphics, doc As ISHGDocument, pen As Pen, brush As Brush)
            Dim s = Vertices().Select(Function(p) doc.ToScreen(p)).ToArray()
            Dim x0 = s.Min(Function(p) p.X), y0 = s.Min(Function(p) p.Y)
            Dim r As New RectangleF(x0, y0, s.Max(Function(p) p.X) - x0, s.Max(Function(p) p.Y) - y0)
            If Image IsNot Nothing Then g.DrawImage(Image, r)
            If Image Is Nothing OrElse Selected Then g.DrawPolygon(pen, s)
        End Sub
    End Class

    ''' <summary>Instance of a symbol group: Items (in drawing coordinates) placed at BasePoint.</summary>
    <Serializable>
    Public Class ISHGGroupInstance
        Inherits ISHGBase
        Public Property Items As New List(Of ISHGBase)

        Public Sub New(x As Double, y As Double)
            MyBase.New(x, y)
        End Sub

        Public Overrides ReadOnly Property GraphObjectType As GraphObjectType
            Get
                Return GraphObjectType.CODE_GOTYPE_GROUP
            End Get
        End Property

        Public ReadOnly Property BasePoint As TORTERIOPoint
            Get
                Return New TORTERIOPoint(X, Y, Z)
            End Get
        End Property

        Friend Overrides Function Vertices() As List(Of TORTERIOPoint)
            Dim v As New List(Of TORTERIOPoint) From {BasePoint}
            For Each i In Items
                v.AddRange(i.Vertices())
            Next
            Return v
        End Function

        Friend Overrides Function HitTest(p As TORTERIOPoint, tol As Double) As Boolean
            Return M.GetDist2d(p, Me) <= tol OrElse Items.Any(Function(i) i.HitTest(p, tol))
        End Function

        Friend Overrides Sub Paint(g As Graphics, doc As ISHGDocument, pen As Pen, brush As Brush)
            For Each i In Items
                i.Paint(g, doc, pen, brush)
            Next
            Dim c = doc.ToScreen(Me)
            g.DrawLine(pen, c.X - 3, c.Y, c.X + 3, c.Y)
            g.DrawLine(pen, c.X, c.Y - 3, c.X, c.Y + 3)
        End Sub

        Friend Overrides Sub Move(dx As Double, dy As Double)
            MyBase.Move(dx, dy)
            Items.ForEach(Sub(i) i.Move(dx, dy))
        End Sub

        Friend Overrides Sub Rotate(center As TORTERIOPoint, angle As Double)
            MyBase.Rotate(center, angle)
            Items.ForEach(Sub(i) i.Rotate(center, angle))
        End Sub

        Friend Overrides Function Clone() As ISHGBase
            Dim c = DirectCast(MyBase.Clone(), ISHGGroupInstance)
            c.Items = Items.Select(Function(i) i.Clone()).ToList()
            Return c
        End Function
    End Class

End Namespace
