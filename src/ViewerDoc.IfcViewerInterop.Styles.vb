' Attaches a new red surface style, a material, a material layer and a property set to an IFC
' product inside a single model transaction, and supplies the viewer's colour callbacks.
' CreateNewStyle resolves every entity type by its schema name from the model metadata, creates
' the instances and links them, then either creates or rewrites the styled item on the product's
' first representation item. The style-id callback scans IfcStyles for a matching entity id that
' carries a colour override. The shape-instance callback looks the product id up in
' m_ElementIfcStyles and converts its 0–255 colour into the 0–1 range XbimColour uses.
Imports System.Linq
Imports TORTERIO.Analyse
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.TORTERIOIfc
Imports TORTERIO.Classes
Imports TORTERIO.Ifc
Imports Xbim.Ifc
Imports Xbim.Ifc4.Interfaces
Imports TORTERIO.TORTERIO2DEngine.TORTERIOIfcViewer
Imports System.Windows
Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Partial Private Class IfcViewerInterop
        Implements TORTERIO.TORTERIO2DEngine.TORTERIOIfc.IIfcViewer
        ''' <summary>
        ''' Expects the product to have at least one representation with at least one item, because
        ''' it reads Representations(0) and the first item's StyledByItem directly.
        ''' </summary>
        Private Sub CreateNewStyle(ByVal IFCElement As IIfcProduct)

            Dim firstRep As IIfcRepresentationItem = IFCElement.Representation.Representations(0).Items.FirstOrDefault

            Dim firstStyleItem As IIfcStyledItem = firstRep.StyledByItem.FirstOrDefault

            Dim trans As Xbim.Common.ITransaction = Nothing
            Dim model As Xbim.Common.IModel = Me.m_Viewer.Model.Model
            ' Types are found by comparing upper-cased schema names, so the lookup works for
            ' whichever IFC schema the model was loaded with; First throws if the schema lacks the
            ' type, and that happens before any transaction is opened.
            Dim HI As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCPRESENTATIONSTYLEASSIGNMENT").First
            Dim SurfaceStyle As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCSURFACESTYLE").First
            Dim Rendering As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCSURFACESTYLERENDERING").First
            Dim Colour As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCCOLOURRGB").First
            Dim styleItemType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCSTYLEDITEM").First
            Dim styledRepresentationType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCSTYLEDREPRESENTATION").First

            Dim materialType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCMATERIAL").First
            Dim materialDefinitionRepresentationType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCMATERIALDEFINITIONREPRESENTATION").First
            Dim relAssociatesMateriaType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCRELASSOCIATESMATERIAL").First

            Dim presentationLayerAssignmentType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCPRESENTATIONLAYERASSIGNMENT").First

            Dim propertyReferenceValueType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCPROPERTYREFERENCEVALUE").First
            Dim propertSetType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCPROPERTYSET").First
            Dim materialLayerType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCMATERIALLAYER").First
            Dim relDefinesByPropertyType As Xbim.Common.Metadata.ExpressType = model.Metadata.Types().Where(Function(x) x.Name.ToUpper = "IFCRELDEFINESBYPROPERTIES").First

            Try

                ' Every instance created below belongs to this transaction, so a failure part-way
                ' leaves the model unchanged.
                trans = model.BeginTransaction("Create Style")


                Dim tran = IFCElement.Model.CurrentTransaction

                ' The material is tied to the product through IfcRelAssociatesMaterial, and its
                ' definition representation carries the styled representation built below.
                Dim IfcMAterial As IIfcMaterial = model.Instances.[New](materialType.Type)
                Dim matdefinitionRepresentation As IIfcMaterialDefinitionRepresentation = model.Instances.[New](materialDefinitionRepresentationType.Type)
                Dim styledRepresentation As IIfcStyledRepresentation = model.Instances.[New](styledRepresentationType.Type)
                IfcMAterial.Name = "red"
                matdefinitionRepresentation.RepresentedMaterial = IfcMAterial
                matdefinitionRepresentation.Representations.Add(styledRepresentation)
                Dim relAssocMaterial As IIfcRelAssociatesMaterial = model.Instances.[New](relAssociatesMateriaType.Type)
                relAssocMaterial.RelatingMaterial = IfcMAterial
                relAssocMaterial.RelatedObjects.Add(IFCElement)

                Dim IfcStyleAss As IIfcPresentationStyleAssignment = model.Instances.[New](HI.Type)
                Dim SurfaceSt As IIfcSurfaceStyle = model.Instances.[New](SurfaceStyle.Type)
                Dim SurfaceRender As IIfcSurfaceStyleRendering = model.Instances.[New](Rendering.Type)
                Dim CRGB As IIfcColourRgb = model.Instances.[New](Colour.Type)

                Dim IfcPresLayerAssignment As IIfcPresentationLayerAssignment = model.Instances.[New](presentationLayerAssignmentType.Type)


                ' Colour components are fractions from 0 to 1 here, giving 0.9 red with no green
                ' or blue, fully opaque because Transparency is 0.
                CRGB.Red = 0.9
                CRGB.Green = 0
                CRGB.Blue = 0

                SurfaceRender.Transparency = 0
                CRGB.Name = "red"
                SurfaceSt.Name = "red_test"

                SurfaceRender.SurfaceColour = CRGB
                SurfaceSt.Styles.Add(SurfaceRender)

                IfcStyleAss.Styles.Add(SurfaceSt)


                ' This styled item has no Item set; it only places the style assignment inside the
                ' material's styled representation.
                Dim styledItem As IIfcStyledItem = model.Instances.[New](styleItemType.Type)

                styledRepresentation.Items.Add(styledItem)

                styledItem.Styles.Add(IfcStyleAss)

                ' The property set holds two reference values, one pointing at the material and
                ' one at a layer of thickness 1, and is attached to the product through
                ' IfcRelDefinesByProperties.
                Dim relDefinesByProperties As IIfcRelDefinesByProperties = model.Instances.[New](relDefinesByPropertyType.Type)
                Dim materialLayer As IIfcMaterialLayer = model.Instances.[New](materialLayerType.Type)
                materialLayer.Material = IfcMAterial
                materialLayer.LayerThickness = 1
                Dim propertySet As IIfcPropertySet = model.Instances.[New](propertSetType.Type)
                Dim propertyRef As IIfcPropertyReferenceValue = model.Instances.[New](propertyReferenceValueType.Type)
                Dim propertyRefMat As IIfcPropertyReferenceValue = model.Instances.[New](propertyReferenceValueType.Type)
                propertyRef.PropertyReference = IfcMAterial
                propertyRef.Name = "MaterialPropTest"
                propertyRefMat.PropertyReference = materialLayer
                propertyRefMat.Name = "MaterialLayerPropTest"
                propertySet.HasProperties.Add(propertyRef)
                propertySet.HasProperties.Add(propertyRefMat)
                relDefinesByProperties.RelatedObjects.Add(IFCElement)
                relDefinesByProperties.RelatingPropertyDefinition = propertySet


                ' With no existing styled item, a new one is bound to the first representation
                ' item; otherwise that item's existing styles are cleared so only the new red
                ' assignment remains.
                If firstStyleItem Is Nothing Then
                    Dim firstRepStyledItem As IIfcStyledItem = model.Instances.[New](styleItemType.Type)

                    firstRepStyledItem.Item = firstRep


                    firstRepStyledItem.Styles.Add(IfcStyleAss)

                Else
                    firstStyleItem.Styles.Clear()
                    firstStyleItem.Styles.Add(IfcStyleAss)

                End If

                trans.Commit()
            Catch ex As Exception
                ' trans stays Nothing if BeginTransaction itself throws, so rollback is attempted
                ' only on a transaction that was opened; the exception is then rethrown unchanged.
                If trans IsNot Nothing Then trans.RollBack()
                Throw
            Finally
                trans?.Dispose()

            End Try


        End Sub

        ''' <summary>
        ''' No per-type colour is supplied; this always returns Nothing.
        ''' </summary>
        Private Function GetColorForTypeIdCallback(typeId As Integer) As Xbim.Ifc.XbimColour

            Return Nothing
        End Function

        ''' <summary>
        ''' Returns the first style in IfcStyles whose IfcEntityId equals styleId and which has a
        ''' ColorOverride, or Nothing if there is none.
        ''' </summary>
        Private Function GetColorForStyleIdCallback(styleId As Integer) As Xbim.Ifc.XbimColour
            If IfcStyles.Count > 0 Then
                For Each ifcStyle In IfcStyles
                    ' The comparison is Nothing when the style has no entity id; such styles get
                    ' through the next test but are stopped by the IsNot Nothing check on the line
                    ' after it.
                    Dim styleEntLabel As Boolean? = ifcStyle.IfcEntityId = styleId
                    If Not styleEntLabel.HasValue OrElse styleEntLabel.Value Then
                        If ifcStyle.ColorOverride.HasValue AndAlso styleEntLabel IsNot Nothing Then
                            Dim c = ifcStyle.ColorOverride.Value

                            ' The override is stored as 0–255 bytes and scaled to 0–1; for example
                            ' (255, 0, 0, 128) becomes 1, 0, 0 and about 0.502.
                            Return New Xbim.Ifc.XbimColour("xxx", c.R / 255.0F, c.G / 255.0F, c.B / 255.0F, c.A / 255.0F)

                        End If

                    End If
                Next
            End If

            Return Nothing
        End Function
        ''' <summary>
        ''' The colour is chosen only by productInstanceId, so every shape instance of one product
        ''' gets the same colour.
        ''' </summary>
        Private Function GetColorForShapeInstanceCallback(shapeInstanceId As Integer, productInstanceId As Integer) As Xbim.Ifc.XbimColour

            ' Checking the key first means products without an entry fall through to Nothing
            ' instead of raising from the dictionary indexer.
            If m_ElementIfcStyles.Count > 0 Then
                If m_ElementIfcStyles.ContainsKey(productInstanceId) Then
                    Dim ifcStyle As TORTERIOIfcStyle = m_ElementIfcStyles.Item(productInstanceId)

                    Dim color As New Xbim.Ifc.XbimColour(ifcStyle.IfcEntityId.Value.ToString, ifcStyle.Color.R, ifcStyle.Color.G, ifcStyle.Color.B, ifcStyle.Color.A)

                    color.DiffuseTransmissionFactor = 1


                    ' RGB is scaled from 0–255 to 0–1 and alpha is fixed at 0.6, so a stored (204,
                    ' 102, 0) becomes 0.8, 0.4, 0 at 60 percent opacity; the colour is named after
                    ' the style's entity id.
                    Return New Xbim.Ifc.XbimColour(ifcStyle.Color.R / 255.0F, ifcStyle.Color.G / 255.0F, ifcStyle.Color.B / 255.0F, 0.6F, 0F, 0F, 0F, 0F, 0F) With {.Name = ifcStyle.IfcEntityId.Value.ToString}
                End If

            End If


            Return Nothing

        End Function

    End Class

End Class
