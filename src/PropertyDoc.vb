' Provides the dockable properties panel: a property grid plus toolstrip buttons that act on the
' graph document of the current XML document. Selection mode, graph edit mode, snap mode and
' deselection are all applied to that shared current document. The button Tag and the application
' setting hold the panel's state, so DrawingChanged can apply it again to whatever graph document
' is current. The plug-in manager must be assigned before any property edit, because the change
' handler reads its data providers to publish edits to graph elements.
Imports TORTERIO.XMLStructure
Imports TORTERIO.PlugInLib
Imports TORTERIO.TORTERIO2DEngine
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects
Imports TORTERIO.TORTERIO_Theming
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments

Public Class PropertyDoc
    Implements IPropertyGrid

#Region "private Member"
    Private pDropEvent As Boolean
#End Region

#Region "private Property"
    ''' <summary>
    ''' Passes straight through to the property grid, so whatever the host assigns here is what the
    ''' grid shows and edits.
    ''' </summary>
    Public Property SelectedObject() As Object Implements TORTERIO.PlugInLib.IPropertyGrid.SelectedObject
        Get
            Return prgObject.SelectedObject
        End Get
        Set(ByVal value As Object)
            prgObject.SelectedObject = value
        End Set
    End Property
    Public Property SelectedObjects() As Object() Implements TORTERIO.PlugInLib.IPropertyGrid.SelectedObjects
        Get
            Return prgObject.SelectedObjects
        End Get
        Set(ByVal value As Object())
            prgObject.SelectedObjects = value
        End Set
    End Property
#End Region
#Region "public Property"
    Private m_PluginManager As TORTERIO.PlugInLib.PlugInManager

    ''' <summary>
    ''' Registering this form and the grid's toolstrip as extension points lets plug-ins add to
    ''' them; value is dereferenced directly, so assigning Nothing throws.
    ''' </summary>
    Public Property PluginMangager() As PlugInManager
        Get
            Return m_PluginManager
        End Get
        Set(ByVal value As PlugInManager)
            m_PluginManager = value
            value.SetExtensionPoint(Infrastructure.ExtensionPoints.ELDATIAView_PropertyDoc_MainWindow, Me)

            value.SetExtensionPoint(Infrastructure.ExtensionPoints.ELDATIAView_PropertyDoc_Toolstrip, prgObject.ToolStrip)
        End Set
    End Property

    Public Property SelectedBaseElement As Object
