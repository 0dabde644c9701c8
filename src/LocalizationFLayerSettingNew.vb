' Lists the key strings for one window's texts in the "TORTERIO.FLayerSettingNew." scope, in the
' same Category$Name form as the other key classes, with each constant named Category__Name.
Imports System.Resources
Public Class LocalizationFLayerSettingNew
    Public Const Button__cmdCancel = "TORTERIO.FLayerSettingNew.Button$cmdCancel"
    Public Const Button__cmdOK = "TORTERIO.FLayerSettingNew.Button$cmdOK"
    Public Const Fenster__Text = "TORTERIO.FLayerSettingNew.Fenster$Text"
    ''' <summary>
    ''' Fenster and Fenster1 are two separate window-text keys.
    ''' </summary>
    Public Const Fenster1__Text = "TORTERIO.FLayerSettingNew.Fenster1$Text"
    Public Const Label__Label1 = "TORTERIO.FLayerSettingNew.Label$Label1"
    Public Const Label__Label1Group = "TORTERIO.FLayerSettingNew.Label$Label1Group"
    Public Const Label__Label2 = "TORTERIO.FLayerSettingNew.Label$Label2"
    Public Const Label__Label3 = "TORTERIO.FLayerSettingNew.Label$Label3"
    ''' <summary>
    ''' The two cmdOK_Click error texts differ only by the trailing digit and are separate entries.
    ''' </summary>
    Public Const MessageTextError__cmdOK_Click1 = "TORTERIO.FLayerSettingNew.MessageTextError$cmdOK_Click1"
    Public Const MessageTextError__cmdOK_Click2 = "TORTERIO.FLayerSettingNew.MessageTextError$cmdOK_Click2"
    Public Const Text__Gruppe = "TORTERIO.FLayerSettingNew.Text$Gruppe"
    Public Const Text__Layerschaltung = "TORTERIO.FLayerSettingNew.Text$Layerschaltung"
End Class
