' Links the xbim 3D IFC viewer with the document's graph selection, and handles the viewer's
' toolbar and context-menu commands. The nested interop class holds lookups from IFC global ids
' and entity labels to wrapped elements, plus the current selection, styles and world matrices.
' The spatial hierarchy is walked recursively to set placement parent and child links between
' wrapped elements already in those lookups. Selection flows both ways: a viewer pick replaces the
' interop's selection and raises its event, and a graph selection is passed to the interop, while
' pIFC_IgnoreSelectionChanged silences both handlers. Most toolbar handlers raise events or flip
' session flags, and failures are shown through LogHandler.
Imports System.IO
Imports System.Threading
Imports System.Security
Imports System.Collections.Specialized
Imports System.Collections.Generic
Imports System.ComponentModel

Imports TORTERIO.TORTERIO2DEngine.TORTERIOBaseObjects
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGObjects
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.PlugInLib
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument
Imports TORTERIO.XMLStructure.Save
Imports TORTERIO.Localization

Imports log4net

Imports WeifenLuo.WinFormsUI.Docking

Imports Xbim.Common
Imports Xbim.Common.Geometry
Imports Xbim.Ifc4.Interfaces
Imports Xbim.Ifc4.SharedBuildingElements
Imports Xbim.Ifc
Imports System.Windows.Forms.Ribbon
Imports TORTERIO.TORTERIO2DEngine.TORTERIOIfc
Imports TORTERIO.TORTERIO2DEngine.IfcInterop
Imports CefSharp
Imports TORTERIO.TORTERIOGeometrics
Imports System.CodeDom
Imports Xbim.Presentation
Imports System.Windows.Media
Imports System.Xml.Serialization

