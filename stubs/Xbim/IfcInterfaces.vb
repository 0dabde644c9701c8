' Stand-in for the xBIM Toolkit's IFC schema interfaces (Xbim.Ifc4.Interfaces, Xbim.Ifc4/Ifc2x3 entity classes; not served):
' the entities and attributes the IFC code reads or writes.
Imports Xbim.Common

Namespace Global.Xbim.Ifc4.UtilityResource
    Public Structure IfcGloballyUniqueId
        Public ReadOnly Property Value As String
        Public Sub New(value As String)
            Me.Value = value
        End Sub
        Public Shared Widening Operator CType(id As IfcGloballyUniqueId) As String
            Return id.Value
        End Operator
        Public Overrides Function ToString() As String
            Return Value
        End Function
    End Structure
End Namespace

Namespace Global.Xbim.Ifc4.ProductExtension
    Public Class IfcSpace
    End Class
End Namespace

Namespace Global.Xbim.Ifc2x3.ProductExtension
    Public Class IfcSpace
    End Class
End Namespace

Namespace Global.Xbim.Ifc4.Interfaces
    Public Enum IfcUnitEnum
        LENGTHUNIT
    End Enum

    Public Interface IIfcRoot
        Inherits IPersistEntity
        ReadOnly Property GlobalId As Xbim.Ifc4.UtilityResource.IfcGloballyUniqueId
    End Interface

    Public Interface IIfcRelAggregates
        Inherits IIfcRoot
        ReadOnly Property RelatedObjects As IItemSet(Of IIfcObjectDefinition)
    End Interface

    Public Interface IIfcObjectDefinition
        Inherits IIfcRoot
        ReadOnly Property IsDecomposedBy As IEnumerable(Of IIfcRelAggregates)
    End Interface

    Public Interface IIfcObjectPlacement
        Inherits IPersistEntity
        ReadOnly Property PlacesObject As IItemSet(Of IIfcProduct)
    End Interface

    Public Interface IIfcLocalPlacement
        Inherits IIfcObjectPlacement
        ReadOnly Property PlacementRelTo As IIfcObjectPlacement
    End Interface

    Public Interface IIfcRepresentationItem
        Inherits IPersistEntity
        ReadOnly Property StyledByItem As IEnumerable(Of IIfcStyledItem)
    End Interface

    Public Interface IIfcStyledItem
        Inherits IIfcRepresentationItem
        Property Item As IIfcRepresentationItem
        ReadOnly Property Styles As IItemSet(Of IPersistEntity)
    End Interface

    Public Interface IIfcRepresentation
        Inherits IPersistEntity
        ReadOnly Property Items As IItemSet(Of IIfcRepresentationItem)
    End Interface

    Public Interface IIfcStyledRepresentation
        Inherits IIfcRepresentation
    End Interface

    Public Interface IIfcProductRepresentation
        Inherits IPersistEntity
        ReadOnly Property Representations As IItemSet(Of IIfcRepresentation)
    End Interface

    Public Interface IIfcProduct
        Inherits IIfcObjectDefinition
        ReadOnly Property ObjectPlacement As IIfcObjectPlacement
        ReadOnly Property Representation As IIfcProductRepresentation
    End Interface

    Public Interface IIfcRelContainedInSpatialStructure
        Inherits IIfcRoot
        ReadOnly Property RelatedElements As IItemSet(Of IIfcProduct)
    End Interface

    Public Interface IIfcSpatialStructureElement
        Inherits IIfcProduct
        ReadOnly Property ContainsElements As IEnumerable(Of IIfcRelContainedInSpatialStructure)
    End Interface

    Public Interface IIfcUnit
        Inherits IPersistEntity
    End Interface

    Public Interface IIfcSIUnit
        Inherits IIfcUnit
        ReadOnly Property UnitType As IfcUnitEnum
        ReadOnly Property Power As Integer
    End Interface

    Public Interface IIfcUnitAssignment
        Inherits IPersistEntity
        ReadOnly Property Units As IItemSet(Of IIfcUnit)
    End Interface

    Public Interface IIfcProject
        Inherits IIfcObjectDefinition
        ReadOnly Property UnitsInContext As IIfcUnitAssignment
    End Interface

    Public Interface IIfcColourRgb
        Inherits IPersistEntity
        Property Name As String
        Property Red As Double
        Property Green As Double
        Property Blue As Double
    End Interface

    Public Interface IIfcSurfaceStyleRendering
        Inherits IPersistEntity
        Property SurfaceColour As IIfcColourRgb
        Property Transparency As Double
    End Interface

    Public Interface IIfcSurfaceStyle
        Inherits IPersistEntity
        Property Name As String
        ReadOnly Property Styles As IItemSet(Of IPersistEntity)
    End Interface

    Public Interface IIfcPresentationStyleAssignment
        Inherits IPersistEntity
        ReadOnly Property Styles As IItemSet(Of IPersistEntity)
    End Interface

    Public Interface IIfcPresentationLayerAssignment
        Inherits IPersistEntity
    End Interface

    Public Interface IIfcMaterial
        Inherits IPersistEntity
        Property Name As String
    End Interface

    Public Interface IIfcMaterialDefinitionRepresentation
        Inherits IPersistEntity
        Property RepresentedMaterial As IIfcMaterial
        ReadOnly Property Representations As IItemSet(Of IIfcStyledRepresentation)
    End Interface

    Public Interface IIfcMaterialLayer
        Inherits IPersistEntity
        Property Material As IIfcMaterial
        Property LayerThickness As Double
    End Interface

    Public Interface IIfcRelAssociatesMaterial
        Inherits IIfcRoot
        Property RelatingMaterial As IPersistEntity
        ReadOnly Property RelatedObjects As IItemSet(Of IPersistEntity)
    End Interface

    Public Interface IIfcPropertyReferenceValue
        Inherits IPersistEntity
        Property Name As String
        Property PropertyReference As IPersistEntity
    End Interface

    Public Interface IIfcPropertySet
        Inherits IIfcRoot
        ReadOnly Property HasProperties As IItemSet(Of IPersistEntity)
    End Interface

    Public Interface IIfcRelDefinesByProperties
        Inherits IIfcRoot
        ReadOnly Property RelatedObjects As IItemSet(Of IPersistEntity)
        Property RelatingPropertyDefinition As IPersistEntity
    End Interface
End Namespace
