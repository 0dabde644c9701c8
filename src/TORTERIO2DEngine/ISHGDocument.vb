Imports System.Drawing.Drawing2D
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIOCollections
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIO2DEngine.TORTERIOLayers
Imports TORTERIO.TORTERIO2DEngine.TORTERIOIfc
Imports M = TORTERIO.TORTERIO2DEngine.Math.Math

Namespace TORTERIO2DEngine.TORTERIODocuments

    Public Class CommandCommitAbortEventArgs
        Inherits EventArgs
        Public Property Aborted As Boolean
        Public Property CommandObj As Object
        Public Property CommandText As ISHGDocument.DrawCommands
    End Class

    Public Class RequestRedrawEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>
    ''' The 2D overlay document: graph objects on layers, drawn with GDI+ over the plan viewer.
    ''' Drawing coordinates map linearly onto the screen rectangle (SetViewPortCAD/SetViewPortScreen);
    ''' Rotation (degrees, counter-clockwise) turns the drawing around RotationNullPoint.
    ''' </summary>
    Public Class ISHGDocument

        Public Enum BufferImageStateEnum
            use_actual_Koord_draw_without_buffer
            use_actual_Koord_draw_with_Buffer
            AktKoord_outdated_BufferImage_correct
            ForcedRedraw
        End Enum

        Public Enum DrawCommands
            Abort = 1
            Commit
            Symbol
            PolyLine
            Area
            FilledArea
            Text
            Circle
            FilledCircle
            Delete
            Copy
            Move
            Rotate
            GripPointMove
            Mea_PolyLine
            Mea_Area
            Mea_AreaFilled
            Mea_Angle
        End Enum

        Public Enum SelectionModeEnum
            Single_Select = 0
            MultiSelect = 1
        End Enum

        <Flags>
        Public Enum SnapModeEnum
            None = 0
            EndPoint = 1
            MidPoint = 2
            Center = 4
        End Enum

        Public Delegate Sub CommandCommitAbortEventHandler(sender As Object, e As CommandCommitAbortEventArgs)
        Public Delegate Sub DisplayScaleChanged(sender As Object, e As EventArgs)
        Public Delegate Sub RequestRedrawEventHandler(sender As Object, e As RequestRedrawEventArgs)
        Public Delegate Sub SelectionChanged(sender As Object, e As UICuesEventArgs)

        Private Const PickTolerance As Integer = 4, SnapTolerance As Integer = 8, GripSize As Integer = 6

        Public ReadOnly Property GraphObjects As New TORTERIOHashArrayList
        Public ReadOnly Property SelectedObjects As New TORTERIOHashArrayList
        Public ReadOnly Property LayerManager As TORTERIOLayerManager

        Public Property Graph As Graphics
        Public Property BufGfx As BufferedGraphics
        Public Property UseBuffer As Boolean
        Public Property BufferImageState As BufferImageStateEnum
        Public Property Suspended As Boolean
        Public Property IsPrinting As Boolean
        Public Property ControlWndHandle As IntPtr
        Public Property MainWndHandle As IntPtr
        Public Property DisableCorrection As Boolean
        Public Property GraphEditmode As Boolean
        Public Property SelectionMode As SelectionModeEnum
        Public Property SnapMode As SnapModeEnum
        Public Property ClipRect As TORTERIOPoint()
        Public Property Rotation As Double
        Public Property RotationNullPointCalc As TORTERIOPoint
        Public Property IfcViewer As IIfcViewer
        Public Property SelectedGripPoint As ISHGGripPoint

        Public ReadOnly Property CMDActive As Boolean
        Public ReadOnly Property CMDActiveObject As ISHGBase
        ''' <summary>Last started command as its number ("" before the first one).</summary>
        Public ReadOnly Property CMDLast As String = ""
        Public ReadOnly Property CMDLastArgs As Object
        ''' <summary>State line of the running command (prompt or measured value).</summary>
        Public ReadOnly Property ActiveText As String = ""

        Private pScr0 As New PointF(0, 0), pScr1 As New PointF(1, 1)
        Private pCad0 As New TORTERIOPoint(0, 0), pCad1 As New TORTERIOPoint(1, 1)
        Private pDisplayScaleSet As Double, pLastScale As Double
        Private pCmd As DrawCommands
        Private ReadOnly pCmdPts As New List(Of TORTERIOPoint)
        Private pMouse As TORTERIOPoint
        Private pResult As ISHGBase, pResultText As String = ""
        Private pHover As ISHGBase
        Private WithEvents pToolTipTimer As New System.Windows.Forms.Timer
        Private pNameCounter As Integer
        Private pSelTrans As Integer, pSelPending As Boolean
        Private pBound As Control
        Private ReadOnly pRedraw As New List(Of RequestRedrawEventHandler)
        Private pToolTip As EventHandler
        Private pCommitAbort As CommandCommitAbortEventHandler
        Private pSelChanged As SelectionChanged
        Private ReadOnly pHandlers As New Dictionary(Of String, [Delegate])

        Public Sub New()
            LayerManager = New TORTERIOLayerManager(Me)
        End Sub

