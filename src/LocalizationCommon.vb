' Holds string constants, each naming one shared message-box title text under the
' "TORTERIO.Common.MessageTextError$" prefix. Each constant name is derived from its value: the
' dots of the prefix become single underscores, the "$" becomes a double underscore, and the rest
' is kept as it is. For example, "TORTERIO.Common.MessageTextError$LoadProject_TITLE" becomes
' TORTERIO_Common_MessageTextError__LoadProject_TITLE. The class has no members other than these
' constants.
Imports System.Resources
''' <summary>
''' Const values are copied into each referencing assembly at compile time, so those assemblies must
''' be rebuilt before they see a changed key value.
''' </summary>
Public Class LocalizationCommon

    ''' <summary>
    ''' The part after "$" repeats the spelling of the constant name, including odd spellings such
    ''' as EndLoadDrawingHanlder and InitialzeProjects further down. Changing that spelling in the
    ''' value gives a different key string, not just a renamed identifier.
    ''' </summary>
    Public Const TORTERIO_Common_MessageTextError__ChangeProjectGroup_TITLE = "TORTERIO.Common.MessageTextError$ChangeProjectGroup_TITLE"
    Public Const TORTERIO_Common_MessageTextError__CheckProjectChanged_TITLE = "TORTERIO.Common.MessageTextError$CheckProjectChanged_TITLE"
    Public Const TORTERIO_Common_MessageTextError__CheckXMLDocChanged_TITLE = "TORTERIO.Common.MessageTextError$CheckXMLDocChanged_TITLE"
    ''' <summary>
    ''' The number is part of the key string, so each numbered ItemClicked constant names its own
    ''' separate text.
    ''' </summary>
    Public Const TORTERIO_Common_MessageTextError__cmnuProjectTree_ItemClicked_1_TITLE = "TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_1_TITLE"
    Public Const TORTERIO_Common_MessageTextError__cmnuProjectTree_ItemClicked_2_TITLE = "TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_2_TITLE"
    Public Const TORTERIO_Common_MessageTextError__cmnuProjectTree_ItemClicked_3_TITLE = "TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_3_TITLE"
    Public Const TORTERIO_Common_MessageTextError__cmnuProjectTree_ItemClicked_6_TITLE = "TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_6_TITLE"
    Public Const TORTERIO_Common_MessageTextError__cmnuProjectTree_ItemClicked_7_TITLE = "TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_7_TITLE"
    Public Const TORTERIO_Common_MessageTextError__cmnuProjectTree_ItemClicked_8_TITLE = "TORTERIO.Common.MessageTextError$cmnuProjectTree_ItemClicked_8_TITLE"
    Public Const TORTERIO_Common_MessageTextError__EndLoadDrawingHanlder_TITLE = "TORTERIO.Common.MessageTextError$EndLoadDrawingHanlder_TITLE"
    ''' <summary>
    ''' ERROR_TITLE_1 and ERROR_TITLE differ only by the suffix and are two distinct keys.
    ''' </summary>
    Public Const TORTERIO_Common_MessageTextError__ERROR_TITLE_1 = "TORTERIO.Common.MessageTextError$ERROR_TITLE_1"
    Public Const TORTERIO_Common_MessageTextError__ERROR_TITLE = "TORTERIO.Common.MessageTextError$ERROR_TITLE"
    Public Const TORTERIO_Common_MessageTextError__ExtensionPointChanged_TITLE = "TORTERIO.Common.MessageTextError$ExtensionPointChanged_TITLE"
    Public Const TORTERIO_Common_MessageTextError__InitialzeProjects_TITLE = "TORTERIO.Common.MessageTextError$InitialzeProjects_TITLE"
    Public Const TORTERIO_Common_MessageTextError__LoadProject_1_TITLE = "TORTERIO.Common.MessageTextError$LoadProject_1_TITLE"
    Public Const TORTERIO_Common_MessageTextError__LoadProject_TITLE = "TORTERIO.Common.MessageTextError$LoadProject_TITLE"
    Public Const TORTERIO_Common_MessageTextError__mnuCloseELDATIAView_Click_TITLE = "TORTERIO.Common.MessageTextError$mnuCloseELDATIAView_Click_TITLE"
    Public Const TORTERIO_Common_MessageTextError__mnuGetView_OnClick_TITLE = "TORTERIO.Common.MessageTextError$mnuGetView_OnClick_TITLE"
    Public Const TORTERIO_Common_MessageTextError__OpenPrintWindow_TITLE = "TORTERIO.Common.MessageTextError$OpenPrintWindow_TITLE"
    Public Const TORTERIO_Common_MessageTextError__PastProperties_TITLE = "TORTERIO.Common.MessageTextError$PastProperties_TITLE"
    Public Const TORTERIO_Common_MessageTextError__ProfilBackup_Click_TITLE = "TORTERIO.Common.MessageTextError$ProfilBackup_Click_TITLE"
    Public Const TORTERIO_Common_MessageTextError__ReloadDrawing_TITLE = "TORTERIO.Common.MessageTextError$ReloadDrawing_TITLE"
    Public Const TORTERIO_Common_MessageTextError__StartAnalyse_TITLE = "TORTERIO.Common.MessageTextError$StartAnalyse_TITLE"
    Public Const TORTERIO_Common_MessageTextError__toolDraw_ItemClicked_TITLE = "TORTERIO.Common.MessageTextError$toolDraw_ItemClicked_TITLE"
    Public Const TORTERIO_Common_MessageTextError__trvFMS_NodeMouseDoubleClick_TITLE = "TORTERIO.Common.MessageTextError$trvFMS_NodeMouseDoubleClick_TITLE"
    Public Const TORTERIO_Common_MessageTextError__trvProjects_NodeMouseClick_TITLE = "TORTERIO.Common.MessageTextError$trvProjects_NodeMouseClick_TITLE"
    Public Const TORTERIO_Common_MessageTextError__tsbAdmin_Click_TITLE = "TORTERIO.Common.MessageTextError$tsbAdmin_Click_TITLE"
    Public Const TORTERIO_Common_MessageTextError__ViewerContextMenuClicked_TITLE = "TORTERIO.Common.MessageTextError$ViewerContextMenuClicked_TITLE"
End Class
