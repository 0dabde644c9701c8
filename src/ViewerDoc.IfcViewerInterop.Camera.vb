' Bridges the 2D drawing document and the 3D xBIM viewer for camera placement, room lookup and
' element colouring. A graph object's containing room is found either through its ZU_RAUM_ID field
' or by a point-in-polygon test against room outlines, and that room's bounding box gives an eye
' height. Camera positions in document coordinates go through the inverse world matrix and then
' the model's placement transform before reaching the viewer. When the viewport camera moves,
' CameraChanged can snap it to the nearest known camera point, using the shared m_CurrentCamera,
' m_SnapToCameraPoints and m_SyncSelection state.
Imports Ionic.Zip
Imports System.Windows.Forms
Imports System.Xml.Serialization
Imports WeifenLuo.WinFormsUI.Docking

Imports TORTERIO.XMLStructure
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGlobal
Imports TORTERIO.TORTERIO2DEngine.Interfaces
Imports TORTERIO.TORTERIO2DEngine.TORTERIOIfc
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIO2DEngine.Math


Imports System.Collections.Generic
Imports System.Windows

Imports Xbim.Ifc2x3
Imports Xbim.Ifc4
Imports Xbim.Ifc4.Interfaces

Imports Xbim.Presentation
Imports Xbim.Common.Geometry

Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent


    Partial Private Class IfcViewerInterop
        Implements TORTERIOIfc.IIfcViewer

        ''' <summary>
        ''' Returns the IFC element of the room containing base, or Nothing when no candidate room
        ''' resolves to an IFC element.
        ''' </summary>
        Private Function GetContainingIFCRoom(base As TORTERIOGraphObjects.ISHGBase) As TORTERIOIfc.TORTERIOIfcElement
            Dim roomIfc As TORTERIOIfcElement = Nothing
            Dim rawRoom = CType(base.AttachedObjects, XmlStructure.TORTERIOGraphNode)

            Dim baseRoomGraph As TORTERIOGraphObjects.ISHGBase = Nothing

            ' A room linked by its ZU_RAUM_ID field to a graph object with GewerkID 49 and a
            ' matching ELDATIAId takes precedence over the geometric search below.
            If rawRoom IsNot Nothing AndAlso rawRoom.ThemeFieldValColl IsNot Nothing AndAlso rawRoom.ThemeFieldValColl.ContainsKey("ZU_RAUM_ID") Then
                Dim roomId = rawRoom.ThemeFieldValColl("ZU_RAUM_ID")

                ' Only the first graph object with GewerkID 49 and the same ELDATIAId is taken;
                ' later duplicates are ignored.
                If roomId <> String.Empty Then
                    For Each go As TORTERIOGraphObjects.ISHGBase In base.Document.GraphObjects
                        If go.GewerkID = 49 AndAlso go.ELDATIAId = roomId Then
                            baseRoomGraph = go
                            Exit For
                        End If
                    Next
                End If
            End If

            ' The geometric search runs only when no room was found by ID. Every GewerkID 49 or
            ' 10003 object is cast to a polyline, so a non-polyline with those IDs throws here.
            If baseRoomGraph Is Nothing Then
                For Each go As TORTERIOGraphObjects.ISHGBase In base.Document.GraphObjects
                    If go.GewerkID = 49 OrElse go.GewerkID = 10003 Then
                        If TORTERIO.TORTERIO2DEngine.Math.Math.PointInArea(base, CType(go, TORTERIOGraphObjects.ISHGPolyLine).Points) Then
                            baseRoomGraph = go
                            roomIfc = GetIfcElementFromGraphObject(baseRoomGraph)
                            ' The first containing room that has an IFC element wins. A containing
                            ' room without one stays in baseRoomGraph and the search goes on, so
                            ' after the loop it holds the last such room.
                            If roomIfc IsNot Nothing Then
                                Return roomIfc
                            End If
                        End If
                    End If
                Next
            End If

            If baseRoomGraph IsNot Nothing Then roomIfc = GetIfcElementFromGraphObject(baseRoomGraph)

            Return roomIfc
        End Function

        ''' <summary>
        ''' Returns 0.0 for a Nothing room. Otherwise headHeight is taken as metres and converted to
        ''' model units before being added to the box's Location.Z. For example, with a unit scale
        ''' of 0.001 (millimetres) the default 1.8 adds 1800 to the floor height.
        ''' </summary>
        Private Function IFCRoomZPos(roomIFCElement As TORTERIOIfcElement, Optional headHeight As Double = 1.8) As Double
            Dim result As Double = 0.0
            If roomIFCElement IsNot Nothing Then
                Dim rect = GetBoundingBox(roomIFCElement)

                Dim scale = GetProjectUnitScale()

                Dim headHeightAddition = headHeight
                result = rect.Location.Z + (headHeightAddition / scale)
            End If
            Return result
        End Function
        ''' <summary>
        ''' The bounding box of the element's geometry in the viewer's model placement.
        ''' </summary>
        Private Function GetBoundingBox(element As TORTERIOIfcElement) As Object
            ' Uses the same placement transform that SetCameraPosition applies, so heights derived
            ' from this box are in the viewer's coordinates.
            Dim modelPosition = m_Viewer.DrawingControl3DInstance.ModelPositions(m_Viewer.Model.Model)
            Return WpfMeshGeometry3D.GetGeometry(element.IfcXBimElement, modelPosition.Transform, Nothing).GetBounds()
        End Function

        Public Event ViewportCameraChanged As EventHandler Implements TORTERIOIfc.IIfcViewer.ViewportCameraChanged


        Private Sub SetCurrentCamera(camera As TORTERIOGraphObjects.ISHGBase)
            m_CurrentCamera = camera
        End Sub

        Public Sub ToggleSnapToCamera() Implements TORTERIOIfc.IIfcViewer.ToggleSnapToCamera
            m_SnapToCameraPoints = Not m_SnapToCameraPoints
        End Sub

        ''' <summary>
        ''' Does nothing unless both snapping and selection sync are on.
        ''' </summary>
        Public Sub CameraChanged(sender As Object, e As EventArgs) Handles Me.ViewportCameraChanged
            If Not m_SnapToCameraPoints OrElse Not m_SyncSelection Then
                Exit Sub
            End If

            Dim camPosition = m_Viewer.Camera.Position
            Dim camPoint = New TORTERIOPoint(camPosition.X, camPosition.Y, camPosition.Z)


            ' Only the horizontal distance from the last snapped camera counts. The view must move
            ' beyond m_SnapFromRadius before a new snap is considered, which stops it being pulled
            ' back at once.
            Dim distanceFromLast = TORTERIO.TORTERIO2DEngine.Math.Math.GetDist2d(camPoint, CType(m_CurrentCamera, TORTERIOPoint))
            If Not distanceFromLast > m_SnapFromRadius Then
                Exit Sub
            End If

            Dim closestCam = getClosestCamera(camPoint, m_SnapToRadius)

            ' Jumping to the camera that is already current is skipped.
            If closestCam IsNot Nothing AndAlso CType(closestCam, TORTERIOPoint) <> CType(m_CurrentCamera, TORTERIOPoint) Then
                SetCameraPosition(closestCam)
                m_CurrentCamera = closestCam
            End If
        End Sub

        ''' <summary>
        ''' A Nothing position is ignored. The point first leaves document space through
        ''' WorldMatrixInvXBim and then gets the model's placement in the viewer, in that order.
        ''' Walk mode is switched on after every move.
        ''' </summary>
        Public Sub SetCameraPosition(position As TORTERIOPoint) Implements TORTERIOIfc.IIfcViewer.SetCameraPosition
            If position Is Nothing Then
                Exit Sub
            End If

            Dim pt = WorldMatrixInvXBim.Transform(New XbimPoint3D(position.X, position.Y, position.Z))

            Dim pos3d = New Xbim.Common.Geometry.XbimPoint3D(pt.X, pt.Y, pt.Z)
            Dim result = m_Viewer.DrawingControl3DInstance.ModelPositions(m_Viewer.Model.Model).Transform.Transform(pos3d)

            m_Viewer.SetCameraPosition(New System.Windows.Media.Media3D.Point3D(result.X, result.Y, result.Z))

            SetCameraModeWalk()
        End Sub

        Public Sub SetCameraLookDirection(dir As TORTERIOVector) Implements TORTERIOIfc.IIfcViewer.SetCameraLookDirection
            Dim dir3d As System.Windows.Media.Media3D.Vector3D = New System.Windows.Media.Media3D.Vector3D()
            m_Viewer.SetCameraLookDirection(dir3d)
        End Sub

        Public Sub SetCameraLookDirection(pitch As Double, yaw As Double) Implements TORTERIOIfc.IIfcViewer.SetCameraLookDirection
            Dim v = VectorFromPitchYaw(pitch, yaw)

            m_Viewer.SetCameraLookDirection(v)
        End Sub

        Public Sub SetCameraModeWalk() Implements TORTERIOIfc.IIfcViewer.SetCameraModeWalk
            m_Viewer.SetCameraModeWalk()
        End Sub

        ''' <summary>
        ''' Pitch and yaw are in radians, and the result always has length 1. Pitch 0 and yaw 0 give
        ''' (1, 0, 0); yaw π/2 gives (0, 1, 0); pitch π/2 gives (0, 0, 1) for any yaw.
        ''' </summary>
        Public Function VectorFromPitchYaw(pitch As Double, yaw As Double) As System.Windows.Media.Media3D.Vector3D Implements TORTERIOIfc.IIfcViewer.VectorFromPitchYaw
            Dim v As New System.Windows.Media.Media3D.Vector3D()
            v.X = System.Math.Cos(yaw) * System.Math.Cos(pitch)
            v.Y = System.Math.Sin(yaw) * System.Math.Cos(pitch)
            v.Z = System.Math.Sin(pitch)
            Return v
        End Function

        Public Sub SetCameraModeInspect() Implements TORTERIOIfc.IIfcViewer.SetCameraModeInspect
            m_Viewer.SetCameraModeInspect()
        End Sub

        Public Sub DisableHighlightingColor() Implements TORTERIOIfc.IIfcViewer.DisableHighlightingColor
            ' The colour has alpha 0, so the selection is invisible. m_HighlightColor is left
            ' unchanged so that EnableHighlightingColor can restore it.
            m_Viewer.DrawingControl3DInstance.SelectionColor = System.Windows.Media.Color.FromArgb(0, 0, 0, 0)
        End Sub

        Public Sub EnableHighlightingColor() Implements TORTERIOIfc.IIfcViewer.EnableHighlightingColor
            m_Viewer.DrawingControl3DInstance.SelectionColor = m_HighlightColor
        End Sub

        ''' <summary>
        ''' Stores the colour for later re-enabling and applies it immediately.
        ''' </summary>
        Public Sub SetHighlightingColor(color As System.Windows.Media.Color) Implements TORTERIOIfc.IIfcViewer.SetHighlightingColor
            m_HighlightColor = color
            EnableHighlightingColor()
        End Sub

        Public Sub ColorTest(colors As Dictionary(Of TORTERIOIfcElement, System.Drawing.Color)) Implements TORTERIOIfc.IIfcViewer.ColorTest
            ' Only the dictionary keys are read; each element's xBIM product is passed to
            ' CreateNewStyle.
            For Each pair In colors
                Dim element = pair.Key
                CreateNewStyle(element.IfcXBimElement)
            Next
        End Sub

        Public Sub DyeElement(IFCElement As Xbim.Ifc4.Interfaces.IIfcProduct, color As Drawing.Color) Implements TORTERIOIfc.IIfcViewer.DyeElement

            ' Converts the 0–255 channel bytes to the 0–1 range that XbimColour takes; for
            ' example, R = 128 becomes about 0.502.
            Dim blueWpf = New WpfMaterial(New Xbim.Ifc.XbimColour(color.R / 255.0F, color.G / 255.0F, color.B / 255.0F))

            Dim xbimModelPosition = m_Viewer.DrawingControl3DInstance.ModelPositions(m_Viewer.Model.Model)

            Dim geometrySingle = WpfMeshGeometry3D.GetGeometry(IFCElement,
                                                      xbimModelPosition.Transform,
                                                                       blueWpf)

            Dim singleControl = m_Viewer.DrawingControl3DInstance
            ' Assigning Content replaces what the control shows with this one element's mesh.
            singleControl.Content = geometrySingle
        End Sub

    End Class

End Class