Partial Public Class ViewerDoc
    Inherits DockContent

    Partial Private Class IfcViewerInterop
        Implements IIfcViewer

        ''' <summary>
        ''' IsHidden dereferences this field, so the viewer passed to the constructor must not be
        ''' Nothing.
        ''' </summary>
        Private m_Viewer As Xbim.Viewer.XbimViewer
        Public Property IfcViewer() As Xbim.Viewer.XbimViewer
            Get
                Return m_Viewer
            End Get
            Set(value As Xbim.Viewer.XbimViewer)
                m_Viewer = value
            End Set
        End Property

        ''' <summary>
        ''' Keyed by IFC GlobalId string. The hierarchy walk and both selection handlers act only on
        ''' elements found here, so it must be filled before they run.
        ''' </summary>
        Private m_Elements As New Dictionary(Of String, TORTERIOIfcElement)
        Public ReadOnly Property Elements As Dictionary(Of String, TORTERIOIfcElement) Implements IIfcViewer.Elements
            Get
                Return m_Elements
            End Get
        End Property

        ''' <summary>
        ''' Same wrapped elements, keyed by the integer entity label of the underlying IFC instance.
        ''' </summary>
        Private m_ElementsByLabel As New Dictionary(Of Integer, TORTERIOIfcElement)
        Public ReadOnly Property ElementsByEntityLabel As Dictionary(Of Integer, TORTERIOIfcElement) Implements IIfcViewer.ElementsByEntityLabel
            Get
                Return m_ElementsByLabel
            End Get
        End Property

        ''' <summary>
        ''' After a pick in the 3D viewer, this list is cleared and holds exactly one element.
        ''' </summary>
        Private m_SelectedElements As New List(Of TORTERIOIfcElement)
        Public ReadOnly Property SelectedElements As List(Of TORTERIOIfcElement) Implements IIfcViewer.SelectedElements
            Get
                Return m_SelectedElements
            End Get
        End Property

        Private m_HiddenElements As New List(Of TORTERIOIfcElement)

        Private m_WorldMatrix As New Matrix3
        Private m_InvertedWorldMatrix As New Matrix3

        Private m_HighlightColor As System.Windows.Media.Color

        Private m_SyncSelection As Boolean

        Private m_IgnoreSyncSelection As Boolean

        Private m_GlobalAlphaOverride As Single = 1.0F

        Private m_IfcSpatialRelObjects As New Dictionary(Of String, List(Of IIfcRelContainedInSpatialStructure))

        Private m_IfcStyles As New List(Of TORTERIOIfcStyle)
        Private m_ElementIfcStyles As New Dictionary(Of Integer, TORTERIOIfcStyle)
        Private m_IfcClassTypes As New Dictionary(Of String, Type)
        Private m_IfcClassStyles As New Dictionary(Of String, TORTERIOIfcStyle)

        Public ReadOnly Property IfcSpatialRelObjects As Dictionary(Of String, List(Of IIfcRelContainedInSpatialStructure))
            Get
                Return m_IfcSpatialRelObjects
            End Get
        End Property

        Private _WorldMatrixXBim As XbimMatrix3D
        Private _WorldMatrixInvXBim As XbimMatrix3D

        ''' <summary>
        ''' Only the viewer is stored. Every lookup, list and style collection starts empty.
        ''' </summary>
        Public Sub New(ifcViewer As Xbim.Viewer.XbimViewer)
            m_Viewer = ifcViewer
        End Sub

        Private m_SnapToCameraPoints As Boolean = True
        Public Cameras As List(Of ISHGBase)
        Private m_CurrentCamera As ISHGBase
        Private m_SnapToRadius As Double = 3
        Private m_SnapFromRadius As Double = 5

        ''' <summary>
        ''' Returns False while the drawing control has no hidden-instance collection. Otherwise it
        ''' tests membership of the wrapped xbim element, not of the wrapper.
        ''' </summary>
        Public Function IsHidden(element As TORTERIOIfcElement) As Boolean
            If (m_Viewer.DrawingControl3DInstance.HiddenInstances IsNot Nothing) Then
                Return m_Viewer.DrawingControl3DInstance.HiddenInstances.Contains(element.IfcXBimElement)
            Else
                Return False
            End If
        End Function
    End Class

#Region "MouseMove"


    ''' <summary>
    ''' Recursive walk from a spatial or decomposition parent that links wrapped elements through
    ''' PlacementParent and PlacementChildren. IFC objects with no entry in Elements get no wrapper
    ''' links, but their decomposition children are still visited. PlacementChildren is only
    ''' appended to, so a second walk over the same model adds each child again.
    ''' </summary>
    Private Sub EnumSpatialHierachy(parent As IIfcObjectDefinition, depth As Integer)
        Dim spatialStructureElement As IIfcSpatialStructureElement = TryCast(parent, IIfcSpatialStructureElement)

        Dim parentEl As TORTERIOIfcElement = Nothing
        If pIfcViewerInterop.Elements.ContainsKey(parent.GlobalId.Value) Then
            parentEl = pIfcViewerInterop.Elements(parent.GlobalId.Value)
            ' The list is created only for parents found in Elements. The Add calls below run only
            ' when parentEl is set, so they never meet a null list.
            If parentEl.PlacementChildren Is Nothing Then
                parentEl.PlacementChildren = New List(Of TORTERIOIfcElement)
            End If
        End If

        ' Only spatial structure elements have ContainsElements. Products reached this way are
        ' linked but not recursed into, so their own decompositions are not walked from here.
        If spatialStructureElement IsNot Nothing Then
            Dim containedElements As IEnumerable(Of IIfcProduct) = spatialStructureElement.ContainsElements.SelectMany(Function(rel) rel.RelatedElements)
            For Each cc As IIfcProduct In containedElements
                Dim childEl As TORTERIOIfcElement = Nothing
                If pIfcViewerInterop.Elements.ContainsKey(cc.GlobalId.Value) Then
                    childEl = pIfcViewerInterop.Elements(cc.GlobalId.Value)
                    ' PlacementParent is assigned even when parentEl is Nothing, which overwrites
                    ' any earlier parent with Nothing.
                    childEl.PlacementParent = parentEl
                End If
                If parentEl IsNot Nothing AndAlso childEl IsNot Nothing Then
                    parentEl.PlacementChildren.Add(childEl)
                End If
            Next

        End If

        ' Decomposition children (IsDecomposedBy, for example storeys under a building) are both
        ' linked and recursed into, at any depth.
        Dim children As IEnumerable(Of IIfcObjectDefinition) = parent.IsDecomposedBy.SelectMany(Function(r) r.RelatedObjects)
        For Each item As IIfcObjectDefinition In children
            Dim childEl As TORTERIOIfcElement = Nothing
            If pIfcViewerInterop.Elements.ContainsKey(item.GlobalId.Value) Then
                childEl = pIfcViewerInterop.Elements(item.GlobalId.Value)
                childEl.PlacementParent = parentEl
            End If
            If parentEl IsNot Nothing AndAlso childEl IsNot Nothing Then
                parentEl.PlacementChildren.Add(childEl)
            End If

            ' Recursion happens for every child, found in Elements or not. This keeps deeper
            ' wrapped elements reachable below unwrapped intermediate objects.
            EnumSpatialHierachy(item, depth + 1)
        Next

    End Sub

    ''' <summary>
    ''' Only the first colour of each surface style's colour map is used. Styles without any colour
    ''' produce no TORTERIOIfcStyle.
    ''' </summary>
    Private Sub ReadIfcModelStyles(ByVal store As Xbim.Ifc.IfcStore, ByVal viewer As IIfcViewer)
        Dim ifcStyles As IEnumerable(Of IIfcSurfaceStyle)
        ' XbimTexture.Create builds the colour map from the style's rendering data. The new style
        ' takes the surface style's entity label and its first colour's RGBA. viewer.IfcStyles is
        ' appended to and never cleared here.
        ifcStyles = store.Model.Instances.OfType(Of IIfcSurfaceStyle)()
        For Each surfaceStyle As IIfcSurfaceStyle In ifcStyles
            Dim myTexture As Xbim.Ifc.XbimTexture
            myTexture = Xbim.Ifc.XbimTexture.Create(surfaceStyle)
            If myTexture.ColourMap.Count > 0 Then
                Dim myColor As Xbim.Ifc.XbimColour = myTexture.ColourMap(0)
                Dim myStyle As New TORTERIOIfcStyle(surfaceStyle.EntityLabel, surfaceStyle.Name.ToString, myColor.Red, myColor.Green, myColor.Blue, myColor.Alpha)
                viewer.IfcStyles.Add(myStyle)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reads the viewer's SelectedItemProperty dependency property, so only a single picked item is
    ''' handled. A pick that is missing from Elements, or a cleared pick (Nothing), leaves the
    ''' current selection alone and raises no event.
    ''' </summary>
    Private Sub IFC_OnSelectedElementChanged(ByVal sender As Object, ByVal e As EventArgs)
        If (pIFC_IgnoreSelectionChanged) Then
            Return
        End If
        Dim selectedObject As IIfcRoot
        selectedObject = CType(CType(sender, Xbim.Viewer.XbimViewer).GetValue(Xbim.Viewer.XbimViewer.SelectedItemProperty), IIfcRoot)
        If selectedObject IsNot Nothing Then
            ' The IFC GlobalId is converted to its string form to match the dictionary key.
            If (pIfcViewerInterop.Elements.ContainsKey(selectedObject.GlobalId)) Then
                pIfcViewerInterop.SelectedElements.Clear()
                pIfcViewerInterop.SelectedElements.Add(pIfcViewerInterop.Elements(selectedObject.GlobalId))
                pIfcViewerInterop.RaiseSelectionChangedEvent()
            End If
        End If
    End Sub

    ''' <summary>
    ''' One-shot timer: it disables itself before zooming, so each start gives exactly one zoom. The
    ''' target graph object must already be in Tag, and 5 is passed through to ZoomOnElement.
    ''' </summary>
    Private Sub IFC_OnSelectionTimer(sender As System.Object, e As System.EventArgs) Handles pIFC_SelectionTimer.Tick
        pIFC_SelectionTimer.Enabled = False

        ZoomOnElement(CType(pIFC_SelectionTimer.Tag, ISHGBase), 5)
    End Sub

    ''' <summary>
    ''' Acts only while an IFC model is loaded. Only the first selected graph object is forwarded,
    ''' so a multi-selection highlights one IFC element at most.
    ''' </summary>
    Private Sub IFC_OnXmlDocSelectedElementChanged(ByVal sender As Object, ByVal e As UICuesEventArgs)

        If pIFC_IgnoreSelectionChanged Then Return
        If pIFCViewer?.Model IsNot Nothing Then
            If XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 Then
                Dim g As ISHGBase = XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0)
                pIfcViewerInterop.SelectIfcElementFromGraphObject(g)
            End If
        End If

    End Sub

