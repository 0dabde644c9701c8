Imports TORTERIO.TORTERIOGeometrics

Namespace TORTERIO2DEngine

    Public Enum GraphObjectType
        CODE_GOTYPE_POLYLINE
        CODE_GOTYPE_TEXT
        CODE_GOTYPE_ICON
        CODE_GOTYPE_CIRCLE
        CODE_GOTYPE_GROUP
    End Enum

    ''' <summary>Affine 2D transform as a 3x3 matrix (row-major, last row 0 0 1).</summary>
    Public Class Matrix3
        Public M As Double(,) = {{1, 0, 0}, {0, 1, 0}, {0, 0, 1}}

        Public Sub New()
        End Sub

        Public Sub New(a As Double, b As Double, c As Double, d As Double, e As Double, f As Double)
            M = New Double(,) {{a, b, c}, {d, e, f}, {0, 0, 1}}
        End Sub

        Public Shared Function Rotation(degrees As Double) As Matrix3
            Dim r = degrees * System.Math.PI / 180
            Return New Matrix3(System.Math.Cos(r), -System.Math.Sin(r), 0, System.Math.Sin(r), System.Math.Cos(r), 0)
        End Function

        Public Shared Operator *(a As Matrix3, b As Matrix3) As Matrix3
            Dim r As New Matrix3
            For i = 0 To 2
                For j = 0 To 2
                    r.M(i, j) = a.M(i, 0) * b.M(0, j) + a.M(i, 1) * b.M(1, j) + a.M(i, 2) * b.M(2, j)
                Next
            Next
            Return r
        End Operator

        Public Function Inverse() As Matrix3
            Dim det = M(0, 0) * M(1, 1) - M(0, 1) * M(1, 0)
            If det = 0 Then Return New Matrix3
            Dim a = M(1, 1) / det, b = -M(0, 1) / det, d = -M(1, 0) / det, e = M(0, 0) / det
            Return New Matrix3(a, b, -(a * M(0, 2) + b * M(1, 2)), d, e, -(d * M(0, 2) + e * M(1, 2)))
        End Function

        Public Function Transform(p As TORTERIOPoint) As TORTERIOPoint
            Return New TORTERIOPoint(M(0, 0) * p.X + M(0, 1) * p.Y + M(0, 2), M(1, 0) * p.X + M(1, 1) * p.Y + M(1, 2), p.Z)
        End Function
    End Class

    Public Class TORTERIOIfcStyle
        Public Property IfcEntityId As Integer?
        Public Property Name As String
        Public Property Color As Color
        Public Property ColorOverride As Color?

        Public Sub New()
        End Sub

        ''' <summary>Colour parts run from 0 to 1.</summary>
        Public Sub New(entityId As Integer, name As String, r As Single, g As Single, b As Single, a As Single)
            IfcEntityId = entityId
            Me.Name = name
            Color = Color.FromArgb(ToByte(a), ToByte(r), ToByte(g), ToByte(b))
        End Sub

        Private Shared Function ToByte(v As Single) As Integer
            Return CInt(System.Math.Max(0, System.Math.Min(255, v * 255)))
        End Function
    End Class

End Namespace

