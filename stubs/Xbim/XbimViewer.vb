' Stand-in for the xBIM 3D viewer (Xbim.Viewer.XbimViewer, Xbim.Presentation.DrawingControl3D and helpers, and the program's
' SurfaceLayerStylerTORTERIO; WPF controls, not served): plain classes without WPF types. No model can be loaded here:
' loading an IFC file fails with a NotSupportedException.
Imports Xbim.Common

Namespace Global.Xbim.Presentation
    Public Class DrawingControl3D
        Public Enum ModelRefreshOptions
            None
            ViewPreserveCameraPosition
        End Enum

        Public ReadOnly Property ExcludedTypes As New List(Of Type)
        Public Property HiddenInstances As List(Of IPersistEntity)
        Public Property DefaultLayerStyler As Object = New SurfaceLayerStylerTORTERIO()
        Public Property SelectionColor As Object
        Public Property Background As Object
        Public Property Content As Object

        Public Sub ReloadModel(options As ModelRefreshOptions)
        End Sub

        Public Sub ZoomSelected()
        End Sub

        Public Function ModelPositions(model As IModel) As Object
            Throw New NotSupportedException("No IFC model is loaded.")
        End Function
    End Class

    Public Class SurfaceLayerStylerTORTERIO
        Public Property GetColorForStyleIdCallback As Func(Of Integer, Xbim.Ifc.XbimColour)
        Public Property GetColorForTypeIdCallback As Func(Of Integer, Xbim.Ifc.XbimColour)
        Public Property GetColorShapeInstanceCallback As Func(Of Integer, Integer, Xbim.Ifc.XbimColour)
        Public Property GlobalAlphaOverride As Single = 1
    End Class

    Public Class SpatialViewModel
        Public ReadOnly Property Entity As Object
        Public ReadOnly Property Parent As Object
        Public Sub New(entity As Object, parent As Object)
            Me.Entity = entity : Me.Parent = parent
        End Sub
    End Class

    Public Class WpfMaterial
        Public ReadOnly Property Colour As Xbim.Ifc.XbimColour
        Public Sub New(colour As Xbim.Ifc.XbimColour)
            Me.Colour = colour
        End Sub
    End Class

    Public NotInheritable Class WpfMeshGeometry3D
        Public Shared Function GetGeometry(product As Object, transform As Object, material As WpfMaterial) As Object
            Throw New NotSupportedException("IFC geometry can't be built: the xBIM geometry engine is not available here.")
        End Function
    End Class
End Namespace

Namespace Global.Xbim.Viewer
    Public Class XbimViewer
        Public Shared ReadOnly Property SelectedItemProperty As Object = New Object()

        Private ReadOnly m_Values As New Dictionary(Of Object, Object)

        Public Event LoadingComplete As EventHandler
        Public Event SelectedElementChanged As EventHandler

        Public ReadOnly Property DrawingControl3DInstance As New Xbim.Presentation.DrawingControl3D
        Public Property Model As Xbim.Ifc.IfcStore
        Public Property Camera As Object
        Public Sub New(Optional hideMenu As Boolean = False)
        End Sub

        ''' <summary>The real viewer is a WPF element; the stand-in hands a blank one to the host.</summary>
        Public Shared Widening Operator CType(viewer As XbimViewer) As System.Windows.UIElement
            Return New System.Windows.Controls.Border()
        End Operator

        Public Sub HideMenu()
        End Sub

        Public Function GetValue(prop As Object) As Object
            Dim v As Object = Nothing
            m_Values.TryGetValue(prop, v)
            Return v
        End Function

        Public Sub SetValue(prop As Object, value As Object)
            m_Values(prop) = value
            If prop Is SelectedItemProperty Then RaiseEvent SelectedElementChanged(Me, EventArgs.Empty)
        End Sub

        Public Sub LoadAnyModel(fileName As String)
            Throw New NotSupportedException("IFC files can't be opened: the xBIM toolkit is not available here (" & fileName & ").")
        End Sub

        Public Sub FederationFromFiles(fileNames As String())
            Throw New NotSupportedException("IFC files can't be opened: the xBIM toolkit is not available here.")
        End Sub

        Public Function GetOpenedModelFileName() As String
            Return Nothing
        End Function

        Public Sub CloseCurrentModel()
            Model = Nothing
        End Sub

        Public Function GetChildrenFromViewModel(viewModel As Object) As IEnumerable(Of IPersistEntity)
            Return New List(Of IPersistEntity)
        End Function

        Public Sub SetCameraPosition(position As Object)
        End Sub

        Public Sub SetCameraLookDirection(direction As Object)
        End Sub

        Public Sub SetCameraModeWalk()
        End Sub

        Public Sub SetCameraModeInspect()
        End Sub
    End Class
End Namespace