#Region "Objects"
        ''' <summary>Adds obj on the named layer (else its LayerName, else the current layer); nameless objects get a generated Name.</summary>
        Public Sub AddGraphObject(obj As ISHGBase, Optional layerName As String = Nothing)
            obj.Document = Me
            obj.pSelected = False
            Dim l = If(LayerManager.GetLayer(If(layerName, obj.LayerName)), LayerManager.CurrentLayer)
            obj.Layer = l
            If String.IsNullOrEmpty(obj.Name) Then
                Do
                    pNameCounter += 1
                    obj.Name = "G" & pNameCounter
                Loop While GraphObjects.ContainsKey(obj.Name)
            End If
            GraphObjects.Add(obj, If(GraphObjects.ContainsKey(obj.Name), Nothing, obj.Name))
        End Sub

        Public Sub RemoveGraphObject(obj As ISHGBase)
            If obj.Selected Then DeselectObject(obj)
            GraphObjects.Remove(CObj(obj))
            RequestRedraw()
        End Sub

        ''' <summary>Objects whose runtime type is exactly t.</summary>
        Public Function GetGraphElementsByType(t As Type, Optional onlySelectable As Boolean = False) As ArrayList
            Return New ArrayList(Objects().Where(Function(o) o.GetType() Is t AndAlso (Not onlySelectable OrElse IsSelectable(o))).ToArray())
        End Function

        ''' <summary>Objects under a screen point (unrotated view), topmost first; tolerance in pixels (-1 = default).</summary>
        Public Function GetGraphElementsByPoint(point As PointF, g As Graphics, onlySelectable As Boolean, onlyFirst As Boolean,
                                                includeFrozen As Boolean, tolerance As Integer) As ArrayList
            Dim hits = HitObjects(TransformPointCAD(point), If(tolerance < 0, PickTolerance, tolerance), onlySelectable, includeFrozen)
            Return New ArrayList(If(onlyFirst, hits.Take(1), hits).ToArray())
        End Function

        Private Function Objects() As IEnumerable(Of ISHGBase)
            Return GraphObjects.Cast(Of ISHGBase)()
        End Function

        Private Shared Function IsVisible(o As ISHGBase) As Boolean
            Return o.Layer Is Nothing OrElse Not o.Layer.Frozen
        End Function

        Private Shared Function IsSelectable(o As ISHGBase) As Boolean
            Return o.Layer Is Nothing OrElse (Not o.Layer.Frozen AndAlso o.Layer.SelectAble)
        End Function

        Private Shared Function Order(o As ISHGBase) As Integer
            Return If(o.Layer Is Nothing, 0, o.Layer.DrawOrder)
        End Function

        Private Function HitObjects(p As TORTERIOPoint, tolPx As Integer, onlySelectable As Boolean, Optional includeFrozen As Boolean = False) As List(Of ISHGBase)
            Dim tol = tolPx / ScaleFactor
            Return Objects().Where(Function(o) (includeFrozen OrElse IsVisible(o)) AndAlso (Not onlySelectable OrElse IsSelectable(o)) AndAlso o.HitTest(p, tol)) _
                            .OrderBy(Function(o) Order(o)).ToList()
        End Function
#End Region

#Region "View transform"
        Public Sub SetViewPortScreen(p0 As PointF, p1 As PointF)
            pScr0 = p0
            pScr1 = p1
            CheckDisplayScale()
        End Sub

        ''' <summary>Drawing extent shown: lower-left and upper-right corner.</summary>
        Public Sub SetViewPortCAD(lowerLeft As TORTERIOPoint, upperRight As TORTERIOPoint)
            pCad0 = New TORTERIOPoint(lowerLeft.X, lowerLeft.Y)
            pCad1 = New TORTERIOPoint(upperRight.X, upperRight.Y)
            CheckDisplayScale()
        End Sub

        Public Function GetViewPortCad() As TORTERIOPoint()
            Return {New TORTERIOPoint(pCad0.X, pCad0.Y), New TORTERIOPoint(pCad1.X, pCad1.Y)}
        End Function

        Private Function Span(s As Double, c As Double) As Double
            Return If(c = 0 OrElse s = 0, 1, s / c)
        End Function

        ''' <summary>Screen pixels per drawing unit.</summary>
        Friend ReadOnly Property ScaleFactor As Double
            Get
                Return System.Math.Abs(Span(pScr1.X - pScr0.X, pCad1.X - pCad0.X))
            End Get
        End Property

        Private Function PlainMatrix() As Matrix3
            Dim sx = Span(pScr1.X - pScr0.X, pCad1.X - pCad0.X), sy = Span(pScr1.Y - pScr0.Y, pCad1.Y - pCad0.Y)
            Return New Matrix3(sx, 0, pScr0.X - pCad0.X * sx, 0, -sy, pScr1.Y + pCad0.Y * sy)
        End Function

        Private Function PivotCAD() As TORTERIOPoint
            Return TransformPointCAD(RotationNullPoint)
        End Function

        ''' <summary>Screen point the drawing turns around: the calculated one, else the clip centre, else the view centre.</summary>
        Public Property RotationNullPoint As TORTERIOPoint
            Get
                If RotationNullPointCalc IsNot Nothing Then Return RotationNullPointCalc
                If ClipRect IsNot Nothing AndAlso ClipRect.Length = 2 AndAlso ClipRect(0) IsNot Nothing AndAlso ClipRect(1) IsNot Nothing Then
                    Return New TORTERIOPoint((ClipRect(0).X + ClipRect(1).X) / 2, (ClipRect(0).Y + ClipRect(1).Y) / 2)
                End If
                Return New TORTERIOPoint((pScr0.X + pScr1.X) / 2, (pScr0.Y + pScr1.Y) / 2)
            End Get
            Set(value As TORTERIOPoint)
                RotationNullPointCalc = value
            End Set
        End Property

        ''' <summary>Drawing -> screen, without rotation.</summary>
        Public Function TransformPoint(p As TORTERIOPoint) As PointF
            Return PlainMatrix().Transform(p).ToPointF
        End Function

        ''' <summary>Screen -> drawing, without rotation.</summary>
        Public Function TransformPointCAD(p As PointF) As TORTERIOPoint
            Return PlainMatrix().Inverse().Transform(TORTERIOPoint.FromPointF(p))
        End Function

        Public Function TransformPointCAD(p As TORTERIOPoint) As TORTERIOPoint
            Return PlainMatrix().Inverse().Transform(p)
        End Function

        ''' <summary>Screen -> drawing, undoing the rotation.</summary>
        Public Function TransformPointCAD_WithRotation(p As PointF) As TORTERIOPoint
            Return M.RotateVector(PivotCAD(), TransformPointCAD(p), -Rotation)
        End Function

        Public Function TransformPointCAD_WithRotation(p As TORTERIOPoint) As TORTERIOPoint
            Return TransformPointCAD_WithRotation(p.ToPointF)
        End Function

        Public Function TransformPointCAD_WithRotation(pts As PointF()) As TORTERIOPoint()
            Return pts.Select(Function(p) TransformPointCAD_WithRotation(p)).ToArray()
        End Function

        Public Function RotatePoint(center As TORTERIOPoint, p As TORTERIOPoint, angle As Double) As TORTERIOPoint
            Return M.RotateVector(center, p, angle)
        End Function

        ''' <summary>Drawing -> screen including the rotation (what Draw uses).</summary>
        Friend Function ToScreen(p As TORTERIOPoint) As PointF
            If Rotation = 0 Then Return TransformPoint(p)
            Return TransformPoint(M.RotateVector(PivotCAD(), p, Rotation))
        End Function

        ''' <summary>Scale number n of "1:n", taking drawing units as millimetres on a 96 dpi screen; a set value holds until the view scale reaches it again.</summary>
        Public Property DisplayScale As Double
            Get
                Return If(pDisplayScaleSet > 0, pDisplayScaleSet, ViewScale())
            End Get
            Set(value As Double)
                pDisplayScaleSet = If(System.Math.Abs(value - ViewScale()) < 0.000001 * System.Math.Max(1, value), 0, value)
                CheckDisplayScale()
            End Set
        End Property

        Private Function ViewScale() As Double
            Return 96 / 25.4 / ScaleFactor
        End Function

        Private Sub CheckDisplayScale()
            Dim s = DisplayScale
            If s = pLastScale Then Return
            pLastScale = s
            For Each h In pHandlers.Values.OfType(Of DisplayScaleChanged).ToList()
                h(Me, EventArgs.Empty)
            Next
        End Sub
#End Region

#Region "Selection"
        Public Sub BeginSelectTransaction()
            pSelTrans += 1
        End Sub

        Public Sub EndSelectTransaction()
            pSelTrans = System.Math.Max(0, pSelTrans - 1)
            If pSelTrans = 0 AndAlso pSelPending Then RaiseSelectionChanged()
        End Sub

        Public Sub DeselectObjects()
            Dim hadResult As Boolean = pResult IsNot Nothing
            pResult = Nothing
            If SelectedObjects.Count = 0 Then
                If hadResult Then RequestRedraw()
                Return
            End If
            For Each o As ISHGBase In SelectedObjects
                o.pSelected = False
            Next
            SelectedObjects.Clear()
            RaiseSelectionChanged()
        End Sub

        Friend Sub SelectObject(o As ISHGBase, multi As Boolean)
            BeginSelectTransaction()
            If Not multi AndAlso SelectionMode = SelectionModeEnum.Single_Select Then
                For Each s In SelectedObjects.Cast(Of ISHGBase).Where(Function(x) x IsNot o).ToList()
                    DeselectObject(s)
                Next
            End If
            If Not o.Selected Then
                o.pSelected = True
                SelectedObjects.Add(o, If(SelectedObjects.ContainsKey(o.Name), Nothing, o.Name))
                pSelPending = True
            End If
            EndSelectTransaction()
        End Sub

        Friend Sub DeselectObject(o As ISHGBase)
            If Not o.Selected Then Return
            o.pSelected = False
            SelectedObjects.Remove(CObj(o))
            RaiseSelectionChanged()
        End Sub

        Private Sub RaiseSelectionChanged()
            If pSelTrans > 0 Then
                pSelPending = True
                Return
            End If
            pSelPending = False
            Dim e As New UICuesEventArgs(UICues.Changed)
            pSelChanged?.Invoke(Me, e)
            For Each h In pHandlers.Values.OfType(Of SelectionChanged).ToList()
                h(Me, e)
            Next
        End Sub

        ''' <summary>Click in drawing coordinates (rotation undone): feeds a running command, grabs a grip (edit mode) or selects.</summary>
        Public Sub MouseClick(p As TORTERIOPoint, e As MouseEventArgs, Optional deselect As Boolean = False)
            If CMDActive Then
                FeedPoint(Snap(p))
                Return
            End If
            If GraphEditmode Then
                Dim tol = GripSize / ScaleFactor
                For Each o In SelectedObjects.Cast(Of ISHGBase).Where(Function(x) Not x.IsReadonly)
                    Dim v = o.Vertices()
                    For i = 0 To v.Count - 1
                        If M.GetDist2d(p, v(i)) <= tol Then
                            SelectedGripPoint = New ISHGGripPoint(o, i, v(i))
                            ExcecuteCmd(DrawCommands.GripPointMove, SelectedGripPoint)
                            Return
                        End If
                    Next
                Next
            End If
            Dim hit = HitObjects(p, PickTolerance, True).FirstOrDefault()
            BeginSelectTransaction()
            If hit Is Nothing Then
                If Not deselect AndAlso SelectionMode = SelectionModeEnum.Single_Select Then DeselectObjects()
            ElseIf deselect OrElse (SelectionMode = SelectionModeEnum.MultiSelect AndAlso hit.Selected) Then
                DeselectObject(hit)
            Else
                SelectObject(hit, False)
            End If
            EndSelectTransaction()
        End Sub

        ''' <summary>Selects (or deselects) the objects lying completely inside the polygon pts (drawing coordinates).</summary>
        Public Sub MouseSelectRectangle(pts As TORTERIOPoint(), Optional deselect As Boolean = False)
            Dim poly = pts.ToList()
            Dim inside = Objects().Where(Function(o) IsSelectable(o) AndAlso o.Vertices().Count > 0 AndAlso
                                              o.Vertices().All(Function(v) M.PointInArea(v, poly))).ToList()
            BeginSelectTransaction()
            If deselect Then
                inside.ForEach(Sub(o) DeselectObject(o))
            Else
                If SelectionMode = SelectionModeEnum.Single_Select Then DeselectObjects()
                inside.ForEach(Sub(o) SelectObject(o, True))
            End If
            EndSelectTransaction()
        End Sub

        ''' <summary>Adds the selectable polylines touching base (within tolerance, drawing units) to the selection.</summary>
        Public Sub SelectNeighborElements(Optional base As ISHGBase = Nothing, Optional tolerance As Double = 5.0)
            If base Is Nothing Then base = SelectedObjects.Cast(Of ISHGBase).FirstOrDefault()
            Dim pl = TryCast(base, ISHGPolyLine)
            If pl Is Nothing Then Return
            BeginSelectTransaction()
            For Each o In Objects().OfType(Of ISHGPolyLine).Where(Function(x) x IsNot pl AndAlso IsSelectable(x)).ToList()
                If o.Points.Any(Function(v) NearOutline(v, pl, tolerance)) OrElse pl.Points.Any(Function(v) NearOutline(v, o, tolerance)) Then SelectObject(o, True)
            Next
            EndSelectTransaction()
        End Sub

        Private Shared Function NearOutline(p As TORTERIOPoint, pl As ISHGPolyLine, tol As Double) As Boolean
            Dim n = If(pl.Closed, pl.Points.Count, pl.Points.Count - 1)
            For i = 0 To n - 1
                If M.DistToSegment(p, pl.Points(i), pl.Points((i + 1) Mod pl.Points.Count)) <= tol Then Return True
            Next
            Return False
        End Function

        ''' <summary>Mouse position (screen, rotation undone): follows a running command; the tool tip request for the hovered object follows once the mouse rests there for ELDATIAView.Quickinfo.Delay ms.</summary>
        Public Function MouseMove(p As PointF, e As MouseEventArgs, g As Graphics) As Boolean
            Dim c = TransformPointCAD(p)
            If CMDActive Then
                pMouse = Snap(c)
                UpdateActiveText()
            End If
            Dim hit = HitObjects(c, PickTolerance, True).FirstOrDefault()
            pHover = hit
            pToolTipTimer.Stop()
            If hit IsNot Nothing AndAlso pToolTip IsNot Nothing Then
                pToolTipTimer.Interval = System.Math.Max(1, PropertyService.Get(Of Integer)("ELDATIAView.Quickinfo.Delay", 800))
                pToolTipTimer.Start()
            End If
            Return hit IsNot Nothing
        End Function

        Private Sub pToolTipTimer_Tick(sender As Object, e As EventArgs) Handles pToolTipTimer.Tick
            pToolTipTimer.Stop()
            If pHover IsNot Nothing Then pToolTip?.Invoke(pHover, EventArgs.Empty)
        End Sub

        Private Function Snap(p As TORTERIOPoint) As TORTERIOPoint
            If SnapMode = SnapModeEnum.None Then Return p
            Dim cands As New List(Of TORTERIOPoint)
            For Each o In Objects().Where(AddressOf IsVisible)
                Dim v = o.Vertices()
                If SnapMode.HasFlag(SnapModeEnum.EndPoint) Then cands.AddRange(v)
                If SnapMode.HasFlag(SnapModeEnum.MidPoint) AndAlso TypeOf o Is ISHGPolyLine Then
                    For i = 1 To v.Count - 1
                        cands.Add(New TORTERIOPoint((v(i - 1).X + v(i).X) / 2, (v(i - 1).Y + v(i).Y) / 2))
                    Next
                End If
                If SnapMode.HasFlag(SnapModeEnum.Center) Then cands.Add(If(TypeOf o Is ISHGPolyLine, DirectCast(o, ISHGPolyLine).GetAnnPnt(), New TORTERIOPoint(o.X, o.Y)))
            Next
            Dim best = cands.OrderBy(Function(q) M.GetDist2d(p, q)).FirstOrDefault()
            Return If(best IsNot Nothing AndAlso M.GetDist2d(p, best) * ScaleFactor <= SnapTolerance, New TORTERIOPoint(best.X, best.Y), p)
        End Function
#End Region

#Region "Commands"
        ''' <summary>Starts a draw/modify/measure command, or ends the running one (Commit, Abort).</summary>
        Public Sub ExcecuteCmd(cmd As DrawCommands, Optional arg As Object = Nothing)
            If cmd = DrawCommands.Commit OrElse cmd = DrawCommands.Abort Then
                FinishCmd(cmd = DrawCommands.Abort)
                Return
            End If
            If CMDActive Then FinishCmd(True)
            pResult = Nothing
            _CMDLast = CInt(cmd).ToString()
            _CMDLastArgs = arg
            pCmd = cmd
            pCmdPts.Clear()
            _CMDActiveObject = Nothing
            _CMDActive = True
            If cmd = DrawCommands.GripPointMove Then SelectedGripPoint = TryCast(arg, ISHGGripPoint)
            If cmd = DrawCommands.Rotate AndAlso TypeOf arg Is TORTERIOPoint Then pCmdPts.Add(DirectCast(arg, TORTERIOPoint))
            If (cmd = DrawCommands.Move OrElse cmd = DrawCommands.Copy OrElse cmd = DrawCommands.Rotate) AndAlso SelectedObjects.Count = 0 Then
                FinishCmd(True)
                Return
            End If
            UpdateActiveText()
            RequestRedraw()
        End Sub

        Public Sub ExcecuteCmd(cmd As String, Optional arg As Object = Nothing)
            ExcecuteCmd(CType(CInt(cmd), DrawCommands), arg)
        End Sub

        Private Sub FeedPoint(p As TORTERIOPoint)
            pCmdPts.Add(p)
            pMouse = p
            Dim n = pCmdPts.Count
            Select Case pCmd
                Case DrawCommands.Symbol
                    Dim img = TryCast(CMDLastArgs, Image)
                    Dim w = If(img Is Nothing, 16, img.Width) / ScaleFactor, h = If(img Is Nothing, 16, img.Height) / ScaleFactor
                    _CMDActiveObject = New ISHGIcon(img, p.X - w / 2, p.Y - h / 2, w, h)
                    AddGraphObject(CMDActiveObject)
                    FinishCmd(False)
                Case DrawCommands.Text
                    _CMDActiveObject = New ISHGText(p.X, p.Y, "", 2.5)
                    AddGraphObject(CMDActiveObject)
                    FinishCmd(False)
                Case DrawCommands.Circle, DrawCommands.FilledCircle
                    If n = 1 Then
                        _CMDActiveObject = New ISHGCircle(p.X, p.Y, 0, pCmd = DrawCommands.FilledCircle)
                    Else
                        DirectCast(CMDActiveObject, ISHGCircle).Radius = M.GetDist2d(pCmdPts(0), p)
                        AddGraphObject(CMDActiveObject)
                        FinishCmd(False)
                    End If
                Case DrawCommands.PolyLine, DrawCommands.Area, DrawCommands.FilledArea, DrawCommands.Mea_PolyLine, DrawCommands.Mea_Area, DrawCommands.Mea_AreaFilled, DrawCommands.Mea_Angle
                    If CMDActiveObject Is Nothing Then
                        Dim closed = pCmd <> DrawCommands.PolyLine AndAlso pCmd <> DrawCommands.Mea_PolyLine AndAlso pCmd <> DrawCommands.Mea_Angle
                        _CMDActiveObject = New ISHGPolyLine({}, closed, pCmd = DrawCommands.FilledArea OrElse pCmd = DrawCommands.Mea_AreaFilled) With {.X = p.X, .Y = p.Y}
                    End If
                    DirectCast(CMDActiveObject, ISHGPolyLine).Points.Add(p)
                    If pCmd = DrawCommands.Mea_Angle AndAlso n = 3 Then FinishCmd(False)
                Case DrawCommands.Delete
                    Dim hit = HitObjects(p, PickTolerance, True).FirstOrDefault()
                    If hit IsNot Nothing Then
                        If hit.Selected Then DeselectObject(hit) Else SelectObject(hit, True)
                    End If
                Case DrawCommands.Move, DrawCommands.Copy
                    If n = 2 Then
                        Dim dx = p.X - pCmdPts(0).X, dy = p.Y - pCmdPts(0).Y
                        BeginSelectTransaction()
                        For Each o In SelectedObjects.Cast(Of ISHGBase).ToList()
                            If pCmd = DrawCommands.Move Then
                                If Not o.IsReadonly Then o.Move(dx, dy)
                            Else
                                Dim c = o.Clone()
                                c.Move(dx, dy)
                                AddGraphObject(c, o.LayerName)
                                DeselectObject(o)
                                SelectObject(c, True)
                                _CMDActiveObject = c
                            End If
                        Next
                        EndSelectTransaction()
                        FinishCmd(False)
                    End If
                Case DrawCommands.Rotate
                    If n = 1 Then pCmdPts.Insert(0, New TORTERIOPoint(SelectedObjects(0).X, SelectedObjects(0).Y))
                    If pCmdPts.Count >= 2 Then
                        Dim a = M.AngleFromXAxis(pCmdPts(0), pCmdPts(pCmdPts.Count - 1))
                        For Each o In SelectedObjects.Cast(Of ISHGBase).Where(Function(x) Not x.IsReadonly)
                            o.Rotate(pCmdPts(0), a)
                        Next
                        FinishCmd(False)
                    End If
                Case DrawCommands.GripPointMove
                    If SelectedGripPoint IsNot Nothing Then
                        SelectedGripPoint.Owner.SetVertex(SelectedGripPoint.Index, p)
                        _CMDActiveObject = SelectedGripPoint.Owner
                    End If
                    FinishCmd(False)
            End Select
            UpdateActiveText()
            RequestRedraw()
        End Sub

        Private Sub FinishCmd(aborted As Boolean)
            If Not CMDActive Then Return
            Dim obj = CMDActiveObject
            Dim pl = TryCast(obj, ISHGPolyLine)
            If Not aborted Then
                Select Case pCmd
                    Case DrawCommands.PolyLine, DrawCommands.Area, DrawCommands.FilledArea
                        If pl Is Nothing OrElse pl.Points.Count < If(pl.Closed, 3, 2) Then aborted = True Else AddGraphObject(pl)
                    Case DrawCommands.Mea_PolyLine, DrawCommands.Mea_Area, DrawCommands.Mea_AreaFilled, DrawCommands.Mea_Angle
                        If pl Is Nothing Then
                            aborted = True
                        Else
                            pMouse = Nothing
                            UpdateActiveText()
                            pResult = pl
                            pResultText = ActiveText
                        End If
                    Case DrawCommands.Delete
                        For Each o In SelectedObjects.Cast(Of ISHGBase).Where(Function(x) Not x.IsReadonly AndAlso (x.Layer Is Nothing OrElse Not x.Layer.Locked)).ToList()
                            RemoveGraphObject(o)
                        Next
                    Case DrawCommands.Symbol, DrawCommands.Text, DrawCommands.Circle, DrawCommands.FilledCircle, DrawCommands.Copy
                        aborted = obj Is Nothing OrElse Not GraphObjects.Contains(obj)
                    Case DrawCommands.Move, DrawCommands.Rotate
                        aborted = pCmdPts.Count < 2
                    Case DrawCommands.GripPointMove
                        aborted = obj Is Nothing
                End Select
            End If
            Dim cmd = pCmd
            _CMDActive = False
            _CMDActiveObject = Nothing
            _ActiveText = ""
            SelectedGripPoint = Nothing
            pCmdPts.Clear()
            pMouse = Nothing
            pCommitAbort?.Invoke(Me, New CommandCommitAbortEventArgs With {.Aborted = aborted, .CommandObj = obj, .CommandText = cmd})
            RequestRedraw()
        End Sub

        Private Sub UpdateActiveText()
            If Not CMDActive Then Return
            Dim pts = pCmdPts.ToList()
            If pMouse IsNot Nothing AndAlso (pts.Count = 0 OrElse pts.Last() IsNot pMouse) Then pts.Add(pMouse)
            Dim t As String
            Select Case pCmd
                Case DrawCommands.Mea_PolyLine
                    t = "Länge: " & New ISHGPolyLine(pts, False, False).Perimeter.ToString("0.###")
                Case DrawCommands.Mea_Area, DrawCommands.Mea_AreaFilled
                    Dim a As New ISHGPolyLine(pts, True, False)
                    t = "Fläche: " & a.Area.ToString("0.###") & "  Umfang: " & a.Perimeter.ToString("0.###")
                Case DrawCommands.Mea_Angle
                    t = If(pts.Count < 3, "Winkel: Schenkel, Scheitel, Schenkel wählen",
                           "Winkel: " & AngleBetween(pts(0), pts(1), pts(2)).ToString("0.##") & "°")
                Case DrawCommands.Circle, DrawCommands.FilledCircle
                    t = If(pts.Count < 2, "Mittelpunkt wählen", "Radius: " & M.GetDist2d(pts(0), pts(1)).ToString("0.###"))
                Case DrawCommands.Move, DrawCommands.Copy
                    t = If(pCmdPts.Count = 0, "Basispunkt wählen", "Zielpunkt wählen")
                Case DrawCommands.Rotate
                    t = "Drehwinkel wählen"
                Case DrawCommands.Delete
                    t = "Objekte wählen, Bestätigen löscht"
                Case Else
                    t = "Punkt wählen"
            End Select
            _ActiveText = t
        End Sub

        Private Shared Function AngleBetween(a As TORTERIOPoint, vertex As TORTERIOPoint, b As TORTERIOPoint) As Double
            Dim d = System.Math.Abs(M.AngleFromXAxis(vertex, a) - M.AngleFromXAxis(vertex, b)) Mod 360
            Return If(d > 180, 360 - d, d)
        End Function