#End Region

    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Runs after InitializeComponent because it writes to toolstrip buttons that only exist
        ' once the designer code has created them.
        ApplyLocalization()
        ' Add any initialization after the InitializeComponent() call.
        'Hilfedatei zuweisen, dazu ist nur einmal der Name der Chm-Datei und der
        'Namespace anzugeben. Diese weisen alle Bestandteile des TORTERIO-Systems zu.
        HelpProvider1.HelpNamespace = TORTERIO.PlugInLib.PlugInManager.OnlineHelpURL & "dwf-layer/dwf-layer"
        ' The toolstrip gets an image list so buttons added to it, including those from plug-ins,
        ' can refer to images from it.
        prgObject.ToolStrip.ImageList = imgDefaultToolStrip
        'Icons für die Forms zuweisen
        Me.Icon = Win32.Win32API.IconFromBitmap(Global.TORTERIO.My.Resources.Resources.plugin_Eigenschaften_32)
    End Sub
    Private Sub ApplyLocalization()
        'Alle String-Konstanten Lokalisieren
        Me.TabText = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.Tabtext$Tabtext")
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.Text$Test")
        Me.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.ToolTipText$ToolTipText")
        tsbHelp1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.ToolStripButton$tsbHelp1")
        tsbDeselectAll1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.ToolStripButton$tsbDeselectAll1")
        tsbObjectSnap.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.ToolStripButton$tsbObjectSnap")
        tsbSelectMode1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.ToolStripButton$tsbSelectMode1")
        tsbSwitchGraphEditMode1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PropertyDoc.ToolStripButton$tsbSwitchGraphEditMode1")

    End Sub
    Private Sub PropertyDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The property ends at False; setting True first means the final assignment is an actual
        ' change of value rather than repeating the current one.
        prgObject.UseCompatibleTextRendering = True
        prgObject.UseCompatibleTextRendering = False


    End Sub

    ''' <summary>
    ''' Füllt den Contextmenu des Propertywindows mit Possible- und aktuellen Values.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AddSelItem2DropDown()


    End Sub

    ''' <summary>
    ''' Toggles between single and multi selection on the current graph document; any mode other
    ''' than Single_Select switches back to single. The Tag records the choice so DrawingChanged can
    ''' apply it to a newly current document.
    ''' </summary>
    Private Sub tsbSelectMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelectMode1.Click
        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso _
          Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
            If XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = ISHGDocument.SelectionModeEnum.Single_Select Then
                tsbSelectMode1.Image = imgGraphSymbols.Images("SelMulti")
                tsbSelectMode1.Tag = "selmulti"
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = ISHGDocument.SelectionModeEnum.MultiSelect
            Else
                tsbSelectMode1.Image = imgGraphSymbols.Images("SelSingle")
                tsbSelectMode1.Tag = "selsingle"
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectionMode = ISHGDocument.SelectionModeEnum.Single_Select
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the button image from the stored Tag; a Tag that is neither value, including Nothing,
    ''' falls back to the single-select image.
    ''' </summary>
    Private Sub setSelectButtonState()
        If tsbSelectMode1.Tag = "selsingle" Then
            tsbSelectMode1.Image = imgGraphSymbols.Images("SelSingle")
        ElseIf tsbSelectMode1.Tag = "selmulti" Then
            tsbSelectMode1.Image = imgGraphSymbols.Images("SelMulti")
        Else
            tsbSelectMode1.Image = imgGraphSymbols.Images("SelSingle")

        End If

    End Sub

    ''' <summary>
    ''' Does nothing when no document or graph document is current.
    ''' </summary>
    Private Sub tsbDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDeselectAll1.Click
        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso _
           Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
            XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.DeselectObjects()
        End If

    End Sub

    ''' <summary>
    ''' Flips the stored setting and the icon first, then applies it to the current graph document.
    ''' If there is no current document the exception is swallowed, so the setting and icon still
    ''' change and DrawingChanged applies them later.
    ''' </summary>
    Private Sub tsbSwitchGraphEditMode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSwitchGraphEditMode1.Click
        Try
            If My.Settings.as_GraphEditMode Then
                My.Settings.as_GraphEditMode = False
                tsbSwitchGraphEditMode1.Image = imgFormIcons.Images("GraphEdit_OFF")
            Else
                My.Settings.as_GraphEditMode = True
                tsbSwitchGraphEditMode1.Image = imgFormIcons.Images("GraphEdit_ON")
            End If
            XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.GraphEditmode = My.Settings.as_GraphEditMode
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The dialog is seeded with the current snap mode and its result is written back only on OK;
    ''' on Cancel the document keeps its old mode.
    ''' </summary>
    Private Sub tsbObjectSnap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbObjectSnap.Click
        If Not XMLDocument.XMLDoc.CurrentXMLDoc Is Nothing AndAlso _
    Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
            Dim l_Dlg As New FSnapPointMode(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc)
            l_Dlg.SnapMode = XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SnapMode
            If l_Dlg.ShowDialog = DialogResult.OK Then
                XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SnapMode = l_Dlg.SnapMode
            End If
            l_Dlg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Closing by the user only hides the panel, so the same instance, its grid and its registered
    ''' extension points stay alive. Other close reasons, such as application shutdown, are not
    ''' cancelled.
    ''' </summary>
    Private Sub PropertyDoc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub


    ''' <summary>
    ''' Pushes the panel's stored state onto the current graph document and resyncs the button
    ''' images. For example, with Tag "selmulti" and the setting True, the document gets MultiSelect
    ''' and edit mode on, and the buttons show the multi-select and GraphEdit_ON images.
    ''' CurrentXMLDoc is not checked for Nothing; that case ends in the empty Catch, like any other
    ''' error here.
    ''' </summary>
    Public Sub DrawingChanged()
        Try
            If Not XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
                With XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc
                    .GraphEditmode = My.Settings.as_GraphEditMode
                    tsbSwitchGraphEditMode1.Image = imgFormIcons.Images(IIf(.GraphEditmode, "GraphEdit_ON", "GraphEdit_OFF"))
                    ' A Tag never set by a click defaults to single select, so the first drawing
                    ' starts in single-select mode.
                    If tsbSelectMode1.Tag Is Nothing Then tsbSelectMode1.Tag = "selsingle"
                    .SelectionMode = IIf(tsbSelectMode1.Tag = "selsingle", ISHGDocument.SelectionModeEnum.Single_Select, ISHGDocument.SelectionModeEnum.MultiSelect)
                    setSelectButtonState()

                End With
            End If

        Catch ex As Exception
        End Try
    End Sub

    Private Sub tsbHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbHelp1.Click
        TORTERIO.PlugInLib.PlugInManager.ShowHelp(Me, "ms-its:hilfesystem.chm::/" & "eigenschaften.chm::/" & "eigenschaften.htm#EigenschaftenUeberschrift")

    End Sub

    ''' <summary>
    ''' Runs only when a provider named "BaseObjectData" is registered. It publishes only when the
    ''' grid shows a TORTERIOTypeDescriptor and exactly one graph object is selected whose ELDATIAId
    ''' is empty. Edits to multiple selections or to other object types are not published.
    ''' </summary>
    Private Sub prgObject_PropertyValueChanged(ByVal s As System.Object, ByVal e As System.Windows.Forms.PropertyValueChangedEventArgs) Handles prgObject.PropertyValueChanged
        Try
            If Me.PluginMangager.ElementsDataProviders.ContainsKey("BaseObjectData") = True Then
                Dim ldc As TORTERIO.XMLStructure.IElementsDataProvider = Me.PluginMangager.ElementsDataProviders("BaseObjectData")
                'Wir wollen nur im Fall eines Grafikelements, entsprechender Change-Handling durchführen
                If Me.SelectedObject IsNot Nothing AndAlso TypeOf Me.SelectedObject Is TORTERIOTypeDescriptor _
                                        AndAlso XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count = 1 _
                                        AndAlso CType(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0), ISHGBase).ELDATIAId = String.Empty Then
                    'Der ElementsDataProvider erwartet eine Collection von GraphDoc.Elements
                    Dim l_list As Generic.List(Of TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase) = New List(Of TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase)
                    ' The provider receives a one-element list holding the single selected
                    ' element, which has an empty ELDATIAId.
                    l_list.Add(CType(XMLDocument.XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects(0), ISHGBase))
                    ldc.PublishData(CType(l_list, IList))
                End If

            End If

        Catch ex As Exception
            ' Any failure, including a plug-in manager that was never assigned, is logged with its
            ' type and stack text instead of reaching the grid.
            LogHandler.LogError(Me.GetType, ex.ToString, ex)
        End Try
    End Sub


End Class
