' Lets the user customise the toolbars held by a ToolBoxManager. On load it fills two tree views
' and a combo box from the manager's ToolBoxes, and pIndexes maps each combo index to a toolbox
' name. Choosing a toolbox in the combo makes it the drop target and mirrors its buttons into a
' preview strip. Choosing one in trvCommands lists its image buttons, which can be dragged onto
' the preview strip. A drop clones the button into the active toolbox under a unique name, tags it
' with a click method found by reflection on MainForm, and records it in HostedBtns.
Imports System.Reflection
Public Class FToolBoxMan
    Private pImages As New ImageList
    ''' <summary>
    ''' Keyed by the index that Items.Add returns, with the toolbox Name as value, because the combo
    ''' shows Text and lookups need Name.
    ''' </summary>
    Private pIndexes As New Hashtable
    Private pMainForm As System.Windows.Forms.Form
    Private pRafContainer As System.Windows.Forms.ToolStripContainer
    ''' <summary>
    ''' Drop target. It is set only by cmbToolBoxes_SelectedIndexChanged, so it stays Nothing until
    ''' a combo item is selected.
    ''' </summary>
    Private pActiveToolBox As ToolStrip
    Public Property MainForm() As System.Windows.Forms.Form
        Get
            Return pMainForm
        End Get
        Set(ByVal value As System.Windows.Forms.Form)
            pMainForm = value
        End Set
    End Property
    Public Property RafContainer() As ToolStripContainer
        Get
            Return pRafContainer
        End Get
        Set(ByVal value As ToolStripContainer)
            pRafContainer = value
        End Set
    End Property
    Private pToolBoxMan As ToolBoxManager
    Public Property ToolBoxManager() As ToolBoxManager
        Get
            Return pToolBoxMan
        End Get
        Set(ByVal value As ToolBoxManager)
            pToolBoxMan = value
        End Set
    End Property
    Private Sub FToolBoxMan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' MainForm and ToolBoxManager must be set before the form loads. Nodes are keyed by the
        ' toolbox Name so that handlers can index ToolBoxes with e.Node.Name.
        If pToolBoxMan.ToolBoxes IsNot Nothing Then
            For Each tBx As ToolStrip In pToolBoxMan.ToolBoxes.Values
                trvToolBoxes.Nodes.Add(tBx.Name, tBx.Text).Checked = tBx.Visible
                trvCommands.Nodes.Add(tBx.Name, tBx.Text)
                pIndexes.Add(cmbToolBoxes.Items.Add(tBx.Text), tBx.Name)
            Next
        End If
        ' Setting the index raises SelectedIndexChanged, which sets pActiveToolBox to the first
        ' toolbox.
        If cmbToolBoxes.Items.Count > 0 Then
            cmbToolBoxes.SelectedIndex = 0
        End If

    End Sub

    Private Sub trvToolBoxes_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvToolBoxes.NodeMouseClick

    End Sub

    Private Sub trvCommands_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvCommands.NodeMouseClick
        Dim toolBox As ToolStrip = pToolBoxMan.ToolBoxes(e.Node.Name)

        trvButtons.ImageList = pImages
        trvButtons.Nodes.Clear()

        Dim prevBtn As New ToolStripButton()

        For Each ctrl As ToolStripItem In toolBox.Items
            ' The exact type comparison skips separators, other item kinds and subclasses of
            ' ToolStripButton. Buttons without an image are not listed.
            If ctrl.GetType Is GetType(ToolStripButton) Then
                Dim curbtn As ToolStripButton = ctrl
                If curbtn.Image IsNot Nothing Then
                    pImages.Images.Add(curbtn.Name, curbtn.Image)
                    Dim nd As TreeNode = trvButtons.Nodes.Add(curbtn.Name, curbtn.Text)
                    If curbtn.DisplayStyle = ToolStripItemDisplayStyle.Image _
                        Or curbtn.DisplayStyle = ToolStripItemDisplayStyle.ImageAndText Then
                        nd.ImageKey = curbtn.Name
                        nd.SelectedImageKey = curbtn.Name
                    Else
                        ' Text-only buttons use the "STD" key, which is not added here, so they
                        ' show an icon only if pImages already holds that key.
                        nd.ImageKey = "STD"
                        nd.SelectedImageKey = "STD"
                    End If
                End If
            End If
        Next
    End Sub

    Private Sub cmbToolBoxes_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbToolBoxes.SelectedIndexChanged
        Dim toolBox As ToolStrip = pToolBoxMan.ToolBoxes(CStr(pIndexes(cmbToolBoxes.SelectedIndex)))
        pActiveToolBox = toolBox
        toolDummyPrev.Items.Clear()
        For Each ctrl As ToolStripItem In toolBox.Items
            If ctrl.GetType Is GetType(ToolStripButton) Then
                Dim curbtn As ToolStripButton = ctrl
                ' Copies are made because a WinForms ToolStripItem can belong to only one
                ' ToolStrip, and adding the original here would remove it from the real toolbox.
                Dim newbtn As New ToolStripButton(curbtn.Text, curbtn.Image)
                newbtn.Name = curbtn.Name
                newbtn.DisplayStyle = curbtn.DisplayStyle
                toolDummyPrev.Items.Add(newbtn)

            End If
        Next
    End Sub

    Private Sub toolDummyPrev_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles toolDummyPrev.DragEnter
        ' Accepts only string data offered as Copy, which matches the payload that
        ' trvButtons_MouseMove starts.
        If Not e.Data.GetData(GetType(String)) Is Nothing Then
            If e.AllowedEffect = DragDropEffects.Copy Then
                e.Effect = DragDropEffects.Copy
            End If
        End If
    End Sub

    Private Sub toolDummyPrev_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles toolDummyPrev.DragDrop
        ' The payload is "button;toolbox". For example, "btnSave;tsFile" gives btnStr "btnSave"
        ' and toolBoxStr "tsFile".
        Dim tPath As String = CType(e.Data.GetData(GetType(String)), String)
        Dim i As Integer = 0
        Dim toolBoxStr As String = tPath.Split(";")(1)
        Dim btnStr As String = tPath.Split(";")(0)

        ' Looks for non-public instance methods named <toolbox>_ItemClicked and <button>_Click on
        ' the main form. The toolbox method wins when both exist.
        Dim toolBoxItemClicked As MethodInfo = pMainForm.GetType.GetMethod(toolBoxStr & "_ItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim toolButtonClick As MethodInfo = pMainForm.GetType.GetMethod(btnStr & "_Click", BindingFlags.NonPublic Or BindingFlags.Instance)
        Dim toolBox As ToolStrip = pToolBoxMan.ToolBoxes(toolBoxStr)
        Dim btnObj As ToolStripButton = CType(toolBox.Items.Item(btnStr), ToolStripButton)

        Dim btnPrev As New ToolStripButton(btnObj.Text, btnObj.Image)
        btnPrev.DisplayStyle = btnObj.DisplayStyle
        btnPrev.Name = btnObj.Name

        ' Finds the smallest unused suffix from 1 upward. If btnSave_1 and btnSave_2 are already
        ' in the active toolbox, the loop ends at i = 3. The string indexer returns Nothing for a
        ' missing key.
        Do
            i = i + 1
        Loop Until pActiveToolBox.Items.Item(btnObj.Name & "_" & i) Is Nothing
        Dim newbtn As New ToolStripButton(btnObj.Text, btnObj.Image)
        newbtn.DisplayStyle = btnObj.DisplayStyle
        newbtn.Name = btnObj.Name & "_" & i
        newbtn.CheckOnClick = btnObj.CheckOnClick
        If toolBoxItemClicked IsNot Nothing Then
            newbtn.Tag = toolBoxItemClicked
        Else
            If toolButtonClick IsNot Nothing Then
                newbtn.Tag = toolButtonClick
            Else
                newbtn.Tag = Nothing
            End If
        End If
        ' Exceptions are discarded, so any steps before a failing Add remain in effect.
        Try
            toolDummyPrev.Items.Add(btnPrev)
            pActiveToolBox.Items.Add(newbtn)
            ' The key joins the toolbox and button names with a double underscore, for example
            ' "tsMain__btnSave_3".
            pToolBoxMan.HostedBtns.Add(pActiveToolBox.Name & "__" & newbtn.Name, newbtn)
        Catch ex As Exception

        End Try

    End Sub

    Private Sub trvButtons_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvButtons.MouseClick

    End Sub

    Private Sub trvButtons_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvButtons.MouseDown

    End Sub

    Private Sub trvButtons_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles trvButtons.MouseMove
        ' Dragging starts on any left-button move while a node is selected. The payload pairs the
        ' button with the toolbox selected in trvCommands, whose buttons this tree lists.
        If e.Button = Windows.Forms.MouseButtons.Left AndAlso trvButtons.SelectedNode IsNot Nothing Then
            trvButtons.DoDragDrop(trvButtons.SelectedNode.Name & ";" & trvCommands.SelectedNode.Name, DragDropEffects.Copy)
        End If
    End Sub

    Private Sub trvButtons_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles trvButtons.NodeMouseClick

    End Sub
End Class