#End Region

#Region "Drawing"
        ''' <summary>Paints the overlay onto Graph (or, without Graph, into BufGfx and renders it). Both arguments only select the target for callers: everything is painted.</summary>
        Public Sub Draw(Optional redraw As Boolean = True, Optional direct As Boolean = False)
            Dim g = Graph
            Dim viaBuffer = g Is Nothing AndAlso BufGfx IsNot Nothing
            If viaBuffer Then g = BufGfx.Graphics
            If g Is Nothing Then Return
            ' A forced redraw is done with this draw: the next request repaints the viewer under the overlay again.
            If BufferImageState = BufferImageStateEnum.ForcedRedraw Then BufferImageState = BufferImageStateEnum.AktKoord_outdated_BufferImage_correct
            Dim st = g.Save()
            Try
                If ClipRect IsNot Nothing AndAlso ClipRect.Length = 2 AndAlso ClipRect(0) IsNot Nothing AndAlso ClipRect(1) IsNot Nothing Then
                    g.SetClip(RectangleF.FromLTRB(CSng(System.Math.Min(ClipRect(0).X, ClipRect(1).X)), CSng(System.Math.Min(ClipRect(0).Y, ClipRect(1).Y)),
                                                  CSng(System.Math.Max(ClipRect(0).X, ClipRect(1).X)), CSng(System.Math.Max(ClipRect(0).Y, ClipRect(1).Y))), CombineMode.Intersect)
                End If
                g.SmoothingMode = SmoothingMode.AntiAlias
                For Each o In Objects().Where(Function(x) IsVisible(x) AndAlso (Not IsPrinting OrElse x.Layer Is Nothing OrElse x.Layer.PrintAble)) _
                                       .OrderByDescending(Function(x) Order(x)).ToList()
                    PaintObject(g, o, o.Selected, False)
                Next
                If GraphEditmode Then
                    For Each o As ISHGBase In SelectedObjects
                        For Each v In o.Vertices()
                            Dim s = ToScreen(v)
                            g.FillRectangle(Brushes.Blue, s.X - GripSize / 2.0F, s.Y - GripSize / 2.0F, GripSize, GripSize)
                        Next
                    Next
                End If
                If pResult IsNot Nothing Then PaintObject(g, pResult, False, True, pResultText)
                If CMDActive Then
                    If CMDActiveObject IsNot Nothing AndAlso Not GraphObjects.Contains(CMDActiveObject) Then PaintObject(g, CMDActiveObject, False, True)
                    If pMouse IsNot Nothing AndAlso pCmdPts.Count > 0 Then
                        Using pen As New Pen(Color.OrangeRed, 1) With {.DashStyle = DashStyle.Dash}
                            g.DrawLine(pen, ToScreen(pCmdPts.Last()), ToScreen(pMouse))
                        End Using
                    End If
                    If pMouse IsNot Nothing Then DrawLabel(g, ActiveText, ToScreen(pMouse))
                End If
            Finally
                g.Restore(st)
            End Try
            If viaBuffer Then BufGfx.Render()
        End Sub

        Private Sub PaintObject(g As Graphics, o As ISHGBase, highlight As Boolean, temporary As Boolean, Optional label As String = Nothing)
            Dim l = If(o.Layer?.Effective, New TORTERIOLayer(""))
            Dim col = If(o.Color.IsEmpty, l.Color, o.Color)
            If temporary Then col = Color.OrangeRed
            If highlight Then col = Color.Red
            Dim fillA = If(highlight, TORTERIOLayer.SelectAlpha, l.Alpha)
            Using pen As New Pen(Color.FromArgb(If(l.OutLineFullAlpha OrElse highlight OrElse temporary, 255, l.Alpha), col), l.LineWidth + If(highlight, 2, 0)),
                  br As New SolidBrush(Color.FromArgb(If(temporary, fillA \ 2, CInt(fillA)), col))
                If temporary Then pen.DashStyle = DashStyle.Dash
                o.Paint(g, Me, pen, br)
            End Using
            If label IsNot Nothing Then
                Dim pl = TryCast(o, ISHGPolyLine)
                DrawLabel(g, label, ToScreen(If(pl IsNot Nothing, pl.GetAnnPnt(), o)))
            End If
        End Sub

        Private Shared Sub DrawLabel(g As Graphics, text As String, at As PointF)
            If String.IsNullOrEmpty(text) Then Return
            Using f As New Font(FontFamily.GenericSansSerif, 9)
                Dim sz = g.MeasureString(text, f)
                Dim r As New RectangleF(at.X + 12, at.Y + 12, sz.Width, sz.Height)
                g.FillRectangle(Brushes.LightYellow, r)
                g.DrawRectangle(Pens.Gray, r.X, r.Y, r.Width, r.Height)
                g.DrawString(text, f, Brushes.Black, r.Location)
            End Using
        End Sub

        ''' <summary>Asks the bound viewer to draw again.</summary>
        Public Sub ForceRedraw()
            RequestRedraw()
        End Sub

        Private Sub RequestRedraw()
            If Suspended Then Return
            For Each h In pRedraw.ToList()
                h(Me, New RequestRedrawEventArgs)
            Next
        End Sub

        ''' <summary>Visible forms (other than the main window) covering the bound viewer control, as "name 'caption' bounds".</summary>
        Public Function GetOverlappingWindows(mainWindowHandle As IntPtr) As List(Of String)
            Dim res As New List(Of String)
            If pBound Is Nothing OrElse pBound.IsDisposed Then Return res
            Dim area = pBound.RectangleToScreen(pBound.ClientRectangle)
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                Dim r As Rectangle = If(f.Parent Is Nothing, f.Bounds, f.Parent.RectangleToScreen(f.Bounds))
                If f.Visible AndAlso f.IsHandleCreated AndAlso f.Handle <> mainWindowHandle AndAlso Not f.Contains(pBound) AndAlso r.IntersectsWith(area) Then
                    res.Add(String.Format("{0} '{1}' {2}", f.Name, f.Text, r))
                End If
            Next
            Return res
        End Function
#End Region

#Region "Event wiring"
        Public Sub SetBoundControl(ctrl As Control)
            pBound = ctrl
        End Sub

        Public Sub AddRequestRedrawHandler(handler As RequestRedrawEventHandler)
            If Not pRedraw.Contains(handler) Then pRedraw.Add(handler)
        End Sub

        Public Sub SetToolTipRequestEventHandler(handler As EventHandler)
            pToolTip = handler
        End Sub

        Public Sub SetCommandCommitAbortEventHandler(handler As CommandCommitAbortEventHandler)
            pCommitAbort = handler
        End Sub

        Public Sub SetSelectionChangedEventhandler(handler As SelectionChanged)
            pSelChanged = handler
        End Sub

        ''' <summary>Registers a DisplayScaleChanged or SelectionChanged handler under a key (same key replaces).</summary>
        Public Sub AddEventHandler(key As String, handler As [Delegate])
            pHandlers(key) = handler
        End Sub
#End Region

    End Class

End Namespace
