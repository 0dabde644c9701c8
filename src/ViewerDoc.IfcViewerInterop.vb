' Maps the plug-in's IIfcViewer interface onto an Xbim WPF viewer and onto the 2D plan document
' held by XMLStructure. Hide and unhide calls edit the drawing control's HiddenInstances and
' ExcludedTypes lists, then reload the model with the camera kept where it is. The batch versions
' edit every element first and reload once. Selection runs both ways: picking a model element
' raises SelectionChanged and, when sync is on, zooms the plan; picking a plan object finds its
' model element and moves the 3D selection or camera. m_IgnoreSyncSelection stays true during the
' plan-to-model path so the resulting event does not zoom the plan again.
Imports System.ComponentModel
Imports System.Environment
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Media3D
Imports Ionic.Zip
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.Math
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.Cef
Imports TORTERIO.PlugInLib
Imports WeifenLuo.WinFormsUI.Docking
Imports Xbim
Imports Xbim.Common
Imports Xbim.Common.Geometry
Imports Xbim.Ifc
Imports Xbim.Ifc.ViewModels
Imports Xbim.Ifc4.Interfaces
Imports Xbim.Presentation
Imports Xbim.Presentation.LayerStyling
Imports Xbim.Viewer

Partial Public Class ViewerDoc
    Inherits DockContent