#End Region

#Region "Kontextmenü"

    Private Sub tsbPrintQuick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintQuick.Click

        ' Falls back to an empty string when no default PDF printer is configured. That case shows
        ' an information message and prints nothing.
        Dim myDefaultName As String = PropertyService.Get("ELDATIAView.Printing.DefaultPDFPrinter", "")

        If myDefaultName <> String.Empty Then
            Dim myPrinter As New DocumentPrinter
            myPrinter.QuickPrintUnscaled(Me, myDefaultName)
        Else
            MsgBox(ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$tsbPrintQuick_Click"), MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub tsbSaveXMLDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSaveXMLDoc.Click
        RaiseEvent SaveXML(sender, e)
    End Sub

    ''' <summary>
    ''' This button and tsbCopyProperties both raise CopyProperties(False). Only
    ''' tsbCopyAllProperties passes True.
    ''' </summary>
    Private Sub tsbCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopy.Click
        RaiseEvent CopyProperties(False)
    End Sub

    Private Sub tsbCopyProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopyProperties.Click
        RaiseEvent CopyProperties(False)
    End Sub

    Private Sub tsbCopyAllProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbCopyAllProperties.Click
        RaiseEvent CopyProperties(True)
    End Sub

    ''' <summary>
    ''' Only SerializationException is caught and reported. Any other exception from a
    ''' PastProperties handler propagates to the caller.
    ''' </summary>
    Private Sub tsbPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPaste.Click
        Try
            RaiseEvent PastProperties()
        Catch ex As Runtime.Serialization.SerializationException
            LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$tsbPaste_Click"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$PastProperties_TITLE"), ex)
        End Try
    End Sub

    Private Sub tsbThemeReport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbThemeReport.Click
        RaiseEvent OpenThemeReportForm(False)
    End Sub

    Private Sub tsbCopyImage_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCopyImage.Click
        Try
            ' Pixel coordinate space is requested, and GetBitmap is expected to fill args.Image.
            ' Any failure, including a non-Bitmap image, lands in the catch and is shown as an
            ' error.
            Dim args As New ImageEventArgs
            args.CoordSpace = ImageEventArgs.CoordinateSpace.Pixel
            GetBitmap(args)
            Dim m_Image As Bitmap = CType(args.Image, Bitmap)
            System.Windows.Forms.Clipboard.SetImage(m_Image)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$tsbCopyImage_Click"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$tsbAdmin_Click_TITLE"), ex)
        End Try
    End Sub

    Private Sub tsbCopyMeta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCopyMeta.Click

        ' This is the WPF dialog, whose ShowDialog returns a nullable Boolean. If treats both
        ' False (cancel) and Nothing as not confirmed.
        Dim myFileDialog As New Microsoft.Win32.SaveFileDialog
        myFileDialog.Filter = "Vektorgrafiken (*.emf)|*.emf"
        myFileDialog.CheckPathExists = True
        If myFileDialog.ShowDialog() Then
            If Not SaveVector(myFileDialog.FileName) Then
                LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$tsbCopyMeta_Click"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE"), Nothing)
            End If
        End If

    End Sub