Namespace TORTERIO2DEngine.Math

    ''' <summary>Plane geometry on drawing points. Angles are in degrees, counter-clockwise.</summary>
    Public Class Math
        Public Shared Function AngleFromXAxis(p1 As TORTERIOPoint, p2 As TORTERIOPoint) As Double
            Return System.Math.Atan2(p2.Y - p1.Y, p2.X - p1.X) * 180 / System.Math.PI
        End Function

        Public Shared Function GetDist2d(p1 As TORTERIOPoint, p2 As TORTERIOPoint) As Double
            Return System.Math.Sqrt((p2.X - p1.X) ^ 2 + (p2.Y - p1.Y) ^ 2)
        End Function

        ''' <summary>Even-odd test of p against the polygon pts.</summary>
        Public Shared Function PointInArea(p As TORTERIOPoint, pts As IList(Of TORTERIOPoint)) As Boolean
            If p Is Nothing OrElse pts Is Nothing OrElse pts.Count < 3 Then Return False
            Dim inside = False
            Dim j = pts.Count - 1
            For i = 0 To pts.Count - 1
                If (pts(i).Y > p.Y) <> (pts(j).Y > p.Y) AndAlso
                   p.X < (pts(j).X - pts(i).X) * (p.Y - pts(i).Y) / (pts(j).Y - pts(i).Y) + pts(i).X Then inside = Not inside
                j = i
            Next
            Return inside
        End Function

        ''' <summary>Turns p around center by angle degrees.</summary>
        Public Shared Function RotateVector(center As TORTERIOPoint, p As TORTERIOPoint, angle As Double) As TORTERIOPoint
            Dim r = angle * System.Math.PI / 180
            Dim dx = p.X - center.X, dy = p.Y - center.Y
            Return New TORTERIOPoint(center.X + dx * System.Math.Cos(r) - dy * System.Math.Sin(r),
                                     center.Y + dx * System.Math.Sin(r) + dy * System.Math.Cos(r), p.Z)
        End Function

        Friend Shared Function DistToSegment(p As TORTERIOPoint, a As TORTERIOPoint, b As TORTERIOPoint) As Double
            Dim l2 = (b.X - a.X) ^ 2 + (b.Y - a.Y) ^ 2
            If l2 = 0 Then Return GetDist2d(p, a)
            Dim t = System.Math.Max(0, System.Math.Min(1, ((p.X - a.X) * (b.X - a.X) + (p.Y - a.Y) * (b.Y - a.Y)) / l2))
            Return GetDist2d(p, New TORTERIOPoint(a.X + t * (b.X - a.X), a.Y + t * (b.Y - a.Y)))
        End Function

        Friend Shared Function PolygonArea(pts As IList(Of TORTERIOPoint)) As Double
            Dim s As Double = 0
            For i = 0 To pts.Count - 1
                Dim n = pts((i + 1) Mod pts.Count)
                s += pts(i).X * n.Y - n.X * pts(i).Y
            Next
            Return System.Math.Abs(s) / 2
        End Function
    End Class

End Namespace

Namespace TORTERIO2DEngine.Win32

    Public Class GDI
        <Runtime.InteropServices.DllImport("gdi32.dll")>
        Private Shared Function SetWindowOrgExNative(hdc As IntPtr, x As Integer, y As Integer, ByRef prev As Point) As Boolean
        End Function

        ''' <summary>Moves the window origin of a device context (Windows GDI; a no-op where gdi32 is missing).</summary>
        Public Shared Sub SetWindowOrgEx(hdc As IntPtr, x As Integer, y As Integer, ByRef prev As Point)
            Try
                SetWindowOrgExNative(hdc, x, y, prev)
            Catch ex As Exception When TypeOf ex Is DllNotFoundException OrElse TypeOf ex Is EntryPointNotFoundException
            End Try
        End Sub
    End Class

    ''' <summary>Enhanced-metafile helpers working on the EMF record stream.</summary>
    Public Class EMFHelper
        Private Const EMR_BITBLT As Integer = 76
        Private Const WHITENESS As Integer = &HFF0062
        Private Const PATCOPY As Integer = &HF00021

        ''' <summary>Drops the blits that paint the whole picture area (the white sheet), so the plan can be laid over other content.</summary>
        Public Shared Function ClearWhiteBackgroundFromMetaImage(emf As Byte(), area As RectangleF, refHdc As IntPtr) As Byte()
            Dim nBytes = BitConverter.ToInt32(emf, 48)
            Dim outp As New IO.MemoryStream
            Dim removed = 0, removedBytes = 0, pos = 0
            While pos + 8 <= nBytes
                Dim type = BitConverter.ToInt32(emf, pos), size = BitConverter.ToInt32(emf, pos + 4)
                If size < 8 Then Exit While
                Dim drop = False
                If type = EMR_BITBLT AndAlso size >= 44 Then
                    Dim rop = BitConverter.ToInt32(emf, pos + 40)
                    drop = (rop = WHITENESS OrElse rop = PATCOPY) AndAlso
                           BitConverter.ToInt32(emf, pos + 32) >= area.Width * 0.9 AndAlso BitConverter.ToInt32(emf, pos + 36) >= area.Height * 0.9
                End If
                If drop Then
                    removed += 1
                    removedBytes += size
                Else
                    outp.Write(emf, pos, size)
                End If
                pos += size
            End While
            Dim res = outp.ToArray()
            BitConverter.GetBytes(nBytes - removedBytes).CopyTo(res, 48)
            BitConverter.GetBytes(BitConverter.ToInt32(emf, 52) - removed).CopyTo(res, 52)
            Return res
        End Function

        ''' <summary>Records meta into a new EMF of the given size, placed at offset. Needs GDI+ metafile recording (not in Mono's libgdiplus).</summary>
        Public Shared Function DrawToNewMetaimage(meta As Imaging.Metafile, area As Rectangle, offset As Point) As Byte()
            Using bmp As New Bitmap(1, 1), ref = Graphics.FromImage(bmp)
                Dim hdc = ref.GetHdc()
                Try
                    Using ms As New IO.MemoryStream
                        Using mf As New Imaging.Metafile(ms, hdc, area, Imaging.MetafileFrameUnit.Pixel, Imaging.EmfType.EmfOnly)
                            Using g = Graphics.FromImage(mf)
                                g.DrawImage(meta, New Rectangle(offset.X, offset.Y, area.Width, area.Height))
                            End Using
                        End Using
                        Return ms.ToArray()
                    End Using
                Finally
                    ref.ReleaseHdc(hdc)
                End Try
            End Using
        End Function
    End Class

End Namespace

Namespace TORTERIO2DEngine.TORTERIOIfc

    Public Class TORTERIOIfcElement
        Public Property ELDATIAId As String = ""
        Public Property GlobalId As String = ""
        Public Property HID As String = ""
        Public Property IfcClass As String = ""
        Public Property IfcXBimElement As Object
        Public Property PlacementParent As TORTERIOIfcElement
        Public Property PlacementChildren As List(Of TORTERIOIfcElement)
    End Class

    ''' <summary>What the document and the viewer window need from the IFC (3D) viewer.</summary>
    Public Interface IIfcViewer
        Event ModelLoaded As EventHandler
        Event SelectionChanged As EventHandler
        Event ViewportCameraChanged As EventHandler
        Property ShowSpaces As Boolean
        Property SyncSelection As Boolean
        Property GlobalAlphaOverride As Single
        Property WorldMatrix As Matrix3
        Property InvertedWorldMatrix As Matrix3
        Property CameraPosition As TORTERIOPoint
        Property CameraDirection As TORTERIOVector
        ReadOnly Property Elements As Dictionary(Of String, TORTERIOIfcElement)
        ReadOnly Property ElementsByEntityLabel As Dictionary(Of Integer, TORTERIOIfcElement)
        ReadOnly Property SelectedElements As List(Of TORTERIOIfcElement)
        ReadOnly Property IfcStyles As List(Of TORTERIOIfcStyle)
        ReadOnly Property ElementIfcStyles As Dictionary(Of Integer, TORTERIOIfcStyle)
        ReadOnly Property IfcClassTypes As Dictionary(Of String, Type)
        ReadOnly Property IfcClassStyles As Dictionary(Of String, TORTERIOIfcStyle)
        ReadOnly Property ExcludedIfcClasses As List(Of Type)
        Function GetCadPosition(element As TORTERIOIfcElement) As TORTERIOPoint
        Function GetIfcElementFromGraphObject(base As TORTERIOGraphObjects.ISHGBase) As Object
        Function GetPlacementParent(element As TORTERIOIfcElement) As TORTERIOIfcElement
        Function VectorFromPitchYaw(pitch As Double, yaw As Double) As System.Windows.Media.Media3D.Vector3D
        Sub ColorTest(colors As Dictionary(Of TORTERIOIfcElement, Color))
        Sub DeselectElements()
        Sub DisableHighlightingColor()
        Sub DyeElement(IFCElement As Xbim.Ifc4.Interfaces.IIfcProduct, color As Color)
        Sub EnableHighlightingColor()
        Sub HideElement(element As TORTERIOIfcElement)
        Sub HideElement(element As TORTERIOIfcElement, refreshViewer As Boolean)
        Sub HideElements(elements As List(Of TORTERIOIfcElement))
        Sub RaiseModelLoadedEvent()
        Sub RaiseSelectionChangedEvent()
        Sub RefreshModelView()
        Sub SelectElement(element As TORTERIOIfcElement, zoomOnElement As Boolean)
        Sub SelectIfcElementFromGraphObject(base As TORTERIOGraphObjects.ISHGBase)
        Sub SetCameraLookDirection(dir As TORTERIOVector)
        Sub SetCameraLookDirection(pitch As Double, yaw As Double)
        Sub SetCameraModeInspect()
        Sub SetCameraModeWalk()
        Sub SetCameraPosition(position As TORTERIOPoint)
        Sub SetHighlightingColor(color As System.Windows.Media.Color)
        Sub ToggleSnapToCamera()
        Sub UnHideAllElements()
        Sub UnHideElement(element As TORTERIOIfcElement)
        Sub UnHideElement(element As TORTERIOIfcElement, refreshViewer As Boolean)
        Sub UnHideElements(elements As List(Of TORTERIOIfcElement))
    End Interface

End Namespace
