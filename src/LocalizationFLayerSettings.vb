' Lists the key strings for a window with two tab pages. Most buttons and column headers therefore
' appear twice, once plain and once with a Group prefix, for example cmdNew and cmdGroupnew, or
' colName and colGroupName. Keys are grouped by control kind in the Category$Name form. The
' error-message keys at the end come in sets of a body, a title and sometimes a numbered second
' body.
Imports System.Resources
Public Class LocalizationFLayerSettings
    ''' <summary>
    ''' Each Group variant is its own key, so changing the text of one button does not change its
    ''' counterpart.
    ''' </summary>
    Public Const Button__cmdClose = "TORTERIO.FLayerSettings.Button$cmdClose"
    Public Const Button__cmdDelete = "TORTERIO.FLayerSettings.Button$cmdDelete"
    Public Const Button__cmdDeleteIcon = "TORTERIO.FLayerSettings.Button$cmdDeleteIcon"
    Public Const Button__cmdEdit = "TORTERIO.FLayerSettings.Button$cmdEdit"
    Public Const Button__cmdGroupDelete = "TORTERIO.FLayerSettings.Button$cmdGroupDelete"
    Public Const Button__cmdGroupDeleteIcon = "TORTERIO.FLayerSettings.Button$cmdGroupDeleteIcon"
    Public Const Button__cmdGroupEdit = "TORTERIO.FLayerSettings.Button$cmdGroupEdit"
    Public Const Button__cmdGroupIcon = "TORTERIO.FLayerSettings.Button$cmdGroupIcon"
    Public Const Button__cmdGroupnew = "TORTERIO.FLayerSettings.Button$cmdGroupnew"
    Public Const Button__cmdGroupOnOff = "TORTERIO.FLayerSettings.Button$cmdGroupOnOff"
    Public Const Button__cmdGroupShowIcon = "TORTERIO.FLayerSettings.Button$cmdGroupShowIcon"
    Public Const Button__cmdIcon = "TORTERIO.FLayerSettings.Button$cmdIcon"
    Public Const Button__cmdNew = "TORTERIO.FLayerSettings.Button$cmdNew"
    Public Const Button__cmdOnOff = "TORTERIO.FLayerSettings.Button$cmdOnOff"
    Public Const Button__cmdSave = "TORTERIO.FLayerSettings.Button$cmdSave"
    Public Const Button__cmdShowIcon = "TORTERIO.FLayerSettings.Button$cmdShowIcon"
    ''' <summary>
    ''' Six plain headers each have a colGroup counterpart, and colGroup itself has no plain twin.
    ''' </summary>
    Public Const ColumnHeader__colDesc = "TORTERIO.FLayerSettings.ColumnHeader$colDesc"
    Public Const ColumnHeader__colGroup = "TORTERIO.FLayerSettings.ColumnHeader$colGroup"
    Public Const ColumnHeader__colGroupDesc = "TORTERIO.FLayerSettings.ColumnHeader$colGroupDesc"
    Public Const ColumnHeader__colGroupIcon = "TORTERIO.FLayerSettings.ColumnHeader$colGroupIcon"
    Public Const ColumnHeader__colGroupIconShortText = "TORTERIO.FLayerSettings.ColumnHeader$colGroupIconShortText"
    Public Const ColumnHeader__colGroupName = "TORTERIO.FLayerSettings.ColumnHeader$colGroupName"
    Public Const ColumnHeader__colGroupOnOff = "TORTERIO.FLayerSettings.ColumnHeader$colGroupOnOff"
    Public Const ColumnHeader__colGroupShowIcon = "TORTERIO.FLayerSettings.ColumnHeader$colGroupShowIcon"
    Public Const ColumnHeader__colIcon = "TORTERIO.FLayerSettings.ColumnHeader$colIcon"
    Public Const ColumnHeader__colIconShortText = "TORTERIO.FLayerSettings.ColumnHeader$colIconShortText"
    Public Const ColumnHeader__colName = "TORTERIO.FLayerSettings.ColumnHeader$colName"
    Public Const ColumnHeader__colOnOff = "TORTERIO.FLayerSettings.ColumnHeader$colOnOff"
    Public Const ColumnHeader__colShowIcon = "TORTERIO.FLayerSettings.ColumnHeader$colShowIcon"
    Public Const TabPage__tbLayerSettings = "TORTERIO.FLayerSettings.TabPage$tbLayerSettings"
    Public Const TabPage__tpGroups = "TORTERIO.FLayerSettings.TabPage$tpGroups"
    Public Const Fenster__Text = "TORTERIO.FLayerSettings.Fenster$Text"
    ''' <summary>
    ''' LoadBerechtigung has a message body key but no _TITLE key in this class, unlike the click
    ''' handlers that follow.
    ''' </summary>
    Public Const MessageTextError__LoadBerechtigung = "TORTERIO.FLayerSettings.MessageTextError$LoadBerechtigung"
    Public Const MessageTextError__cmdNew_Click = "TORTERIO.FLayerSettings.MessageTextError$cmdNew_Click"
    ''' <summary>
    ''' The _TITLE keys point into the "TORTERIO.Common" scope, so these titles are shared texts.
    ''' The message bodies stay in this window's own scope.
    ''' </summary>
    Public Const MessageTextError__cmdNew_Click_TITLE = "TORTERIO.Common.MessageTextError$cmdNew_Click_TITLE"
    ''' <summary>
    ''' The numbered _1 body below has no title key of its own here; the only matching title key is
    ''' cmdIcon_Click_TITLE.
    ''' </summary>
    Public Const MessageTextError__cmdIcon_Click = "TORTERIO.FLayerSettings.MessageTextError$cmdIcon_Click"
    Public Const MessageTextError__cmdIcon_Click_TITLE = "TORTERIO.Common.MessageTextError$cmdIcon_Click_TITLE"
    Public Const MessageTextError__cmdIcon_Click_1 = "TORTERIO.FLayerSettings.MessageTextError$cmdIcon_Click_1"
    ''' <summary>
    ''' Same key value as LocalizationCommon.TORTERIO_Common_MessageTextError__ERROR_TITLE. Both
    ''' constants name one resource entry.
    ''' </summary>
    Public Const MessageTextError__ERROR_TITLE = "TORTERIO.Common.MessageTextError$ERROR_TITLE"
    ''' <summary>
    ''' The group handlers repeat the single-entry pattern. cmdGroupnew_Click pairs with a
    ''' Common-scope title, and cmdGroupIcon_Click has a body, a title and a numbered _1 body.
    ''' </summary>
    Public Const MessageTextError__cmdGroupnew_Click = "TORTERIO.FLayerSettings.MessageTextError$cmdGroupnew_Click"
    Public Const MessageTextError__cmdGroupnew_Click_TITLE = "TORTERIO.Common.MessageTextError$cmdGroupnew_Click_TITLE"
    Public Const MessageTextError__cmdGroupIcon_Click = "TORTERIO.FLayerSettings.MessageTextError$cmdGroupIcon_Click"
    Public Const MessageTextError__cmdGroupIcon_Click_TITLE = "TORTERIO.Common.MessageTextError$cmdGroupIcon_Click_TITLE"
    Public Const MessageTextError__cmdGroupIcon_Click_1 = "TORTERIO.FLayerSettings.MessageTextError$cmdGroupIcon_Click_1"
End Class