#End Region

#Region "Theme Report"

    ''' <summary>
    ''' A click on the split button's main part opens the theme report without a selection. When the
    ''' drop-down arrow was pressed, nothing happens here and the menu items handle the choice.
    ''' </summary>
    Private Sub ToolStripSplitButton1_ButtonClick(sender As Object, e As EventArgs) Handles ToolStripSplitButton1.ButtonClick

        If Not Me.ToolStripSplitButton1.DropDownButtonPressed Then
            RaiseEvent OpenThemeReportForm(False)
        End If

    End Sub

    Private Sub MitSelektiertenObjektenStartenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MitSelektiertenObjektenStartenToolStripMenuItem.Click
        ' Requires at least one selected graph object. Otherwise a message is shown and no event
        ' is raised.
        If XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 Then
            RaiseEvent OpenThemeReportForm(True)
        Else
            MsgBox(ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$MitSelektiertenObjektenStartenToolStripMenuItem_Click"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub stmColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles stmColor.Click
        Try
            ' Each of these handlers flips its session flag relative to the value currently
            ' stored. The three flags are independent of one another.
            SessionService.Set("PropertyColor_SetColoringOnOff", Not SessionService.[Get]("PropertyColor_SetColoringOnOff"))
        Catch ex As Exception
            LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$stmColor_Click"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE"), ex)
        End Try
    End Sub

    Private Sub stmColorLegend_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles stmColorLegend.Click
        Try
            SessionService.Set("PropertyColor_SetDrawLegend", Not SessionService.[Get]("PropertyColor_SetDrawLegend"))
        Catch ex As Exception
            LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$stmColorLegend_Click"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE"), ex)
        End Try
    End Sub

    Private Sub stmAnnotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles stmAnnotate.Click
        Try
            SessionService.Set("Annotate_SetAnnotateOnOff", Not SessionService.[Get]("Annotate_SetAnnotateOnOff"))
        Catch ex As Exception
            LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$stmAnnotate_Click"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE"), ex)
        End Try
    End Sub

    Private Sub stmColorAnnotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles stmColorAnnotate.Click
        Try
            ' The combined state lives in the button's Tag and starts as Nothing, which is treated
            ' as True. The first click therefore stores False, then True, and so on, and all three
            ' flags are forced to that single value whatever their separate states were.
            If tsddbColorAnnotation.Tag Is Nothing Then tsddbColorAnnotation.Tag = True
            tsddbColorAnnotation.Tag = Not tsddbColorAnnotation.Tag
            Dim myValue As Boolean = tsddbColorAnnotation.Tag
            SessionService.Set("Annotate_SetAnnotateOnOff", myValue)
            SessionService.Set("PropertyColor_SetDrawLegend", myValue)
            SessionService.Set("PropertyColor_SetColoringOnOff", myValue)
        Catch ex As Exception
            LogHandler.ShowError(GetType(ViewerDoc), ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MessageTextError$stmColorAnnotate_Click"), ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE"), ex)
        End Try
    End Sub

    Private Sub tsbCategories_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbCategories.SelectedIndexChanged
        ' The placeholder entry "keine" is written through as a category name like any other
        ' entry.
        TORTERIOTheme.CurrentCategory = tsbCategories.Text
    End Sub

    ''' <summary>
    ''' Rebuilds the category drop-down from every theme of the main document, keeping the current
    ''' choice when it still exists. The hashtable maps each category name to the index returned by
    ''' Items.Add, so a name shared by several themes appears once. For example, themes with
    ''' categories A,B and B,C give keine=0, A=1, B=2, C=3.
    ''' </summary>
    Friend Sub UpdateCategoryList(ByVal sender As Object, ByVal e As EventArgs)
        If Not XMLDoc.MainXMLDoc Is Nothing AndAlso Not XMLDoc.MainXMLDoc.Themes Is Nothing Then
            Dim myTable As New Hashtable
            Dim myCurrentCategory As String = ""
            ' The text is captured before the list is cleared, because ResetText and Items.Clear
            ' discard it.
            If tsbCategories.Text.Length > 0 Then myCurrentCategory = tsbCategories.Text

            tsbCategories.ComboBox.ResetText()
            tsbCategories.Items.Clear()
            tsbCategories.Items.Add("keine")

            For Each myTheme As TORTERIOTheme In XMLDoc.MainXMLDoc.Themes
                If Not myTheme.Categories Is Nothing Then
                    For Each myCategory As TORTERIOCategory In myTheme.Categories
                        If myTable.Item(myCategory.Name) Is Nothing Then myTable.Add(myCategory.Name, tsbCategories.Items.Add(myCategory.Name))
                    Next
                End If
            Next

            ' A category that no longer exists falls back to index 0, "keine". Setting
            ' SelectedIndex raises SelectedIndexChanged, which also writes the text to
            ' TORTERIOTheme.CurrentCategory.
            If myCurrentCategory.Length > 0 AndAlso myTable.Item(myCurrentCategory) IsNot Nothing Then
                tsbCategories.SelectedIndex = CInt(myTable.Item(myCurrentCategory))
            Else
                tsbCategories.SelectedIndex = 0
            End If
        End If
    End Sub

