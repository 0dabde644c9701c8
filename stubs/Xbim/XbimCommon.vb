' Stand-in for the xBIM Toolkit's model layer (Xbim.Common, Xbim.Common.Geometry, Xbim.Common.Metadata, Xbim.Ifc,
' Xbim.ModelGeometry.Scene; not served): the types the IFC code names. No IFC reader is here, so no model is ever loaded.
Namespace Global.Xbim.Common
    Public Interface IPersistEntity
        ReadOnly Property EntityLabel As Integer
        ReadOnly Property Model As IModel
    End Interface

    Public Interface IItemSet(Of T)
        Inherits IList(Of T)
    End Interface

    Public Interface ITransaction
        Inherits IDisposable
        Sub Commit()
        Sub RollBack()
    End Interface

    Public Interface IEntityCollection
        Inherits IEnumerable(Of IPersistEntity)
        Function [New](t As Type) As IPersistEntity
    End Interface

    Public Interface IModel
        ReadOnly Property Instances As IEntityCollection
        ReadOnly Property Metadata As Metadata.ExpressMetaData
        ReadOnly Property CurrentTransaction As ITransaction
        Function BeginTransaction(name As String) As ITransaction
    End Interface
End Namespace

Namespace Global.Xbim.Common.Metadata
    Public Class ExpressType
        Public Property Name As String
        Public Property Type As Type
    End Class

    Public Class ExpressMetaData
        Private ReadOnly m_Types As New List(Of ExpressType)
        Public Function Types() As IEnumerable(Of ExpressType)
            Return m_Types
        End Function
    End Class
End Namespace

Namespace Global.Xbim.Common.Geometry
    Public Structure XbimPoint3D
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double
        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x : Me.Y = y : Me.Z = z
        End Sub
    End Structure

    ''' <summary>Affine transform: rotation/scale part M11..M33 and offset.</summary>
    Public Structure XbimMatrix3D
        Public M11, M12, M13, M21, M22, M23, M31, M32, M33, OffsetX, OffsetY, OffsetZ As Double
        Public Function Transform(p As XbimPoint3D) As XbimPoint3D
            Return New XbimPoint3D(p.X * M11 + p.Y * M21 + p.Z * M31 + OffsetX, p.X * M12 + p.Y * M22 + p.Z * M32 + OffsetY, p.X * M13 + p.Y * M23 + p.Z * M33 + OffsetZ)
        End Function
    End Structure
End Namespace

Namespace Global.Xbim.Ifc
    Public Class IfcStore
        Public Property Model As Xbim.Common.IModel
    End Class

    Public Class XbimColour
        Public Property Name As String
        Public Property Red As Single
        Public Property Green As Single
        Public Property Blue As Single
        Public Property Alpha As Single = 1
        Public Property DiffuseFactor As Single
        Public Property TransmissionFactor As Single
        Public Property DiffuseTransmissionFactor As Single
        Public Property ReflectionFactor As Single
        Public Property SpecularFactor As Single

        Public Sub New(name As String, red As Single, green As Single, blue As Single, Optional alpha As Single = 1)
            Me.Name = name : Me.Red = red : Me.Green = green : Me.Blue = blue : Me.Alpha = alpha
        End Sub

        Public Sub New(red As Single, green As Single, blue As Single, Optional alpha As Single = 1, Optional diffuseFactor As Single = 0, Optional transmissionFactor As Single = 0,
                       Optional diffuseTransmissionFactor As Single = 0, Optional reflectionFactor As Single = 0, Optional specularFactor As Single = 0)
            Me.Red = red : Me.Green = green : Me.Blue = blue : Me.Alpha = alpha
            Me.DiffuseFactor = diffuseFactor : Me.TransmissionFactor = transmissionFactor : Me.DiffuseTransmissionFactor = diffuseTransmissionFactor
            Me.ReflectionFactor = reflectionFactor : Me.SpecularFactor = specularFactor
        End Sub
    End Class

    Public Class XbimTexture
        Public ReadOnly Property ColourMap As New List(Of XbimColour)

        ''' <summary>The colours of a surface style (its IfcColourRgb surface colours).</summary>
        Public Shared Function Create(style As Xbim.Ifc4.Interfaces.IIfcSurfaceStyle) As XbimTexture
            Dim t As New XbimTexture()
            For Each r In style.Styles.OfType(Of Xbim.Ifc4.Interfaces.IIfcSurfaceStyleRendering)()
                Dim c = r.SurfaceColour
                If c IsNot Nothing Then t.ColourMap.Add(New XbimColour(c.Name, CSng(c.Red), CSng(c.Green), CSng(c.Blue), CSng(1 - r.Transparency)))
            Next
            Return t
        End Function
    End Class
End Namespace

Namespace Global.Xbim.ModelGeometry.Scene
    Public Class TransformNode
        Private ReadOnly m_World As Xbim.Common.Geometry.XbimMatrix3D
        Friend Sub New(world As Xbim.Common.Geometry.XbimMatrix3D)
            m_World = world
        End Sub
        Public Function WorldMatrix() As Xbim.Common.Geometry.XbimMatrix3D
            Return m_World
        End Function
    End Class

    ''' <summary>Placement tree of a model's products; placements can't be read without the toolkit.</summary>
    Public Class TransformGraph
        Private ReadOnly m_Model As Xbim.Common.IModel
        Public Sub New(model As Xbim.Common.IModel)
            m_Model = model
        End Sub
        Public Sub AddProduct(product As Xbim.Ifc4.Interfaces.IIfcProduct)
            Throw New NotSupportedException("IFC placements can't be read: the xBIM geometry engine is not available here.")
        End Sub
        Default Public ReadOnly Property Item(product As Xbim.Ifc4.Interfaces.IIfcProduct) As TransformNode
            Get
                Throw New KeyNotFoundException("The product has not been added.")
            End Get
        End Property
    End Class
End Namespace
