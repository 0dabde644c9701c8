' Lists the key strings for one window's texts, all in the "TORTERIO.FLayerSettingGroupEdit."
' scope. The segment before "$" gives the kind of element (button, window title, group box, label,
' menu item or error message), and the part after it gives the element name.
Imports System.Resources
Public Class LocalizationFLayerSettingGroupEdit
    Public Const Button__cmdClose = "TORTERIO.FLayerSettingGroupEdit.Button$cmdClose"
    Public Const Fenster__Text = "TORTERIO.FLayerSettingGroupEdit.Fenster$Text"
    Public Const GroupBox__GroupBox1 = "TORTERIO.FLayerSettingGroupEdit.GroupBox$GroupBox1"
    Public Const Label__Label4 = "TORTERIO.FLayerSettingGroupEdit.Label$Label4"
    Public Const Label__Label6 = "TORTERIO.FLayerSettingGroupEdit.Label$Label6"
    Public Const Label__Label7 = "TORTERIO.FLayerSettingGroupEdit.Label$Label7"
    ''' <summary>
    ''' The DL and RL menu items each come as a New, Edit and Delete triple with one key per item.
    ''' </summary>
    Public Const ToolStripMenuItem__mnuDLDelete = "TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuDLDelete"
    Public Const ToolStripMenuItem__mnuDLEdit = "TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuDLEdit"
    Public Const ToolStripMenuItem__mnuDLNew = "TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuDLNew"
    Public Const ToolStripMenuItem__mnuRLDelete = "TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuRLDelete"
    Public Const ToolStripMenuItem__mnuRLEdit = "TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuRLEdit"
    Public Const ToolStripMenuItem__mnuRLNew = "TORTERIO.FLayerSettingGroupEdit.ToolStripMenuItem$mnuRLNew"

    Public Const MessageTextError__cmdClose_Click = "TORTERIO.FLayerSettingGroupEdit.MessageTextError$cmdClose_Click"
End Class