#End Region

    Private Sub tsbNavBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNavBack.Click
        ' The current drawing is pushed to the front of the forward list before the back entry is
        ' popped. Both lists are used as stacks with index 0 as the top. The button is enabled
        ' only while pBackLinks has entries, and Item(0) relies on that.
        pForwardLinks.Insert(0, Me.DWFPath)
        tsbNavForward.Enabled = True
        Dim myPath As String = pBackLinks.Item(0)
        pBackLinks.RemoveAt(0)

        If pBackLinks.Count = 0 Then
            tsbNavBack.Enabled = False
        End If

        OpenDrawing(myPath, False)
    End Sub

    ''' <summary>
    ''' Pops the top forward entry and disables the button when none remain. This handler pushes
    ''' nothing onto pBackLinks.
    ''' </summary>
    Private Sub tsbNavForward_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbNavForward.Click
        Dim myPath As String = pForwardLinks.Item(0)
        pForwardLinks.RemoveAt(0)

        If pForwardLinks.Count = 0 Then
            tsbNavForward.Enabled = False
        End If

        OpenDrawing(myPath, True)
    End Sub

    Private Sub tsbLoadMapAustria_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsbLoadMapAustria.Click
        ' Opens the active project's root DWF as the start plan, passing False to the
        ' OpenStartPlan handlers.
        RaiseEvent OpenStartPlan(XMLProject.ActiveProject.RootDWF, False)
    End Sub

End Class
