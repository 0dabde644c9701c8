Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

''' <summary>The 2D engine through ISHGDocument, as the viewer calls it (view ports set, points in drawing units).</summary>
Public Class LibraryEngineTests

  Private m_Last As CommandCommitAbortEventArgs

  Private Function NewDoc() As ISHGDocument
    Dim d As New ISHGDocument
    d.SetViewPortScreen(New PointF(0, 0), New PointF(1000, 500))
    d.SetViewPortCAD(New TORTERIOPoint(0, 0), New TORTERIOPoint(200, 100))
    d.LayerManager.AddLayer("Walls")
    d.LayerManager.AddLayer("Rooms", "Walls")
    d.SetCommandCommitAbortEventHandler(Sub(s, e) m_Last = e)
    Return d
  End Function

  Private Shared Function Square(x As Double, y As Double, size As Double, name As String) As ISHGPolyLine
    Return New ISHGPolyLine({New TORTERIOPoint(x, y), New TORTERIOPoint(x + size, y), New TORTERIOPoint(x + size, y + size), New TORTERIOPoint(x, y + size)}, True, True) With {.Name = name}
  End Function

  Private Shared Sub Click(d As ISHGDocument, ParamArray pts As Double())
    For i = 0 To pts.Length - 1 Step 2
      d.MouseClick(New TORTERIOPoint(pts(i), pts(i + 1)), Nothing)
    Next
  End Sub

  <Fact>
  Public Sub RectangleSelectsWhatLiesInsideExceptOnLayersSwitchedOff()
    Dim d = NewDoc()
    Dim room = Square(10, 10, 20, "R1")
    d.AddGraphObject(room, "Rooms")
    d.AddGraphObject(New ISHGPolyLine({New TORTERIOPoint(100, 50), New TORTERIOPoint(150, 50)}, False, False) With {.Name = "W1"}, "Walls")
    Dim changes = 0
    d.SetSelectionChangedEventhandler(Sub(s, e) changes += 1)
    Dim rect = {New TORTERIOPoint(0, 0), New TORTERIOPoint(50, 0), New TORTERIOPoint(50, 50), New TORTERIOPoint(0, 50)}
    d.MouseSelectRectangle(rect, False)
    Assert.Equal(1, d.SelectedObjects.Count)
    Assert.True(room.Selected)
    Assert.Equal(1, changes)
    d.MouseSelectRectangle(rect, True)
    Assert.Equal(0, d.SelectedObjects.Count)
    d.LayerManager.GetLayer("Rooms").Frozen = True
    d.MouseSelectRectangle(rect, False)
    d.MouseClick(New TORTERIOPoint(20, 20), New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
    Assert.Equal(0, d.SelectedObjects.Count)
  End Sub

  <Fact>
  Public Sub PolylineDrawnThroughACommandIsAddedOnCommitAndNotOnAbort()
    Dim d = NewDoc()
    d.ExcecuteCmd(ISHGDocument.DrawCommands.PolyLine)
    Click(d, 0, 0, 3, 4, 3, 10)
    Assert.True(d.CMDActive)
    d.ExcecuteCmd(ISHGDocument.DrawCommands.Commit)
    Assert.False(d.CMDActive)
    Assert.False(m_Last.Aborted)
    Assert.True(d.GraphObjects.Contains(m_Last.CommandObj))
    Assert.Equal(11.0, CType(m_Last.CommandObj, ISHGPolyLine).Perimeter, 6)
    Dim count = d.GraphObjects.Count
    d.ExcecuteCmd(d.CMDLast, d.CMDLastArgs)
    Click(d, 0, 0, 5, 5)
    d.ExcecuteCmd(ISHGDocument.DrawCommands.Abort)
    Assert.True(m_Last.Aborted)
    Assert.Equal(count, d.GraphObjects.Count)
  End Sub

  <Fact>
  Public Sub LengthAndAreaAreMeasuredWithoutAddingObjects()
    Dim d = NewDoc()
    d.ExcecuteCmd(ISHGDocument.DrawCommands.Mea_PolyLine)
    Click(d, 0, 0, 6, 8, 6, 20)
    Assert.Equal("Länge: 22", d.ActiveText)
    d.ExcecuteCmd(ISHGDocument.DrawCommands.Commit)
    Assert.Equal(22.0, CType(m_Last.CommandObj, ISHGPolyLine).Perimeter, 6)
    d.ExcecuteCmd(ISHGDocument.DrawCommands.Mea_Area)
    Click(d, 0, 0, 4, 0, 4, 5)
    d.ExcecuteCmd(ISHGDocument.DrawCommands.Commit)
    Assert.False(m_Last.Aborted)
    Assert.Equal(10.0, CType(m_Last.CommandObj, ISHGPolyLine).Area, 6)
    Assert.Equal(0, d.GraphObjects.Count)
  End Sub

  ''' <summary>With the drawing rotated, a click where an element is drawn maps back onto it (Draw and TransformPointCAD_WithRotation agree).</summary>
  <Fact>
  Public Sub RotatedDrawingAndScreenToDrawingCoordinatesAgree()
    Dim d = NewDoc()
    Dim room = Square(10, 10, 20, "R1")
    d.AddGraphObject(room, "Rooms")
    d.RotationNullPoint = TORTERIOPoint.FromPointF(d.TransformPoint(New TORTERIOPoint(50, 50)))
    d.Rotation = 90
    Using bmp As New Bitmap(1000, 500), g = Graphics.FromImage(bmp)
      g.Clear(Color.White)
      d.Graph = g
      d.Draw(True)
      Dim xs As New List(Of Integer), ys As New List(Of Integer)
      For x = 0 To bmp.Width - 1 Step 2
        For y = 0 To bmp.Height - 1 Step 2
          If bmp.GetPixel(x, y).ToArgb() <> Color.White.ToArgb() Then xs.Add(x) : ys.Add(y)
        Next
      Next
      Assert.NotEmpty(xs)
      Dim centre As New PointF(CSng(xs.Average()), CSng(ys.Average()))
      Dim unrotated = d.TransformPoint(New TORTERIOPoint(20, 20))
      Assert.True(Math.Abs(centre.X - unrotated.X) + Math.Abs(centre.Y - unrotated.Y) > 50, "drawn rotated")
      Dim back = d.TransformPointCAD_WithRotation(centre)
      Assert.Equal(20.0, back.X, 0)
      Assert.Equal(20.0, back.Y, 0)
      d.MouseClick(back, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
      Assert.True(room.Selected)
    End Using
  End Sub

End Class
