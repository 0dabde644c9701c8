Imports System.Resources
''' <summary>
''' Lookup keys for the layer setting edit window. Many keys carry designer control names such as
''' Button1 or Label1. Renaming a control does not rename its key, and the key must keep matching
''' its resource entry.
''' </summary>
Public Class LocalizationFLayerSettingEdit
    ''' <summary>
    ''' Each key is "TORTERIO.FLayerSettingEdit." followed by the control type, a dollar sign and
    ''' the control name, and the constant name joins that type and control name with two
    ''' underscores instead of the dollar sign. Const values are copied into the code that uses them
    ''' when that code compiles, so a changed string reaches another project only after that project
    ''' is rebuilt.
    ''' </summary>
    Public Const Button__Button1 = "TORTERIO.FLayerSettingEdit.Button$Button1"
    Public Const Button__Button2 = "TORTERIO.FLayerSettingEdit.Button$Button2"
    Public Const Button__cmdClose = "TORTERIO.FLayerSettingEdit.Button$cmdClose"
    Public Const Button__cmdInsertCurrent = "TORTERIO.FLayerSettingEdit.Button$cmdInsertCurrent"
    ''' <summary>
    ''' The type prefix before the dollar sign keeps keys apart, so the ColumnHeader keys and the
    ''' DataGridView column keys stay distinct even though they name similar columns, and two
    ''' controls with one name but different types would still get different keys.
    ''' </summary>
    Public Const ColumnHeader__colRLName = "TORTERIO.FLayerSettingEdit.ColumnHeader$colRLName"
    Public Const ColumnHeader__colRLPrintable = "TORTERIO.FLayerSettingEdit.ColumnHeader$colRLPrintable"
    Public Const DataGridViewCheckBoxColumn__colVisible = "TORTERIO.FLayerSettingEdit.DataGridViewCheckBoxColumn$colVisible"
    Public Const DataGridViewTextBoxColumn__colName = "TORTERIO.FLayerSettingEdit.DataGridViewTextBoxColumn$colName"
    ''' <summary>
    ''' This key ends in Text rather than in a control name, so it addresses a property of the
    ''' window itself instead of a child control.
    ''' </summary>
    Public Const Fenster__Text = "TORTERIO.FLayerSettingEdit.Fenster$Text"
    ''' <summary>
    ''' The Label keys are in plain string order, so Label10 to Label14 sit between Label1 and
    ''' Label2, and a new Label15 key would go after Label14.
    ''' </summary>
    Public Const Label__Label1 = "TORTERIO.FLayerSettingEdit.Label$Label1"
    Public Const Label__Label10 = "TORTERIO.FLayerSettingEdit.Label$Label10"
    Public Const Label__Label11 = "TORTERIO.FLayerSettingEdit.Label$Label11"
    Public Const Label__Label12 = "TORTERIO.FLayerSettingEdit.Label$Label12"
    Public Const Label__Label13 = "TORTERIO.FLayerSettingEdit.Label$Label13"
    Public Const Label__Label14 = "TORTERIO.FLayerSettingEdit.Label$Label14"
    Public Const Label__Label2 = "TORTERIO.FLayerSettingEdit.Label$Label2"
    Public Const Label__Label3 = "TORTERIO.FLayerSettingEdit.Label$Label3"
    Public Const Label__Label4 = "TORTERIO.FLayerSettingEdit.Label$Label4"
    Public Const Label__Label5 = "TORTERIO.FLayerSettingEdit.Label$Label5"
    Public Const Label__Label6 = "TORTERIO.FLayerSettingEdit.Label$Label6"
    Public Const Label__Label7 = "TORTERIO.FLayerSettingEdit.Label$Label7"
    Public Const Label__Label8 = "TORTERIO.FLayerSettingEdit.Label$Label8"
    Public Const Label__Label9 = "TORTERIO.FLayerSettingEdit.Label$Label9"
    Public Const TabPage__tpDWFLayer = "TORTERIO.FLayerSettingEdit.TabPage$tpDWFLayer"
    Public Const TabPage__tpRKVVLayer = "TORTERIO.FLayerSettingEdit.TabPage$tpRKVVLayer"
    Public Const TabPage__tpRKVVLayerView = "TORTERIO.FLayerSettingEdit.TabPage$tpRKVVLayerView"
    ''' <summary>
    ''' The menu keys group by the two letters after mnu: DL and RL each have New, Edit and Delete
    ''' entries, while RA has only Delete.
    ''' </summary>
    Public Const ToolStripMenuItem__mnuDLDelete = "TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuDLDelete"
    Public Const ToolStripMenuItem__mnuDLEdit = "TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuDLEdit"
    Public Const ToolStripMenuItem__mnuDLNew = "TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuDLNew"
    Public Const ToolStripMenuItem__mnuRADelete = "TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRADelete"
    Public Const ToolStripMenuItem__mnuRLDelete = "TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRLDelete"
    Public Const ToolStripMenuItem__mnuRLEdit = "TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRLEdit"
    Public Const ToolStripMenuItem__mnuRLNew = "TORTERIO.FLayerSettingEdit.ToolStripMenuItem$mnuRLNew"
    ''' <summary>
    ''' The GroupBox keys follow the menu keys rather than their alphabetical place, and the order
    ''' of these constants has no effect on lookups.
    ''' </summary>
    Public Const GroupBox__GroupBox1 = "TORTERIO.FLayerSettingEdit.GroupBox$GroupBox1"
    Public Const GroupBox__GroupBox2 = "TORTERIO.FLayerSettingEdit.GroupBox$GroupBox2"
    ''' <summary>
    ''' This key sits in the FLayerSettingGroupEdit scope and equals
    ''' LocalizationFLayerSettingGroupEdit.MessageTextError__cmdClose_Click, so both windows show
    ''' the same text.
    ''' </summary>
    Public Const MessageTextError__cmdClose_Click = "TORTERIO.FLayerSettingGroupEdit.MessageTextError$cmdClose_Click"
    ''' <summary>
    ''' The value equals LocalizationFLayerSettings.MessageTextError__ERROR_TITLE. Only the constant
    ''' name differs.
    ''' </summary>
    Public Const TORTERIO_Common_MessageTextError__ERROR_TITLE = "TORTERIO.Common.MessageTextError$ERROR_TITLE"
End Class
