' Shows the document's layer hierarchy as a checkbox tree and edits the selected layer through a
' property grid. LoadLayers rebuilds the tree from the current document's LayerManager and fills
' m_Layers. Clicks, keys, label edits and context-menu commands then change layers on the
' LayerManager: freezing, renaming, creating, deleting, copying and theme swapping. Most edits
' raise RequestRedraw so the host can repaint the drawing. After structural changes, LoadLayers
' runs again, and tree nodes are matched back to layers through their Tag.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.TORTERIOTypeDescriptor
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIO.PlugInLib.PlugInManager
Imports TORTERIO.Utilites.M_Utilities
Imports TORTERIO.XMLStructure.XMLDocument


''' <summary>
''' Docked layer window. Every tree node keeps its TORTERIOLayer in Tag, and a node's checkbox is
''' the inverse of Frozen: checked means thawed. The tree has two roots, the "TORTERIO" layer and,
''' if present, the "Thematiken" layer.
''' </summary>
Public Class LayerDoc
    ''' <summary>
    ''' Category under which FillPropertyGrid groups every layer property in the grid.
    ''' </summary>
    Private Const CategoryName As String = "Ebeneneigenschaften"

    ''' <summary>
    ''' Raised after any change that can alter how layers are drawn. The host is expected to repaint
    ''' on it.
    ''' </summary>
    Public Event RequestRedraw(ByVal sender As Object, ByVal e As System.EventArgs)

    ''' <summary>
    ''' Maps layer name to layer for the layers LoadLayers adds while walking the tree, including
    ''' sublayers of the "Thematiken" root but not that root itself. CopyEbene passes it to the
    ''' parent-selection dialog as the list of candidate parents.
    ''' </summary>
    Private m_Layers As New Dictionary(Of String, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)

    Public Sub New()
        InitializeComponent()
        ' Help namespace for the form's HelpProvider. It is built from the shared online help base
        ' address plus the layer page.
        Me.HelpProvider1.HelpNamespace = OnlineHelpURL & "Ebenen/Ebenen"
        Me.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.Ebenen_32)
    End Sub

    Private Sub trvLayer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles trvLayer.KeyDown
        ' F5 in the tree rebuilds it from the document, like the reload button.
        If e.KeyCode = Keys.F5 Then
            Call Me.LoadLayers()
        End If
    End Sub

    Private Sub trvLayer_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvLayer.NodeMouseDoubleClick
        ' Only nodes whose Tag holds a layer can become the current layer. The LayerManager looks
        ' the layer up by its name.
        If Not e.Node.Tag Is Nothing And TypeOf e.Node.Tag Is TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer Then

            XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.SetCurrentLayer(CStr(e.Node.Tag.Name))

        End If

    End Sub

    Private Sub trvLayer_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvLayer.NodeMouseClick

        ' Syncs Frozen from the node's checkbox on every left click, keeping checked equal to
        ' thawed. Keyboard toggles are handled separately in trvLayer_AfterCheck.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            CType(e.Node.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).Frozen = Not e.Node.Checked
            RaiseEvent RequestRedraw(Me, New System.EventArgs)
        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' Selects the clicked node first. NEWLAYER, FreezeBranch and ThawBranch act on
            ' SelectedNode, not on the item's Tag.
            Me.trvLayer.SelectedNode = e.Node
            Dim oCtxMenu As New ContextMenuStrip
            ' Assigning selected objects to a layer is offered only when the drawing has a
            ' selection.
            If XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects.Count > 0 Then
                Dim sitem As ToolStripItem = oCtxMenu.Items.Add("Ebene setzen")
                ' Each menu item carries the clicked node's layer in Tag, so
                ' LayerContextMenuClicked knows which layer the command targets.
                sitem.Tag = e.Node.Tag
                sitem.Name = "SETLAYER"
                oCtxMenu.Items.Add(New ToolStripSeparator)
            End If

            Dim nItem As ToolStripItem = oCtxMenu.Items.Add("Ebene anlegen")
            nItem.Tag = e.Node.Tag
            nItem.Image = My.Resources.LayerNeu
            nItem.Name = "NEWLAYER"

            Dim dItem As ToolStripItem = oCtxMenu.Items.Add("Ebene Löschen")
            dItem.Tag = e.Node.Tag
            dItem.Image = My.Resources.icon_delete
            dItem.Name = "DELLAYER"

            ' Copying and theme swapping are not offered for the "TORTERIO" layer or for a layer
            ' named "LayerDoc".
            If (e.Node.Tag.Name <> "TORTERIO" And e.Node.Tag.Name <> "LayerDoc") Then
                Dim oItem As ToolStripItem = oCtxMenu.Items.Add("Ebene kopieren")
                oItem.Tag = e.Node.Tag
                oItem.Name = "COPYEBENE"
            End If

            If (e.Node.Tag.Name <> "TORTERIO" And e.Node.Tag.Name <> "LayerDoc") Then
                Dim oItem As ToolStripItem = oCtxMenu.Items.Add("Ebene kopieren mit Thematausch")
                oItem.Tag = e.Node.Tag
                oItem.Name = "COPYCHANGEEBENE"
            End If

            If (e.Node.Tag.Name <> "TORTERIO" And e.Node.Tag.Name <> "LayerDoc") Then
                Dim oItem As ToolStripItem = oCtxMenu.Items.Add("Thema tauschen")
                oItem.Tag = e.Node.Tag
                oItem.Name = "CHANGETHEMA"
            End If

            oCtxMenu.Items.Add(New ToolStripSeparator)
            Dim aritem As ToolStripItem = oCtxMenu.Items.Add("Gesamten Ast frieren")
            aritem.Tag = e.Node.Tag
            aritem.Name = "FreezeBranch"

            Dim tritem As ToolStripItem = oCtxMenu.Items.Add("Gesamten Ast tauen")
            tritem.Tag = e.Node.Tag
            tritem.Name = "ThawBranch"

            oCtxMenu.Items.Add(New ToolStripSeparator)

            Dim aaitem As ToolStripItem = oCtxMenu.Items.Add("Alle Ebenen frieren")
            aaitem.Tag = e.Node.Tag
            aaitem.Name = "FreezeAll"

            Dim atitem As ToolStripItem = oCtxMenu.Items.Add("Alle Ebenen tauen")
            atitem.Tag = e.Node.Tag
            atitem.Name = "ThawAll"

            ' The menu is created anew on every right click. It is wired to the shared click
            ' dispatcher here.
            AddHandler oCtxMenu.ItemClicked, AddressOf LayerContextMenuClicked
            ' Disposal is queued with BeginInvoke so the menu is not disposed while its own Closed
            ' event is still running.
            AddHandler oCtxMenu.Closed, Sub(s, ev) Me.BeginInvoke(New MethodInvoker(AddressOf oCtxMenu.Dispose))

            ' Shows the menu at the click position, in tree coordinates.
            oCtxMenu.Show(Me.trvLayer, New Drawing.Point(e.X, e.Y))
        End If

    End Sub

    Private Sub LayerContextMenuClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        ' The menu is closed before the action runs, so any dialog the action opens appears with
        ' the menu already gone.
        CType(sender, ToolStripDropDown).Close()

        ' Dispatches on the item Name set when the menu was built.
        Select Case e.ClickedItem.Name

            Case "SETLAYER"
                If e.ClickedItem.Tag IsNot Nothing Then
                    ' Every selected drawing object is moved to the layer by assigning the layer's
                    ' name to LayerName.
                    For Each obj As Object In XMLDoc.CurrentXMLDoc.GraphDoc.SelectedObjects
                        CType(obj, TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase).LayerName = CType(e.ClickedItem.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).Name
                    Next
                End If
            Case "NEWLAYER"
                ' Reuses the toolbar handler. It adds the new layer under SelectedNode, which the
                ' right click has already set to the clicked node.
                Call Me.cmdNewGLayer_Click(Me, New System.EventArgs)

            Case "DELLAYER"
                RemoveLayer(CType(e.ClickedItem.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer))

            Case "ONLYTHISSELECTABLE"
                SetSelectAbleLayer(e.ClickedItem.Tag.name, "")

            Case "ALLSELECTABLE"
                SetSelectAbleLayer("", "")
            Case "ALLBUTTHISSELECTABLE"
                SetSelectAbleLayer("", e.ClickedItem.Tag.name)

            Case "FreezeAll"
                ' FreezeAll and ThawAll start at the tree roots, so the root layers change too.
                SetSubLayerFreezeState(Me.trvLayer.Nodes, True, True)

            Case "ThawAll"
                SetSubLayerFreezeState(Me.trvLayer.Nodes, False, True)

            Case "FreezeBranch"
                ' Only the descendants of the selected node change, not the node itself. For
                ' example, freezing the branch on "TORTERIO" freezes every layer below it while
                ' "TORTERIO" keeps its state.
                SetSubLayerFreezeState(Me.trvLayer.SelectedNode.Nodes, True, True)

            Case "ThawBranch"
                SetSubLayerFreezeState(Me.trvLayer.SelectedNode.Nodes, False, True)

            Case "COPYEBENE"
                CopyEbene(CType(e.ClickedItem.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer))

            Case "COPYCHANGEEBENE"
                CopyEbene(CType(e.ClickedItem.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer), True)

            Case "CHANGETHEMA"
                ' Theme swapping on a single layer goes through the same dialog path as a copy,
                ' using a one-element list.
                ChangeThema(New List(Of TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)({CType(e.ClickedItem.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)}))

        End Select

        ' Runs after every command, including dialogs the user cancelled.
        RaiseEvent RequestRedraw(Me, New System.EventArgs)

    End Sub

    ''' <summary>
    ''' Sets which layers can be selected. Both names empty makes every layer selectable. Only
    ''' OnlyLAyer set makes just that layer selectable. Only ButLayer set makes every layer except
    ''' that one selectable. When both are set, nothing changes.
    ''' </summary>
    Private Sub SetSelectAbleLayer(ByVal OnlyLAyer As String, ByVal ButLayer As String)

        If OnlyLAyer = "" AndAlso ButLayer = "" Then
            For Each tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer In XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.Layers
                tLayer.SelectAble = True
            Next

        ElseIf OnlyLAyer <> "" AndAlso ButLayer = "" Then
            For Each tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer In XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.Layers
                If tLayer.Name = OnlyLAyer Then
                    tLayer.SelectAble = True
                Else
                    tLayer.SelectAble = False
                End If
            Next

        ElseIf OnlyLAyer = "" AndAlso ButLayer <> "" Then
            For Each tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer In XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.Layers
                If tLayer.Name = ButLayer Then
                    tLayer.SelectAble = False
                Else
                    tLayer.SelectAble = True
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Applies a frozen state to every node in the collection, and to all descendants when Rekursiv
    ''' is True. Children are handled before their parent.
    ''' </summary>
    Private Sub SetSubLayerFreezeState(ByVal nodes As TreeNodeCollection, ByVal State As Boolean, ByVal Rekursiv As Boolean)
        For Each tnode As TreeNode In nodes
            If Rekursiv AndAlso tnode.Nodes.Count > 0 Then
                Call SetSubLayerFreezeState(tnode.Nodes, State, Rekursiv)
            End If
            Dim tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = CType(tnode.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
            ' The checkbox is set to the inverse of State to keep checked equal to thawed. The
            ' change is programmatic, so trvLayer_AfterCheck ignores it.
            tnode.Checked = Not State
            tLayer.Frozen = State
        Next
    End Sub

    Private Sub cmdNewGLayer_Click(sender As Object, e As System.EventArgs) Handles cmdNewGLayer.Click
        ' Static, so the number survives between calls and is never reset. Each new name therefore
        ' uses a higher number than the last, even after layers are deleted.
        Static counter As Integer = 0
        Dim tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = Nothing
        ' Nothing is created without a selected node, because the new layer becomes a child of the
        ' selected layer.
        If Not Me.trvLayer.SelectedNode Is Nothing Then
            ' Probes "Layer1", "Layer2" and so on until a name is free. Example: with counter at 0
            ' and Layer1 and Layer2 existing, the loop stops at 3 and creates "Layer3". The next
            ' call starts probing at 4.
            Do
                counter += 1
                tLayer = XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.GetLayer("Layer" & CStr(counter))
            Loop While Not tLayer Is Nothing

            tLayer = XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.AddLayer("Layer" & CStr(counter),
                 CType(Me.trvLayer.SelectedNode.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).Name)


            ' Draws the child one step after its parent. A parent with DrawOrder 5 gives the new
            ' layer 6.
            tLayer.DrawOrder = CType(Me.trvLayer.SelectedNode.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).DrawOrder + 1

            ' The node key and text both equal the layer name.
            Dim NewNode As TreeNode = Me.trvLayer.SelectedNode.Nodes.Add("Layer" & CStr(counter), "Layer" & CStr(counter))
            NewNode.Tag = tLayer
            NewNode.EnsureVisible()
            ' Opens the label for editing at once. Committing the edit renames the layer through
            ' trvLayer_AfterLabelEdit.
            NewNode.BeginEdit()
        End If
    End Sub

    Private Sub trvLayer_BeforeLabelEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trvLayer.BeforeLabelEdit
        ' System layers cannot be renamed, so the edit is cancelled before it starts.
        If TryCast(e.Node.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).SystemLayer Then
            MsgBox("Achtung, diese Ebene ist eine vom System angelegte Ebene und kann nicht umbennant werden!", MsgBoxStyle.Exclamation, "Ebene umbennenen...")
            e.CancelEdit = True
        End If
    End Sub

    Private Sub trvLayer_AfterLabelEdit(sender As Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles trvLayer.AfterLabelEdit
        Dim oldLayerName As String = CType(e.Node.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).Name
        ' e.Label is Nothing when the edit ends without a change, and then nothing happens. The
        ' name "Thematiken" is refused silently by cancelling the edit.
        If e.Label IsNot Nothing AndAlso e.Label <> "Thematiken" Then
            ' On a name that fails CheckString, the edit is cancelled and reopened, so the user
            ' stays in edit mode until the name is valid or the edit is abandoned.
            If Not CheckString(e.Label) Then
                MsgBox("Bitte prüfen Sie den Ebenennamen!" & vbNewLine & "(Folgende Zeichen sind erlaubt: a-z, A-Z, 0-9 und _)", MsgBoxStyle.Exclamation, "Ebene umbenennen...")
                e.CancelEdit = True
                e.Node.BeginEdit()
            Else

                Dim curEbene As Boolean = False
                ' Whether the node is the current layer is checked before the rename. Afterwards
                ' the current layer is set again under the new name.
                If XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.CurrentLayer Is e.Node.Tag Then
                    curEbene = True
                End If

                ' A Nothing result from ChangeLayerName is treated as failure. The edit is
                ' cancelled and reopened, as for an invalid name.
                If XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.ChangeLayerName(CType(e.Node.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).Name,
                    e.Label) Is Nothing Then
                    MsgBox("Ein Fehler ist während des Umbennens der Ebene aufgetreten! Möglicherweise existiert bereits eine Ebene mit dem selben Name!", MsgBoxStyle.Exclamation)
                    e.CancelEdit = True
                    e.Node.BeginEdit()
                Else

                    If curEbene Then
                        XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.SetCurrentLayer(e.Label)
                    End If

                    ' Rebuilds the grid so it shows the new name.
                    Call FillPropertyGrid(CType(e.Node.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer))
                    Me.prgGLayer.Refresh()

                    ' If the "BaseObjectData" data provider plug-in is registered, all document
                    ' data is republished so it picks up the new layer name.
                    If PlugInManager.Instance.ElementsDataProviders.ContainsKey("BaseObjectData") Then
                        PlugInManager.Instance.ElementsDataProviders("BaseObjectData").PublishAll(XMLDoc.CurrentXMLDoc)
                    End If

                End If
            End If
        ElseIf e.Label IsNot Nothing Then
            e.CancelEdit = True
        End If
    End Sub

    ''' <summary>
    ''' Called by the alpha editor in the property grid while the opacity changes. It triggers a
    ''' repaint first.
    ''' </summary>
    Public Sub LayerAlphaChangedEvent(ByVal sender As Object, ByVal e As System.EventArgs)
        RaiseEvent RequestRedraw(Me, New System.EventArgs)

        ' Copies the layer's current alpha, reached late-bound through the grid's Tag, back into
        ' the descriptor's "Alpha" entry so the grid shows the value the editor set.
        Me.prgGLayer.SelectedObject("Alpha") = Me.prgGLayer.Tag.alpha

    End Sub

    ''' <summary>
    ''' Receives edits from the descriptor built in FillPropertyGrid. Because ChangeValueAutomatic
    ''' is False, values reach the layer only through this handler.
    ''' </summary>
    Private Sub LayerPropChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
        If TypeOf sender Is cTORTERIOProperty Then
            Dim callerLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = TryCast(CType(sender, cTORTERIOProperty).CallerClass, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
            If Not callerLayer Is Nothing Then

                ' The grid property name is matched against the layer's public properties by
                ' reflection.
                Dim minfos() As System.Reflection.PropertyInfo = callerLayer.GetType.GetProperties

                Dim tProp As cTORTERIOProperty = CType(sender, cTORTERIOProperty)
                ' Reads the new value from the descriptor, not from the event arguments.
                Dim value As Object = tProp.GetValue(tProp.ParentDescriptor)

                For i As Integer = 0 To minfos.GetUpperBound(0)
                    Try
                        ' The match ignores case. For example, the grid name "Draworder" reaches
                        ' DrawOrder, and "Selectable" reaches SelectAble.
                        If minfos(i).Name.ToUpper = e.PropertyName.ToUpper Then
                            ' A property that cannot take the value throws, and the empty Catch
                            ' skips it. The loop goes on and the redraw is still raised.
                            minfos(i).SetValue(callerLayer, value, Nothing)
                        End If

                    Catch ex As Exception

                    End Try
                Next
                RaiseEvent RequestRedraw(Me, New System.EventArgs)

            End If
        End If

    End Sub

    Private Sub trvLayer_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles _
    trvLayer.AfterSelect

        ' Each selection change shows the selected layer's properties.
        If Not e.Node.Tag Is Nothing And TypeOf e.Node.Tag Is TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer Then
            Call FillPropertyGrid(CType(e.Node.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer))
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh type descriptor for one layer, holding the values at this moment, and puts it
    ''' in the grid. Nothing happens for a Nothing layer.
    ''' </summary>
    Private Sub FillPropertyGrid(ByVal tlayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
        Dim tdes As TORTERIOTypeDescriptor
        If Not tlayer Is Nothing Then

            tdes = New TORTERIOTypeDescriptor

            ' The opacity editor calls LayerAlphaChangedEvent while the value changes, before the
            ' grid commits it.
            Dim AlphaUIEditor As New ISHGLayerUIEditor
            AlphaUIEditor.pAlphaValueChangedEventhandler = New System.EventHandler(AddressOf LayerAlphaChangedEvent)

            tdes.ChangeValueAutomatic = False
            AddHandler tdes.PropertyValueChanged, AddressOf LayerPropChanged

            ' The layer is stored in the grid's Tag for LayerAlphaChangedEvent.
            Me.prgGLayer.Tag = tlayer

            ' Each property's internal name must match a layer property name, ignoring case, for
            ' LayerPropChanged to write it back.
            tdes.AddProperty("InheritFromParent", "Von übergeordnetem übernehmen", GetType(Boolean), "", tlayer.InheritFromParent, CategoryName, New TypeConverters.BooleanConverter, False, False)
            tdes.AddProperty("Name", "Ebenename", GetType(String), "", tlayer.Name, CategoryName, False, True)
            tdes.AddProperty("Frozen", "Gefroren", GetType(Boolean), "", tlayer.Frozen, CategoryName, New TypeConverters.BooleanConverter, False, False)
            tdes.AddProperty("Selectable", "Selektierbar", GetType(Boolean), "", tlayer.SelectAble, CategoryName, New TypeConverters.BooleanConverter, False, False)
            tdes.AddProperty("Color", "Farbe", GetType(Drawing.Color), "", tlayer.Color, CategoryName, False, False)
            tdes.AddProperty("Alpha", "Deckungsgrad", GetType(Byte), "", tlayer.Alpha, CategoryName, AlphaUIEditor, False, False)
            tdes.AddProperty("Locked", "Gesperrt", GetType(Boolean), "", tlayer.Locked, CategoryName, New TypeConverters.BooleanConverter, False, False)
            tdes.AddProperty("LineWidth", "Linienstärke", GetType(Single), "", tlayer.LineWidth, CategoryName, False, False)
            tdes.AddProperty("Draworder", "Zeichenreihenfolge", GetType(Short), "", tlayer.DrawOrder, CategoryName, False, False)
            tdes.AddProperty("OutLineFullAlpha", "Umrandung stark zeichnen", GetType(Boolean), "", tlayer.OutLineFullAlpha, CategoryName, New TypeConverters.BooleanConverter, False, False)
            tdes.AddProperty("PrintAble", "Druckbar", GetType(Boolean), "", tlayer.PrintAble, CategoryName, New TypeConverters.BooleanConverter, False, False)

            ' CallerClass is how LayerPropChanged finds the layer again when a value changes.
            tdes.CallerClass = tlayer
            Me.prgGLayer.SelectedObject = tdes
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the tree from the current document and keeps the expanded and selected nodes by
    ''' FullPath. Every reload also makes "TORTERIO" the current layer and registers
    ''' MarkCurrentLayer as CurLayerChangedEv.
    ''' </summary>
    Public Sub LoadLayers()
        If Me.m_Layers Is Nothing Then
            Me.m_Layers = New Dictionary(Of String, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
        End If

        ' The map is cleared on every reload and refilled by the tree walk. A name already present
        ' makes Dictionary.Add throw.
        Me.m_Layers.Clear()

        Dim selectedPath As String = ""
        Dim nodepaths As New List(Of String)
        ' The selected path is captured before Nodes.Clear so the selection can be restored
        ' afterwards.
        If Not Me.trvLayer.SelectedNode Is Nothing Then
            selectedPath = Me.trvLayer.SelectedNode.FullPath
        End If

        ' Paths are captured before Nodes.Clear destroys the nodes. A path looks like
        ' "TORTERIO\Layer1\Layer2", so a renamed or moved layer loses its expanded state.
        For Each topnode As TreeNode In Me.trvLayer.Nodes
            nodepaths.AddRange(Me.GetExpandedNodes(topnode))
        Next


        Me.trvLayer.Nodes.Clear()

        If Not XMLDoc.CurrentXMLDoc Is Nothing AndAlso Not XMLDoc.CurrentXMLDoc.GraphDoc Is Nothing Then
            ' The "TORTERIO" layer is always taken as the first root, and the lookup assumes it
            ' exists.
            Dim tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.AllLayers.Item("TORTERIO")
            Me.m_Layers.Add(tLayer.Name, tLayer)
            XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.SetCurrentLayer(tLayer.Name)
            ' After each reload the LayerManager calls MarkCurrentLayer when its current layer
            ' changes.
            XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.CurLayerChangedEv = AddressOf MarkCurrentLayer
            Dim NewNode As TreeNode = Me.trvLayer.Nodes.Add(tLayer.Name)
            NewNode.Tag = tLayer
            ' The checkbox shows the inverse of Frozen.
            NewNode.Checked = Not tLayer.Frozen
            If Not tLayer.SubLayers Is Nothing AndAlso tLayer.SubLayers.Count > 0 Then
                Call Me.LayerTreeWalker(tLayer, NewNode)
            End If

            ' "Thematiken" becomes a second root only if the document has it. LayerTreeWalker
            ' skips it under any other parent.
            tLayer = XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.GetLayer("Thematiken")
            If Not tLayer Is Nothing Then
                NewNode = Me.trvLayer.Nodes.Add(tLayer.Name)
                NewNode.Tag = tLayer
                NewNode.Checked = Not tLayer.Frozen

                If Not tLayer.SubLayers Is Nothing AndAlso tLayer.SubLayers.Count > 0 Then
                    Call Me.LayerTreeWalker(tLayer, NewNode)
                End If
            End If

            ' Highlights the current layer's node with a light green background.
            Call MarkCurrentLayer()

        End If

        ' Expansion and selection are restored by matching saved FullPath strings against the
        ' rebuilt nodes.
        For Each topnode As TreeNode In Me.trvLayer.Nodes
            Call Me.SetExpandedNodes(topnode, nodepaths, selectedPath)
        Next

    End Sub

    ''' <summary>
    ''' Collects the FullPath of every expanded node in this subtree, parent before children.
    ''' </summary>
    Private Function GetExpandedNodes(ByVal node As TreeNode) As List(Of String)
        Dim result As New List(Of String)
        If node.IsExpanded Then
            result.Add(node.FullPath)
        End If
        For Each subnode As TreeNode In node.Nodes
            result.AddRange(Me.GetExpandedNodes(subnode))
        Next
        Return result
    End Function

    ''' <summary>
    ''' Expands each node whose path was saved and selects the node whose path equals selectedPath.
    ''' Matched paths are removed from the caller's list, so each one is used once.
    ''' </summary>
    Private Sub SetExpandedNodes(ByVal node As TreeNode, ByVal extendetPaths As List(Of String), Optional ByVal selectedPath As String = "")
        If extendetPaths.Contains(node.FullPath) Then
            ' Parents are visited before children, so a parent is expanded before its saved
            ' children are reached.
            node.Expand()
            extendetPaths.Remove(node.FullPath)
        End If
        If node.FullPath = selectedPath Then
            Me.trvLayer.SelectedNode = node
        End If
        For Each subnode As TreeNode In node.Nodes
            Call Me.SetExpandedNodes(subnode, extendetPaths, selectedPath)
        Next
    End Sub

#Region "Layers copy and change Thema"

    ''' <summary>
    ''' Duplicates every drawing object on oldlayer, matched by layer name, onto newlayer. Does
    ''' nothing unless both layers are given.
    ''' </summary>
    Public Sub CopyGraphObjects(ByVal oldlayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer, ByVal newlayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
        If Not oldlayer Is Nothing And Not newlayer Is Nothing Then
            ' Iterates over an array snapshot. AddGraphObject grows GraphObjects during the loop,
            ' and new copies are not visited again.
            For Each obj As Object In CType(XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects, ArrayList).ToArray

                If TypeOf obj Is TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase Then
                    Dim tobj As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase = CType(obj, TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase)

                    If tobj.Layer.Name = oldlayer.Name Then
                        Dim tnewobj As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase

                        ' Deep-copies the object by a binary serialize and deserialize round trip
                        ' through memory. The simple assembly format and the SOAPBinder govern how
                        ' the types are resolved on the way back.
                        Dim stream As New System.IO.MemoryStream
                        Dim Bformatter As New BinaryFormatter
                        Bformatter.AssemblyFormat = System.Runtime.Serialization.Formatters.FormatterAssemblyStyle.Simple
                        Bformatter.Binder = New XMLStructure.SOAPBinder
                        Bformatter.Serialize(stream, tobj)

                        ' Rewinds the stream so deserialization reads from the start of what was
                        ' just written.
                        stream.Position = 0
                        tnewobj = CType(Bformatter.Deserialize(stream), TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase)

                        stream.Close()


                        ' Copies are made editable whatever the original's read-only state.
                        tnewobj.IsReadonly = False

                        tnewobj.LayerName = newlayer.Name
                        ' A copy whose source has no Document is created but never added to any
                        ' document.
                        If Not tobj.Document Is Nothing Then
                            tobj.Document.AddGraphObject(tnewobj, tnewobj.LayerName)
                        End If
                    End If
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies a layer under parent and then recurses into its sublayers, each copy becoming the
    ''' parent of the next level. The result lists the copies parent first, depth first: A with
    ''' children B and C gives A', B', C'. parent must not be Nothing, because its Name is read.
    ''' </summary>
    Public Function CopyLayer(ByVal layer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer,
                 ByVal parent As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer,
                 Optional ByVal copyGObjects As Boolean = False,
                 Optional ByVal changeThema As Boolean = False) As List(Of TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
        Dim result As New List(Of TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)

        If Not layer Is Nothing Then
            Dim nLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = layer.Copy
            nLayer.SetParentLayer(parent.Name)
            ' Copies always start unlocked.
            nLayer.Locked = False

            ' The copy is added through the source layer's LayerManager.
            layer.LayerManager.AddLayer(nLayer, parent)

            result.Add(nLayer)

            If copyGObjects Then
                Call Me.CopyGraphObjects(layer, nLayer)
            End If

            If Not layer.SubLayers Is Nothing AndAlso layer.SubLayers.Count > 0 Then
                For Each subLayerName As String In layer.SubLayers.Keys
                    Dim sublayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = CType(layer.LayerManager.AllLayers(subLayerName),
                                              TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
                    If Not sublayer Is Nothing Then
                        ' Recursive calls always pass False for changeThema.
                        result.AddRange(Me.CopyLayer(sublayer, nLayer, copyGObjects, False))
                    End If
                Next
            End If
        End If

        Return result
    End Function

    ''' <summary>
    ''' The user picks the target parent. If none is picked, the "TORTERIO" root is used. The layer
    ''' is then copied with its objects, and themes can optionally be swapped. Any failure,
    ''' including a missing parent, is shown as a message.
    ''' </summary>
    Public Sub CopyEbene(ByVal layer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer, Optional ByVal chaThema As Boolean = False)

        ' Every failure, including the thrown missing-parent exception, ends in the message box in
        ' the Catch.
        Try
            If Not layer Is Nothing Then
                Dim parent As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = layer.ParentLayer

                ' The dialog starts with the layer's own parent preselected and offers the layers
                ' gathered in m_Layers.
                Using frm As New FSelectParentLayer(parent, Me.m_Layers)
                    If frm.ShowDialog = DialogResult.OK Then
                        parent = frm.ParentLayer
                        If parent Is Nothing AndAlso Not layer.LayerManager Is Nothing AndAlso layer.LayerManager.AllLayers.ContainsKey("TORTERIO") Then
                            parent = layer.LayerManager.AllLayers("TORTERIO")
                        End If

                        If Not parent Is Nothing Then
                            ' Graph objects are always copied here. The returned list holds every
                            ' copied layer for the optional theme swap.
                            Dim keys As List(Of TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer) = Me.CopyLayer(layer, parent, True)

                            If Not keys Is Nothing And chaThema Then
                                Me.ChangeThema(keys)
                            End If

                        Else
                            Throw New Exception("Der Layer besitzt keinen übergeordneten Layer!")
                        End If

                        If PlugInManager.Instance.ElementsDataProviders.ContainsKey("BaseObjectData") Then
                            PlugInManager.Instance.ElementsDataProviders("BaseObjectData").PublishAll(XMLDoc.CurrentXMLDoc)
                        End If


                        ' Rebuilds the tree so the new layers appear. This only happens after OK
                        ' in the parent dialog.
                        Me.LoadLayers()
                    End If
                End Using
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Kopieren der Ebenen!" & vbNewLine & ex.Message, vbCritical, "Fehler...")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user map old theme names to new ones for each given layer, then rewrites the themes
    ''' of the matching objects.
    ''' </summary>
    Public Sub ChangeThema(ByVal layers As List(Of TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer))
        Try
            If Not layers Is Nothing Then
                ' For each layer, the theme names currently used on it. A layer listed twice makes
                ' Add throw, which ends in the error message.
                Dim dic As New Dictionary(Of TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer, List(Of String))
                For Each tlayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer In layers
                    dic.Add(tlayer, Me.GetThema(tlayer))
                Next
                Dim themas As New List(Of String)
                ' Offers every theme of the main document, sorted by name. Non-theme entries are
                ' skipped.
                For Each tobj As Object In CType(XMLDoc.MainXMLDoc.Themes, ArrayList).ToArray
                    If TypeOf (tobj) Is XMLStructure.TORTERIOTheme Then
                        Dim ttheme As XMLStructure.TORTERIOTheme = CType(tobj, XMLStructure.TORTERIOTheme)
                        themas.Add(ttheme.ThemeName)
                    End If
                Next
                themas.Sort()

                Using AFChangeThema As New FChangeThema(dic, themas)
                    If AFChangeThema.ShowDialog() = DialogResult.OK Then
                        If Not AFChangeThema.ChangedLayers Is Nothing Then
                            ' ChangedLayers maps each layer to pairs of old and new theme name.
                            ' Each pair is applied on its own.
                            For Each item As KeyValuePair(Of TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer, Dictionary(Of String, String)) In AFChangeThema.ChangedLayers
                                For Each titem As KeyValuePair(Of String, String) In item.Value
                                    Me.ChangeObjectThema(item.Key, titem.Key, titem.Value)
                                Next
                            Next
                        End If

                        ' The tree is rebuilt only when the dialog returns OK.
                        Me.LoadLayers()

                    End If
                End Using
            End If
        Catch ex As Exception
            MsgBox("Fehler beim Ändern des Themas!" & vbNewLine & ex.Message, vbCritical, "Fehler...")
        End Try

    End Sub

    ''' <summary>
    ''' Returns the distinct theme names of objects on this layer, in the order they are first
    ''' found. Only objects whose AttachedObjects is a TORTERIOGraphNode count. The list is empty
    ''' when there are none.
    ''' </summary>
    Public Function GetThema(ByVal layer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer) As List(Of String)
        Dim result As New List(Of String)
        If Not layer Is Nothing Then
            For Each obj As Object In CType(XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects, ArrayList).ToArray

                If TypeOf obj Is TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase Then

                    Dim tobj As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase = CType(obj, TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase)

                    ' Objects are matched to the layer by name, not by reference.
                    If tobj.Layer.Name = layer.Name Then
                        If Not tobj.AttachedObjects Is Nothing AndAlso TypeOf (tobj.AttachedObjects) Is XMLStructure.TORTERIOGraphNode Then
                            Dim tnode As XMLStructure.TORTERIOGraphNode = CType(tobj.AttachedObjects, XMLStructure.TORTERIOGraphNode)
                            If Not result.Contains(tnode.Theme.ThemeName) Then
                                result.Add(tnode.Theme.ThemeName)
                            End If
                        End If
                    End If
                End If
            Next
        End If
        Return result
    End Function

    ''' <summary>
    ''' Reassigns the theme of every object on the layer whose attached graph node currently has
    ''' theme name oldThema. The match uses Theme.ThemeName, while the new value is written to
    ''' ThemeStr. Objects with other themes stay unchanged.
    ''' </summary>
    Public Sub ChangeObjectThema(ByVal layer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer, ByVal oldThema As String, ByVal newThema As String)
        If Not layer Is Nothing Then
            For Each obj As Object In CType(XMLDoc.CurrentXMLDoc.GraphDoc.GraphObjects, ArrayList).ToArray
                If TypeOf obj Is TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase Then
                    Dim tobj As TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase = CType(obj, TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase)

                    If tobj.Layer.Name = layer.Name AndAlso Not tobj.AttachedObjects Is Nothing AndAlso TypeOf (tobj.AttachedObjects) Is XMLStructure.TORTERIOGraphNode Then
                        Dim tnode As XMLStructure.TORTERIOGraphNode = CType(tobj.AttachedObjects, XMLStructure.TORTERIOGraphNode)

                        If tnode.Theme.ThemeName = oldThema Then
                            tnode.ThemeStr = newThema
                        End If
                    End If
                End If
            Next
        End If
    End Sub
#End Region

#Region "Layers Mark"

    ''' <summary>
    ''' Marks the given layer's node with red text, using the shared MarkLayer walk once per root.
    ''' </summary>
    Public Sub MarkObjectLayer(Optional curlayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = Nothing)

        For Each tnode As TreeNode In Me.trvLayer.Nodes
            Me.MarkLayer(curlayer, tnode, Color.Red, Nothing)
        Next
    End Sub

    ''' <summary>
    ''' Resets the text color of every node to black. Backgrounds are untouched, so the
    ''' current-layer highlight stays.
    ''' </summary>
    Public Sub DeMarkObjektLayer()
        For Each tnode As TreeNode In Me.trvLayer.Nodes
            tnode.ForeColor = Color.Black
            If Not tnode.Nodes Is Nothing AndAlso tnode.Nodes.Count > 0 Then
                Me.DeMarkSubObjektLayer(tnode)
            End If
        Next
    End Sub

    Public Sub DeMarkSubObjektLayer(ByVal topnode As TreeNode)
        For Each tnode As TreeNode In topnode.Nodes
            tnode.ForeColor = Color.Black
            If Not tnode.Nodes Is Nothing AndAlso tnode.Nodes.Count > 0 Then
                Me.DeMarkSubObjektLayer(tnode)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Highlights the current layer with a light green background and leaves text colors alone.
    ''' With no argument, it uses the LayerManager's current layer.
    ''' </summary>
    Public Sub MarkCurrentLayer(Optional curlayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = Nothing)
        If curlayer Is Nothing Then
            curlayer = XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.CurrentLayer
        End If

        For Each tnode As TreeNode In Me.trvLayer.Nodes
            Me.MarkLayer(curlayer, tnode, Nothing, Color.LightGreen)
        Next
    End Sub

    ''' <summary>
    ''' Clears this marking color from the nodes it passes, then applies it to nodes whose layer
    ''' name matches. Only colors equal to the given ones are reset, so the red text mark and the
    ''' green background mark do not erase each other. Passing Nothing for a color leaves that
    ''' channel alone.
    ''' </summary>
    Private Sub MarkLayer(tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer, Topnode As TreeNode, tForeColor As Color, tBackColor As Color)
        Try

            If Topnode.BackColor = tBackColor Then Topnode.BackColor = Nothing

            If Topnode.ForeColor = tForeColor Then Topnode.ForeColor = Color.Black

            ' With tLayer Nothing, only the top node's colors have been reset when this throws.
            ' The empty Catch swallows the exception.
            If tLayer Is Nothing Then Throw New Exception("Zu markierende Layer nicht vorhanden!")

            If TypeOf Topnode.Tag Is TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer Then
                If Topnode.Tag.name = tLayer.Name Then
                    ' Nothing as a Color is Color.Empty, so this applies only a color that was
                    ' actually given.
                    If tBackColor <> Nothing Then Topnode.BackColor = tBackColor
                    If tForeColor <> Nothing Then Topnode.ForeColor = tForeColor
                End If
            End If

            ' Each child is cleared and marked here, then recursed into, where the same child is
            ' handled again as Topnode along with its own children.
            For Each tnode As TreeNode In Topnode.Nodes

                If tnode.BackColor = tBackColor Then tnode.BackColor = Nothing

                If tnode.ForeColor = tForeColor Then tnode.ForeColor = Color.Black

                If TypeOf Topnode.Tag Is TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer Then
                    If tnode.Tag.name = tLayer.Name Then
                        If tBackColor <> Nothing Then tnode.BackColor = tBackColor
                        If tForeColor <> Nothing Then tnode.ForeColor = tForeColor
                    End If
                End If
                If Not tnode.Nodes Is Nothing AndAlso tnode.Nodes.Count > 0 Then
                    Call Me.MarkLayer(tLayer, tnode, tForeColor, tBackColor)
                End If
            Next


        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Adds a node for each sublayer under TreeNode, recursing depth first, and records each
    ''' sublayer in m_Layers. Any exception stops the walk at this level and is shown as a message.
    ''' </summary>
    Private Sub LayerTreeWalker(ByRef TopLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer, ByRef TreeNode As TreeNode)
        Try
            For Each ItemName As String In TopLayer.SubLayers.Keys
                ' "Thematiken" is skipped so it shows only as its own root, which LoadLayers adds.
                If ItemName <> "Thematiken" Then
                    Dim tLayer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer = CType(TopLayer.LayerManager.AllLayers(ItemName),
                                              TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
                    If Not tLayer Is Nothing Then
                        Me.m_Layers.Add(ItemName, tLayer)
                        Dim NewNode As TreeNode = TreeNode.Nodes.Add(ItemName, ItemName)
                        NewNode.Tag = tLayer
                        ' New nodes follow the same rule: checked means thawed.
                        NewNode.Checked = Not tLayer.Frozen
                        If Not tLayer.SubLayers Is Nothing AndAlso tLayer.SubLayers.Count > 0 Then
                            Call Me.LayerTreeWalker(tLayer, NewNode)
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            MsgBox("Fehler beim Darstellen des Ebenenbaumes!" & vbNewLine & ex.Message, vbCritical, "Fehler...")
        End Try
    End Sub

#End Region

    Private Sub LayerDoc_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A user close only hides the window, so it can be shown again with its state. Other close
        ' reasons let the form close.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub HlpButton_Click(sender As System.Object, e As System.EventArgs) Handles HlpButton.Click
        ShowHelp(Me, "ms-its:hilfesystem.chm::/ebenen.chm::/ebenen.htm#layers_desc")
    End Sub

    Private Sub cmdDelGLayer_Click(sender As Object, e As System.EventArgs) Handles cmdDelGLayer.Click
        If Not Me.trvLayer.SelectedNode Is Nothing Then
            ' The toolbar delete acts on the selected node's layer, with the same checks as the
            ' context menu.
            RemoveLayer(CType(Me.trvLayer.SelectedNode.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer))
        End If
    End Sub

    ''' <summary>
    ''' Refuses system layers and layers that still have sublayers, so deletion always goes leaf
    ''' first. Otherwise it asks for confirmation and reloads the tree after a delete.
    ''' </summary>
    Private Sub RemoveLayer(ByVal layer As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
        If layer.SystemLayer Then
            MsgBox("Dieser Layer ist ein Systemlayer und kann daher nicht gelöscht werden.",
                   MsgBoxStyle.OkOnly, "Systemlayer")
            Exit Sub
        End If
        If Not layer.SubLayers Is Nothing AndAlso layer.SubLayers.Count > 0 Then
            MsgBox("Diese Layer besitzt Unterlayer. Löschen Sie bitte zuerst diese.", MsgBoxStyle.OkOnly, "Unterlayer")
            Exit Sub
        End If

        ' A layer with graph elements gets a sharper warning, and True is passed as the second
        ' argument to RemoveLayer. A layer without elements gets False.
        If layer.ContainsGraphElements Then
            If MsgBox("Auf diesem Layer befinden sich graphische Elemente!" & vbNewLine _
                          & "Wollen Sie diesen Layer wirklich löschen?", MsgBoxStyle.YesNo + MsgBoxStyle.Critical,
                           "Layer löschen?") = MsgBoxResult.Yes Then
                XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.RemoveLayer(layer.Name, True)
                Me.LoadLayers()
            End If
        Else
            If MsgBox("Wollen Sie diesen Layer wirklich löschen?", MsgBoxStyle.YesNo,
                      "Layer löschen?") = MsgBoxResult.Yes Then
                XMLDoc.CurrentXMLDoc.GraphDoc.LayerManager.RemoveLayer(layer.Name, False)
                Me.LoadLayers()
            End If

        End If
    End Sub

    Private Sub prgGLayer_PropertyValueChanged(s As Object,
                         e As System.Windows.Forms.PropertyValueChangedEventArgs) _
         Handles prgGLayer.PropertyValueChanged

    End Sub

    Private Sub trvLayer_AfterCheck(sender As Object, e As System.Windows.Forms.TreeViewEventArgs) Handles trvLayer.AfterCheck
        ' Only keyboard toggles are handled here. Mouse clicks go through NodeMouseClick, and
        ' programmatic Checked changes from LoadLayers and SetSubLayerFreezeState are ignored, so
        ' they do not write Frozen twice.
        If e.Action = TreeViewAction.ByKeyboard Then
            CType(e.Node.Tag, TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer).Frozen = Not e.Node.Checked
            RaiseEvent RequestRedraw(Me, New System.EventArgs)
        End If
    End Sub

    Private Sub cmdReload_Click(sender As Object, e As EventArgs) Handles cmdReload.Click
        Me.LoadLayers()
    End Sub
End Class