#Region "IfcViewerInterop"
    Partial Private Class IfcViewerInterop
        Implements TORTERIO2DEngine.TORTERIOIfc.IIfcViewer

        Public Property ShowSpaces As Boolean Implements TORTERIOIfc.IIfcViewer.ShowSpaces
            Get
                Dim spaceType As Type = GetType(Xbim.Ifc4.ProductExtension.IfcSpace)
                Return m_Viewer.DrawingControl3DInstance.ExcludedTypes.Contains(spaceType)
            End Get
            Set(value As Boolean)
                ' Both the Ifc4 and the Ifc2x3 space classes are handled, so spaces are shown or
                ' hidden whichever schema the loaded model uses. The getter checks only the Ifc4
                ' type.
                Dim type1 = GetType(Xbim.Ifc4.ProductExtension.IfcSpace)
                Dim type2 = GetType(Xbim.Ifc2x3.ProductExtension.IfcSpace)
                Select Case value
                    Case True
                        m_Viewer.DrawingControl3DInstance.ExcludedTypes.Remove(type1)
                        m_Viewer.DrawingControl3DInstance.ExcludedTypes.Remove(type2)
                    Case False
                        ' Each type is added only when absent, so turning spaces off twice leaves
                        ' a single entry per type. Remove on a missing type simply returns False.
                        If Not m_Viewer.DrawingControl3DInstance.ExcludedTypes.Contains(type1) Then m_Viewer.DrawingControl3DInstance.ExcludedTypes.Add(type1)
                        If Not m_Viewer.DrawingControl3DInstance.ExcludedTypes.Contains(type2) Then m_Viewer.DrawingControl3DInstance.ExcludedTypes.Add(type2)
                End Select

                ' Editing ExcludedTypes alone does not change the scene. The reload applies it,
                ' and ViewPreserveCameraPosition keeps the user's view.
                m_Viewer.DrawingControl3DInstance.ReloadModel(DrawingControl3D.ModelRefreshOptions.ViewPreserveCameraPosition)
            End Set
        End Property

        Public Property SyncSelection As Boolean Implements TORTERIOIfc.IIfcViewer.SyncSelection
            Get
                ' RaiseSelectionChangedEvent and SelectIfcElementFromGraphObject read this flag;
                ' when it is False, neither view follows the other.
                Return m_SyncSelection
            End Get
            Set(ByVal value As Boolean)
                m_SyncSelection = value
            End Set
        End Property

        Public Property GlobalAlphaOverride As Single Implements TORTERIOIfc.IIfcViewer.GlobalAlphaOverride
            Get
                ' The value is only stored here. It reaches the styler when RefreshModelView runs,
                ' so setting it has no visible effect until then.
                Return m_GlobalAlphaOverride
            End Get
            Set(ByVal value As Single)
                m_GlobalAlphaOverride = value
            End Set
        End Property

        Public Property WorldMatrix() As TORTERIO2DEngine.Matrix3 Implements TORTERIOIfc.IIfcViewer.WorldMatrix
            Get
                Return m_WorldMatrix
            End Get
            Set(ByVal value As TORTERIO2DEngine.Matrix3)
                m_WorldMatrix = value
            End Set
        End Property

        Public Property InvertedWorldMatrix As TORTERIO2DEngine.Matrix3 Implements TORTERIOIfc.IIfcViewer.InvertedWorldMatrix
            Get
                Return m_InvertedWorldMatrix
            End Get
            Set(ByVal value As TORTERIO2DEngine.Matrix3)
                m_InvertedWorldMatrix = value
            End Set
        End Property

        Public Property WorldMatrixXBim As XbimMatrix3D
            Get
                Return _WorldMatrixXBim
            End Get
            Set(value As XbimMatrix3D)
                _WorldMatrixXBim = value
            End Set
        End Property

        Public Property WorldMatrixInvXBim As XbimMatrix3D
            Get
                Return _WorldMatrixInvXBim
            End Get
            Set(value As XbimMatrix3D)
                _WorldMatrixInvXBim = value
            End Set
        End Property


        Public Property CameraPosition As TORTERIO.TORTERIOGeometrics.TORTERIOPoint Implements TORTERIOIfc.IIfcViewer.CameraPosition

        Public Property CameraDirection As TORTERIO.TORTERIOGeometrics.TORTERIOVector Implements TORTERIOIfc.IIfcViewer.CameraDirection

        Public ReadOnly Property IfcStyles() As List(Of TORTERIO2DEngine.TORTERIOIfcStyle) Implements TORTERIOIfc.IIfcViewer.IfcStyles
            Get
                ' The field itself is returned, so callers edit the same list the colour callbacks
                ' use; the same holds for the dictionaries below.
                Return m_IfcStyles
            End Get
        End Property

        Public ReadOnly Property ElementIfcStyles() As Dictionary(Of Integer, TORTERIO2DEngine.TORTERIOIfcStyle) Implements TORTERIOIfc.IIfcViewer.ElementIfcStyles
            Get
                Return m_ElementIfcStyles
            End Get
        End Property

        Public ReadOnly Property IfcClassTypes() As Dictionary(Of String, Type) Implements TORTERIOIfc.IIfcViewer.IfcClassTypes
            Get
                Return m_IfcClassTypes
            End Get
        End Property

        Public ReadOnly Property IfcClassStyles() As Dictionary(Of String, TORTERIO2DEngine.TORTERIOIfcStyle) Implements TORTERIOIfc.IIfcViewer.IfcClassStyles
            Get
                Return m_IfcClassStyles
            End Get
        End Property

        Public ReadOnly Property ExcludedIfcClasses() As List(Of Type) Implements TORTERIOIfc.IIfcViewer.ExcludedIfcClasses
            Get
                ' This is the drawing control's own ExcludedTypes list, the one ShowSpaces edits,
                ' so changes here also appear only after a reload.
                Return Me.IfcViewer.DrawingControl3DInstance.ExcludedTypes
            End Get
        End Property

        ''' <summary>
        ''' ModelLoaded fires only through RaiseModelLoadedEvent, so the code that loads a model
        ''' must call that method itself.
        ''' </summary>
        Public Event ModelLoaded As EventHandler Implements TORTERIOIfc.IIfcViewer.ModelLoaded
        Public Event SelectionChanged As EventHandler Implements TORTERIOIfc.IIfcViewer.SelectionChanged


        Private Function GetIfcProject() As TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement
            ' Linear scan that returns the first element whose IfcClass is "IfcProject", or
            ' Nothing when the element map has none.
            For Each el In m_Elements.Values
                If el.IfcClass = "IfcProject" Then
                    Return el
                End If
            Next

            Return Nothing
        End Function

        Private Function GetProjectUnitScale() As Double
            Dim ifcProject = GetIfcProject()
            ' Without a project element there are no units to read, so positions are left unscaled
            ' (factor 1).
            If ifcProject Is Nothing Then
                Return 1
            End If

            ' This DirectCast throws if the element tagged IfcProject does not wrap an
            ' IIfcProject.
            Dim units As IItemSet(Of IIfcUnit) = DirectCast(ifcProject.IfcXBimElement, IIfcProject).UnitsInContext.Units
            ' Only an SI unit with UnitType LENGTHUNIT counts. Its Power value is returned as it
            ' stands, and the first match wins. Conversion-based or derived units are skipped, so
            ' a model with only those also yields 1.
            For Each unit As IIfcUnit In units
                If TypeOf unit Is IIfcSIUnit Then
                    Dim siUnit = DirectCast(unit, IIfcSIUnit)
                    If siUnit.UnitType = IfcUnitEnum.LENGTHUNIT Then
                        Return siUnit.Power
                    End If
                End If
            Next

            Return 1
        End Function

        Public Function GetCadPosition(element As TORTERIO.TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement) As TORTERIO.TORTERIOGeometrics.TORTERIOPoint Implements TORTERIOIfc.IIfcViewer.GetCadPosition
            Dim pos As TORTERIOGeometrics.TORTERIOPoint = Nothing

            ' The ?. check means a Nothing element, or one without an Xbim entity, returns Nothing
            ' instead of throwing.
            If element?.IfcXBimElement IsNot Nothing Then
                Dim productElement As IIfcProduct = DirectCast(element.IfcXBimElement, IIfcProduct)
                ' A fresh TransformGraph holding just this product resolves its full placement
                ' chain into a world matrix. The graph is rebuilt on every call and not cached.
                Dim transformGraph As New Xbim.ModelGeometry.Scene.TransformGraph(productElement.Model)
                transformGraph.AddProduct(productElement)

                Dim elementTransform As XbimMatrix3D = transformGraph(productElement).WorldMatrix()
                ' Transforming the origin through the world matrix yields the element's placement
                ' origin in world coordinates. For example, a translation of (2, 3, 0) with scale
                ' 1 gives the point (2, 3, 0).
                Dim translation As XbimPoint3D = elementTransform.Transform(New XbimPoint3D(0, 0, 0))

                Dim scaleFactor As Double = GetProjectUnitScale()

                pos = New TORTERIO.TORTERIOGeometrics.TORTERIOPoint(translation.X * scaleFactor, translation.Y * scaleFactor, translation.Z * scaleFactor)
            End If

            Return pos
        End Function

        Public Function GetPlacementParent(element As TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement) As TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement Implements TORTERIOIfc.IIfcViewer.GetPlacementParent
            Dim elementPositions As New Dictionary(Of IIfcProduct, TORTERIOGeometrics.TORTERIOPoint)

            ' Accessing element.IfcXBimElement throws when element is Nothing. A non-product
            ' entity, or a placement that is not local, returns Nothing.
            If TypeOf element.IfcXBimElement Is IIfcProduct Then
                Dim p As IIfcProduct = DirectCast(element.IfcXBimElement, IIfcProduct)

                If p.ObjectPlacement IsNot Nothing AndAlso TypeOf p.ObjectPlacement Is IIfcLocalPlacement Then
                    Dim localPlacement As IIfcLocalPlacement = DirectCast(p.ObjectPlacement, IIfcLocalPlacement)

                    If localPlacement.PlacementRelTo IsNot Nothing AndAlso localPlacement.PlacementRelTo.PlacesObject IsNot Nothing AndAlso localPlacement.PlacementRelTo.PlacesObject.Count > 0 Then
                        ' Only the first product placed by the parent placement is used. It is
                        ' returned only if it is in m_Elements, whose key is the GlobalId string.
                        Dim parentElement As IIfcProduct = localPlacement.PlacementRelTo.PlacesObject(0)

                        If parentElement.GlobalId.Value IsNot Nothing Then
                            Dim parentId As String = parentElement.GlobalId.Value.ToString
                            If m_Elements.ContainsKey(parentId) Then
                                Return m_Elements(parentId)
                            End If
                        End If
                    End If
                End If
            End If

            Return Nothing
        End Function

        Public Sub HideElements(elements As List(Of TORTERIOIfc.TORTERIOIfcElement)) Implements TORTERIOIfc.IIfcViewer.HideElements
            ' A Nothing list makes the comparison Nothing, which If treats as False, so Nothing or
            ' an empty list does nothing and skips the reload.
            If elements?.Count > 0 Then
                For Each element In elements
                    ' Passing False defers the reload so that n elements cost one reload instead
                    ' of n.
                    HideElement(element, False)
                Next

                m_Viewer.DrawingControl3DInstance.ReloadModel(DrawingControl3D.ModelRefreshOptions.ViewPreserveCameraPosition)
            End If
        End Sub

        Public Sub HideElement(element As TORTERIOIfc.TORTERIOIfcElement) Implements TORTERIOIfc.IIfcViewer.HideElement
            HideElement(element, True)
        End Sub

        Public Sub HideElement(element As TORTERIOIfc.TORTERIOIfcElement, refreshViewer As Boolean) Implements TORTERIOIfc.IIfcViewer.HideElement
            Dim drawCtrl = m_Viewer.DrawingControl3DInstance

            ' A hidden element must not stay selected. Clearing the viewer selection through
            ' SelectElement also raises SelectionChanged.
            If SelectedElements.Contains(element) Then
                SelectedElements.Remove(element)
                SelectElement(Nothing, False)
            End If

            ' UnHideAllElements sets this list to Nothing, so it is created again on demand here.
            If drawCtrl.HiddenInstances Is Nothing Then
                drawCtrl.HiddenInstances = New List(Of IPersistEntity)
            End If

            ' If the element itself is already hidden, the storey expansion below is skipped
            ' entirely.
            If drawCtrl.HiddenInstances IsNot Nothing AndAlso Not drawCtrl.HiddenInstances.Contains(element.IfcXBimElement) Then

                ' A storey hides its contents too. These are the children gathered from a spatial
                ' view model of the storey, plus the RelatedElements of every spatial relation
                ' stored under its GlobalId. The AddRange entries are distinct among themselves
                ' only, while the relation entries are checked against the whole list.
                If element.IfcClass = "IfcBuildingStorey" Then
                    Dim storeyVm = New SpatialViewModel(element.IfcXBimElement, Nothing)
                    Dim children As IEnumerable(Of IPersistEntity) = m_Viewer.GetChildrenFromViewModel(storeyVm).Distinct()
                    drawCtrl.HiddenInstances.AddRange(children)

                    If m_IfcSpatialRelObjects.ContainsKey(element.GlobalId) Then
                        For Each relObj In m_IfcSpatialRelObjects(element.GlobalId)
                            children = relObj.RelatedElements
                            For Each ent As IPersistEntity In children
                                If Not drawCtrl.HiddenInstances.Contains(ent) Then
                                    drawCtrl.HiddenInstances.Add(ent)
                                End If
                            Next
                        Next
                    End If
                End If

                If Not drawCtrl.HiddenInstances.Contains(element.IfcXBimElement) Then
                    drawCtrl.HiddenInstances.Add(element.IfcXBimElement)
                End If
            End If

            ' The single-element overload passes True. The batch path passes False and reloads
            ' once at the end.
            If refreshViewer Then
                drawCtrl.ReloadModel(DrawingControl3D.ModelRefreshOptions.ViewPreserveCameraPosition)
            End If
        End Sub

        Public Sub UnHideElements(elements As List(Of TORTERIOIfc.TORTERIOIfcElement)) Implements TORTERIOIfc.IIfcViewer.UnHideElements
            ' Same Nothing and empty handling as HideElements, with one reload after the whole
            ' batch.
            If elements?.Count > 0 Then
                For Each element In elements
                    UnHideElement(element, False)
                Next

                m_Viewer.DrawingControl3DInstance.ReloadModel(DrawingControl3D.ModelRefreshOptions.ViewPreserveCameraPosition)
            End If
        End Sub

        Public Sub UnHideElement(element As TORTERIOIfc.TORTERIOIfcElement) Implements TORTERIOIfc.IIfcViewer.UnHideElement
            UnHideElement(element, True)
        End Sub

        Public Sub UnHideElement(element As TORTERIOIfc.TORTERIOIfcElement, refreshViewer As Boolean) Implements TORTERIOIfc.IIfcViewer.UnHideElement
            Dim drawCtrl = m_Viewer.DrawingControl3DInstance

            ' When nothing was ever hidden, or after UnHideAllElements, there is nothing to
            ' remove, but the reload below still runs if requested.
            If drawCtrl.HiddenInstances IsNot Nothing Then
                ' This mirrors the storey expansion in HideElement, so unhiding a storey also
                ' reveals its children and its spatially related elements. List.Remove ignores
                ' entities that are not in the list.
                If element.IfcClass = "IfcBuildingStorey" Then
                    Dim storeyVm = New SpatialViewModel(element.IfcXBimElement, Nothing)
                    Dim children As IEnumerable(Of IPersistEntity) = m_Viewer.GetChildrenFromViewModel(storeyVm).Distinct()

                    For Each ent In children
                        drawCtrl.HiddenInstances.Remove(ent)
                    Next

                    If m_IfcSpatialRelObjects.ContainsKey(element.GlobalId) Then
                        For Each relObj In m_IfcSpatialRelObjects(element.GlobalId)
                            children = relObj.RelatedElements
                            For Each ent In children
                                drawCtrl.HiddenInstances.Remove(ent)
                            Next
                        Next
                    End If
                End If

                drawCtrl.HiddenInstances.Remove(element.IfcXBimElement)
            End If

            If refreshViewer Then
                drawCtrl.ReloadModel(DrawingControl3D.ModelRefreshOptions.ViewPreserveCameraPosition)
            End If
        End Sub

        Public Sub UnHideAllElements() Implements TORTERIOIfc.IIfcViewer.UnHideAllElements
            Dim drawCtrl = m_Viewer.DrawingControl3DInstance
            ' Dropping the list, rather than clearing it, is what HideElement checks for when it
            ' creates a new one.
            drawCtrl.HiddenInstances = Nothing
            drawCtrl.ReloadModel(DrawingControl3D.ModelRefreshOptions.ViewPreserveCameraPosition)
        End Sub

        Public Sub SelectElement(element As TORTERIOIfc.TORTERIOIfcElement, zoomOnElement As Boolean) Implements TORTERIOIfc.IIfcViewer.SelectElement
            ' Nothing clears the viewer's selection. Zooming happens only for a real element with
            ' zoomOnElement set. SelectionChanged is raised in both cases.
            If element Is Nothing Then
                m_Viewer.SetValue(XbimViewer.SelectedItemProperty, Nothing)
            Else
                m_Viewer.SetValue(XbimViewer.SelectedItemProperty, element.IfcXBimElement)
                If zoomOnElement Then
                    m_Viewer.DrawingControl3DInstance.ZoomSelected()
                End If
            End If

            RaiseSelectionChangedEvent()
        End Sub

        Public Sub DeselectElements() Implements TORTERIOIfc.IIfcViewer.DeselectElements
            ' Unlike SelectElement, this also empties m_SelectedElements, which the plan sync
            ' reads.
            m_Viewer.SetValue(XbimViewer.SelectedItemProperty, Nothing)
            m_SelectedElements.Clear()

            RaiseSelectionChangedEvent()
        End Sub

        Public Sub RefreshModelView() Implements TORTERIOIfc.IIfcViewer.RefreshModelView
            ' Before a viewer or drawing control exists this is a no-op, so it is safe to call
            ' early in startup.
            If IfcViewer Is Nothing OrElse IfcViewer.DrawingControl3DInstance Is Nothing Then
                Return
            End If

            ' The colour callbacks and the alpha override apply only when the default styler is
            ' SurfaceLayerStylerTORTERIO. Any other styler just gets the reload.
            Dim surfaceLayerStyler As SurfaceLayerStylerTORTERIO = TryCast(IfcViewer.DrawingControl3DInstance.DefaultLayerStyler, SurfaceLayerStylerTORTERIO)
            If surfaceLayerStyler IsNot Nothing Then
                ' The callbacks are re-attached on every refresh, so the styler always points at
                ' this instance's style tables before the reload rebuilds the colours.
                surfaceLayerStyler.GetColorForStyleIdCallback = AddressOf GetColorForStyleIdCallback
                surfaceLayerStyler.GetColorForTypeIdCallback = AddressOf GetColorForTypeIdCallback
                surfaceLayerStyler.GetColorShapeInstanceCallback = AddressOf GetColorForShapeInstanceCallback

                surfaceLayerStyler.GlobalAlphaOverride = GlobalAlphaOverride
            End If

            m_Viewer.DrawingControl3DInstance.ReloadModel(DrawingControl3D.ModelRefreshOptions.ViewPreserveCameraPosition)
        End Sub

        Public Sub RaiseModelLoadedEvent() Implements TORTERIOIfc.IIfcViewer.RaiseModelLoadedEvent
            RaiseEvent ModelLoaded(Me, EventArgs.Empty)
        End Sub

        Public Sub RaiseSelectionChangedEvent() Implements TORTERIOIfc.IIfcViewer.RaiseSelectionChangedEvent
            RaiseEvent SelectionChanged(Me, EventArgs.Empty)

            ' The 2D plan is only zoomed when sync is on, when the selection did not itself come
            ' from the plan, and when something is selected. Only the first selected element is
            ' used. The lookup tries ELDATIAId, then HID, then a scan of the plan for a matching
            ' GLOBALID, and stops at the first hit.
            If Me.m_SyncSelection AndAlso Not m_IgnoreSyncSelection AndAlso m_SelectedElements.Count > 0 Then
                ' The lookup uses m_SelectedElements, not the viewer's selected item, so
                ' SelectElement on its own does not change which element is synced.
                Dim selectedElement As TORTERIO.TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement = m_SelectedElements(0)
                If selectedElement.ELDATIAId <> String.Empty Then
                    PlugInLib.PlugInManager.Instance.ZoomOnElement(String.Empty, selectedElement.ELDATIAId, String.Empty, String.Empty)
                    Return
                ElseIf selectedElement.HID <> String.Empty Then
                    PlugInLib.PlugInManager.Instance.ZoomOnElement(String.Empty, String.Empty, selectedElement.HID, String.Empty)
                    Return
                Else
                    For Each Gbase As TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                        ' A plan object whose AttachedObjects is Nothing casts to Nothing and is
                        ' skipped. An attached object of another type makes DirectCast throw.
                        Dim n As TORTERIOGraphNode = DirectCast(Gbase.AttachedObjects, TORTERIOGraphNode)
                        If n IsNot Nothing AndAlso n.ThemeFieldValColl IsNot Nothing AndAlso n.ThemeFieldValColl.ContainsKey("GLOBALID") Then
                            ' The comparison is an ordinary string equality, so case and any
                            ' surrounding spaces in the theme field value must match the GlobalId
                            ' exactly.
                            If n.ThemeFieldValColl("GLOBALID") = selectedElement.GlobalId Then
                                PlugInLib.PlugInManager.Instance.ZoomOnElement(Gbase)
                                Return
                            End If
                        End If
                    Next
                End If
            End If
        End Sub

        ''' <summary>
        ''' This is the reverse lookup from a plan object to a model element. It tries the GLOBALID
        ''' theme field first, then ELDATIAId, then HID, and takes the first element that matches. It
        ''' returns Nothing when none match.
        ''' </summary>
        Public Function GetIfcElementFromGraphObject(base As TORTERIOGraphObjects.ISHGBase) As Object Implements TORTERIOIfc.IIfcViewer.GetIfcElementFromGraphObject
            Dim element As TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement = Nothing

            ' CType throws if AttachedObjects is a non-null object of another type.
            Dim n As TORTERIOGraphNode = CType(base.AttachedObjects, TORTERIOGraphNode)
            If Not n Is Nothing AndAlso Not n.ThemeFieldValColl Is Nothing AndAlso n.ThemeFieldValColl.ContainsKey("GLOBALID") Then
                Dim globalId As String = n.ThemeFieldValColl("GLOBALID")
                If Me.m_Elements.ContainsKey(globalId) Then
                    element = Me.m_Elements(globalId)
                End If
            End If

            If element Is Nothing AndAlso base.ELDATIAId <> String.Empty Then
                ' ELDATIAId and HID are not dictionary keys, so each fallback is a linear scan of
                ' m_Elements.Values that takes the first match in enumeration order.
                For Each el As TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement In m_Elements.Values
                    If el.ELDATIAId = base.ELDATIAId Then
                        element = el
                        Exit For
                    End If
                Next
            End If

            If element Is Nothing AndAlso base.HID <> String.Empty Then
                For Each el As TORTERIO2DEngine.TORTERIOIfc.TORTERIOIfcElement In m_Elements.Values
                    If el.HID = base.HID Then
                        element = el
                        Exit For
                    End If
                Next
            End If

            Return element
        End Function

        Public Sub SelectIfcElementFromGraphObject(base As TORTERIOGraphObjects.ISHGBase) Implements TORTERIOIfc.IIfcViewer.SelectIfcElementFromGraphObject
            ' With sync off, picks in the plan never touch the 3D view.
            If m_SyncSelection = True Then
                Dim element As TORTERIOIfc.TORTERIOIfcElement = GetIfcElementFromGraphObject(base)
                If element IsNot Nothing Then
                    ' This flag makes RaiseSelectionChangedEvent, called from SelectElement, skip
                    ' zooming the plan back to the object the user just picked. It is reset only
                    ' on the normal path at the end.
                    m_IgnoreSyncSelection = True
                    ' For the listed GewerkID values the viewer's ZoomSelected is not used, and
                    ' the camera is placed explicitly below.
                    Dim zoomOnElement As Boolean = base.GewerkID <> 49 AndAlso base.GewerkID <> 47 AndAlso
                                base.GewerkID <> 46 AndAlso base.GewerkID <> 10003 AndAlso
                                base.GewerkID <> 1001

                    SelectElement(element, zoomOnElement)

                    If Not zoomOnElement Then
                        'set zoom
                        If base.GraphObjectType = GraphObjectType.CODE_GOTYPE_POLYLINE Then
                            'for poly we have to set center manually
                            Dim c As TORTERIOGeometrics.TORTERIOPoint = DirectCast(base, TORTERIOGraphObjects.ISHGPolyLine).GetAnnPnt
                            ' The plan point is divided by the project unit scale to reach model
                            ' units, the reverse of GetCadPosition. For example, an annotation
                            ' point (12, 8) with scale 2 becomes (6, 4), and Z is the room height
                            ' from IFCRoomZPos with 1.8.
                            Dim viewPoint As New TORTERIOGeometrics.TORTERIOPoint(c.X, c.Y)
                            Dim scale As Double = GetProjectUnitScale()

                            viewPoint.Z = IFCRoomZPos(element, 1.8)
                            viewPoint.X = viewPoint.X / scale
                            viewPoint.Y = viewPoint.Y / scale

                            SetCameraPosition(viewPoint)
                        Else
                            SetCameraPosition(base)
                        End If
                    End If
                    m_IgnoreSyncSelection = False
                Else
                    'GraphObject is not linked to an Raum, find a camera and if there is a raum, at least set the right Z value
                    Dim camPosition As TORTERIOGeometrics.TORTERIOPoint = base
                    ' GewerkID 1001 and 9999 skip the nearest-camera search. For 9999 the object's
                    ' own position is used unchanged.
                    If base.GewerkID <> 1001 AndAlso base.GewerkID <> 9999 Then
                        Dim p As TORTERIOGraphObjects.ISHGPolyLine = TryCast(base, TORTERIOGraphObjects.ISHGPolyLine)
                        If p IsNot Nothing Then
                            camPosition = p.GetAnnPnt()
                        End If
                        ' A polyline first uses its annotation point, but a nearest camera object,
                        ' when one exists, overrides it. Its Z comes from the containing room, or
                        ' is 0 when there is no room.
                        Dim camera As TORTERIOGraphObjects.ISHGBase = getClosestCamera(base)
                        Dim room As TORTERIOIfc.TORTERIOIfcElement = GetContainingIFCRoom(base)

                        If camera IsNot Nothing Then
                            camPosition = camera
                            camPosition.Z = If(room IsNot Nothing, IFCRoomZPos(room, 1.8), 0)
                        End If

                    End If

                    ' For a 1001 object the position is its own, and only Z is raised to the room
                    ' height when a containing room is found.
                    If base.GewerkID = 1001 Then
                        Dim room As TORTERIOIfc.TORTERIOIfcElement = GetContainingIFCRoom(base)
                        If room IsNot Nothing Then
                            camPosition.Z = IFCRoomZPos(room, 1.8)
                        End If
                    End If

                    SetCameraPosition(camPosition)

                End If
            End If
        End Sub

        ''' <summary>
        ''' Linear scan of all plan objects for group instances with GewerkID 1001, measured by 2D
        ''' distance from their BasePoint. Because the test is a strict &lt;, a tie keeps the first
        ''' one found. It returns Nothing when there are none.
        ''' </summary>
        Private Function getClosestCamera(base As TORTERIOGraphObjects.ISHGBase, Optional maxDist As Double = 0) As TORTERIOGraphObjects.ISHGBase
            Dim camera As TORTERIOGraphObjects.ISHGBase = Nothing
            Dim minDist As Double = Double.MaxValue

            For Each Gbase As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase In TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects
                If TypeOf Gbase Is TORTERIOGraphObjects.ISHGGroupInstance AndAlso Gbase.GewerkID = 1001 Then
                    Dim dist As Double = TORTERIO2DEngine.Math.Math.GetDist2d(DirectCast(Gbase, TORTERIOGraphObjects.ISHGGroupInstance).BasePoint, base)
                    If dist < minDist Then
                        minDist = dist
                        camera = Gbase
                    End If
                End If
            Next

            ' A maxDist of 0 means no limit. For example, if candidates are at distances 5 and 3,
            ' the one at 3 is returned, but with maxDist 2 the result is Nothing.
            If Not maxDist = 0 Then
                If minDist > maxDist Then
                    camera = Nothing
                End If
            End If

            Return camera
        End Function

    End Class
#End Region

End Class
