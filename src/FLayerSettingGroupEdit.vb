Imports TORTERIO.XMLStructure

Public Class FLayerSettingGroupEdit

    ''' <summary>
    ''' The group being edited. When Close is clicked, the description and short text from the form
    ''' are written straight onto this object.
    ''' </summary>
    Private m_Lsg As XMLStructure.LayerSettingGroup

    ''' <summary>
    ''' Holds the name as it was read at load. On close, the typed name is compared with it to
    ''' decide whether a rename is needed, and it is also passed to the rename call.
    ''' </summary>
    Private m_OldLsgName As String

    ''' <summary>
    ''' The controls are built and localised before the group is stored. The text boxes are filled
    ''' later in the Load handler from this stored group.
    ''' </summary>
    Public Sub New(ByVal LayerSettingGroup As XMLStructure.LayerSettingGroup)
        Me.InitializeComponent()

        Me.ApplyLocalisation()

        Me.m_Lsg = LayerSettingGroup

    End Sub



    ''' <summary>
    ''' Sets the captions of the form, the button, the group box, the labels and both menu sets.
    ''' Each key follows the pattern form name, control type, then "$" and the control name.
    ''' </summary>
    Private Sub ApplyLocalisation()
        'Localisation 
        Me.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.Fenster$Text"))
        Me.cmdClose.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.Button$cmdClose"))

        Me.GroupBox1.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.GroupBox$GroupBox1"))

        Me.Label4.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.Label$Label4"))
        Me.Label6.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.Label$Label6"))
        Me.Label7.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.Label$Label7"))

        Me.mnuDLDelete.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuDLDelete"))
        Me.mnuDLEdit.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuDLEdit"))
        Me.mnuDLNew.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuDLNew"))

        Me.mnuRLDelete.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuRLDelete"))
        Me.mnuRLEdit.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuRLEdit"))
        Me.mnuRLNew.Text = CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuRLNew"))

    End Sub


    ''' <summary>
    ''' Copies the group's name, short text and description into the text boxes, and keeps the
    ''' current name for the rename check in cmdClose_Click.
    ''' </summary>
    Private Sub FLayerSettingEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.txtName.Text = Me.m_Lsg.Name
            Me.txtKurztext.Text = Me.m_Lsg.IconShortText
            Me.txtBeschreibung.Text = Me.m_Lsg.Description

            Me.m_OldLsgName = String.Copy(Me.m_Lsg.Name)

        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click

        ' If the name fails the check, an error is shown and the form stays open with nothing
        ' written.
        If Not (Utilites.M_Utilities.CheckString(Me.txtName.Text)) Then
            LogHandler.ShowError(GetType(FLayerSettingGroupEdit), CStr(Localization.ResourceManager.Instance.GetResource("TORTERIO.FLayerSettingGroupEdit.MessageTextError$cmdClose_Click")))
            Exit Sub
        End If

        ' Rename is called whenever the typed name differs from the old name, and it always gets
        ' the name as loaded, so the group is looked up by its stored name.
        If Me.m_OldLsgName <> Me.txtName.Text Then
            XMLStructure.LayerSettingsManager.RenameSettingGroup(Me.m_OldLsgName, Me.txtName.Text)
        End If

        Me.m_Lsg.Description = Me.txtBeschreibung.Text
        Me.m_Lsg.IconShortText = Me.txtKurztext.Text

        ' Blank fields fall back to the group's Name as read at this point. For example, an empty
        ' description on a group named "Roads" becomes "Roads".
        If Me.m_Lsg.Description Is Nothing OrElse Me.m_Lsg.Description = "" Then
            Me.m_Lsg.Description = Me.m_Lsg.Name
        End If

        If Me.m_Lsg.IconShortText Is Nothing OrElse Me.m_Lsg.IconShortText = "" Then
            Me.m_Lsg.IconShortText = Me.m_Lsg.Name
        End If

        ' The form closes only after the name check has passed; this handler has no path that
        ' closes without saving the fields.
        Me.Close()

    End Sub

End Class
