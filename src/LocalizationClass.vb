' Maps named constants to the exact string keys under which four forms look up their texts, with
' one class per form part of the key: FMainMDI, PropertyDoc, ViewerDoc and ProjectDoc. Each class
' holds only Public Const strings, so callers read them as ClassName.ConstantName without creating
' an instance. There is no shared state and no required call order. Every key starts with
' "TORTERIO." followed by the word that comes after "Localization" in the class name, so
' LocalizationViewerDoc yields keys beginning "TORTERIO.ViewerDoc.". The values are constants, so
' the compiler copies each string into every place that uses it, and a changed value reaches
' another assembly only when that assembly is rebuilt.
Option Explicit On
Option Strict On
Imports TORTERIOResources.ResourcesExtensions
''' <summary>
''' Groups the FMainMDI keys by category: the menu strip and tool strip container, menu items,
''' status labels, error messages, and texts under UpdateSplashInfoText. The order of declarations
''' has no effect, because a caller reaches a key by its name and the lookup sees only the string.
''' Two constants with the same string would share one text.
''' </summary>
Public Class LocalizationFMainMDI
	''' <summary>
	''' Each key follows the pattern "TORTERIO.&lt;form&gt;.&lt;category&gt;$&lt;control or
	''' method&gt;", and the constant name joins category and control with "__". For example,
	''' MenuStrip__mnuMain becomes "TORTERIO.FMainMDI.MenuStrip$mnuMain". The string is what
	''' identifies the text, so it must keep its exact spelling. Renaming only the constant
	''' leaves the lookup unchanged.
	''' </summary>
	Public Const MenuStrip__mnuMain As String = "TORTERIO.FMainMDI.MenuStrip$mnuMain"
	''' <summary>
	''' The part before "$" names the control type and belongs to the key, so
	''' "TORTERIO.FMainMDI.ToolStripContainer$toolContainerMain" and a string with any other word
	''' there are different keys.
	''' </summary>
	Public Const ToolStripContainer__toolContainerMain As String = "TORTERIO.FMainMDI.ToolStripContainer$toolContainerMain"

	''' <summary>
	''' Menu item names keep the control's own spelling, prefix and suffix included, so
	''' AnsichtToolStripMenuItem gives
	''' "TORTERIO.FMainMDI.ToolStripMenuItem$AnsichtToolStripMenuItem", with ToolStripMenuItem
	''' appearing once as category and once inside the name.
	''' </summary>
	Public Const ToolStripMenuItem__AnsichtToolStripMenuItem As String = "TORTERIO.FMainMDI.ToolStripMenuItem$AnsichtToolStripMenuItem"
	Public Const ToolStripMenuItem__DateiToolStripMenuItem As String = "TORTERIO.FMainMDI.ToolStripMenuItem$DateiToolStripMenuItem"
	Public Const ToolStripMenuItem__mnuAdmin As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuAdmin"
	Public Const ToolStripMenuItem__mnuCloseELDATIAView As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuCloseELDATIAView"
	Public Const ToolStripMenuItem__mnuConfigDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuConfigDoc"
	Public Const ToolStripMenuItem__mnuDockFenster As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuDockFenster"
	Public Const ToolStripMenuItem__mnuDWFLayer As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuDWFLayer"
	Public Const ToolStripMenuItem__mnuExplorerDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuExplorerDoc"
	Public Const ToolStripMenuItem__mnuFileLinksDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuFileLinksDoc"
	Public Const ToolStripMenuItem__mnuInfoPanel As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuInfoPanel"
	Public Const ToolStripMenuItem__mnuLayerDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuLayerDoc"
	Public Const ToolStripMenuItem__mnuLayerSettings As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuLayerSettings"
	Public Const ToolStripMenuItem__mnuLoadMapAustria As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuLoadMapAustria"
	Public Const ToolStripMenuItem__mnuLockProfile As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuLockProfile"
	Public Const ToolStripMenuItem__mnuOpenFile As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuOpenFile"
	Public Const ToolStripMenuItem__mnuPlanDarstellung As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuPlanDarstellung"
	Public Const ToolStripMenuItem__mnuPluginDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuPluginDoc"
	Public Const ToolStripMenuItem__mnuProfilesDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuProfilesDoc"
	''' <summary>
	''' This key and ToolStripMenuItem__mnuProfileSelect_1, further down, are two separate keys
	''' because the "_1" is part of the string after "$", so each can hold its own text.
	''' </summary>
	Public Const ToolStripMenuItem__mnuProfileSelect As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuProfileSelect"
	Public Const ToolStripMenuItem__mnuProjectDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuProjectDoc"
	Public Const ToolStripMenuItem__mnuPropertyDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuPropertyDoc"
	''' <summary>
	''' LocalizationProjectDoc declares ToolStripMenuItem__mnuReload as well. The two constants are
	''' reached through different classes, and their strings differ only in the form part,
	''' "FMainMDI" against "ProjectDoc", which keeps them apart as keys.
	''' </summary>
	Public Const ToolStripMenuItem__mnuReload As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuReload"
	Public Const ToolStripMenuItem__mnuResetToolbarPos As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuResetToolbarPos"
	Public Const ToolStripMenuItem__mnuSaveProfile As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuSaveProfile"
	Public Const ToolStripMenuItem__mnuSaveXMLDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuSaveXMLDoc"
	Public Const ToolStripMenuItem__mnuShowPfadTemp As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuShowPfadTemp"
	Public Const ToolStripMenuItem__mnuShowPfadUserprofile As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuShowPfadUserprofile"
	Public Const ToolStripMenuItem__mnuSTSMain As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuSTSMain"
	Public Const ToolStripMenuItem__mnuTermineDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuTermineDoc"
	Public Const ToolStripMenuItem__mnuThemeConfigDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuThemeConfigDoc"
	Public Const ToolStripMenuItem__mnuToolbars As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolbars"
	Public Const ToolStripMenuItem__mnuToolNavigation As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolNavigation"
	Public Const ToolStripMenuItem__mnuToolPrint As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolPrint"
	Public Const ToolStripMenuItem__mnuToolProfiles As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolProfiles"
	Public Const ToolStripMenuItem__mnuToolReports As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolReports"
	Public Const ToolStripMenuItem__mnuToolStandard As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolStandard"
	Public Const ToolStripMenuItem__mnuToolTermine As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolTermine"
	Public Const ToolStripMenuItem__mnuToolWindows As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuToolWindows"
	Public Const ToolStripMenuItem__mnuViewerDoc As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuViewerDoc"
	Public Const ToolStripMenuItem__ProfilbackupLadenToolStripMenuItem As String = "TORTERIO.FMainMDI.ToolStripMenuItem$ProfilbackupLadenToolStripMenuItem"
	''' <summary>
	''' This name also has an error message key,
	''' "...MessageTextError$ELDATIAViewToWEBStarten_Click". The menu key and the message key differ
	''' both in category and in the "_Click" ending.
	''' </summary>
	Public Const ToolStripMenuItem__ELDATIAViewToWEBStarten As String = "TORTERIO.FMainMDI.ToolStripMenuItem$ELDATIAViewToWEBStarten"
	''' <summary>
	''' The generic name ToolStripMenuItem2 is used as it stands. Renaming the control does not
	''' change this literal, so the string must stay as written for its text to be found.
	''' </summary>
	Public Const ToolStripMenuItem__ToolStripMenuItem2 As String = "TORTERIO.FMainMDI.ToolStripMenuItem$ToolStripMenuItem2"
	Public Const ToolStripMenuItem__tsmHelp As String = "TORTERIO.FMainMDI.ToolStripMenuItem$tsmHelp"
	Public Const ToolStripMenuItem__tsmSendLoggFile As String = "TORTERIO.FMainMDI.ToolStripMenuItem$tsmSendLoggFile"
	Public Const ToolStripMenuItem__unternehmensRichtlinien As String = "TORTERIO.FMainMDI.ToolStripMenuItem$unternehmensRichtlinien"
	Public Const ToolStripMenuItem__VollbildToolStripMenuItem As String = "TORTERIO.FMainMDI.ToolStripMenuItem$VollbildToolStripMenuItem"

	Public Const ToolStripStatusLabel__tlblAppVersion As String = "TORTERIO.FMainMDI.ToolStripStatusLabel$tlblAppVersion"
	Public Const ToolStripStatusLabel__tlblcopyright As String = "TORTERIO.FMainMDI.ToolStripStatusLabel$tlblcopyright"

	''' <summary>
	''' This constant sits apart from the other menu items, but its place has no effect. Its "_1"
	''' suffix gives the same control name a second key, so "...$mnuProfileSelect" and
	''' "...$mnuProfileSelect_1" can hold two different texts.
	''' </summary>
	Public Const ToolStripMenuItem__mnuProfileSelect_1 As String = "TORTERIO.FMainMDI.ToolStripMenuItem$mnuProfileSelect_1"

	''' <summary>
	''' Error message keys repeat the form in the constant name, "TORTERIO_FMainMDI_", but the
	''' key string has the usual dotted form. The part after "$" is a method name. Where a
	''' method needs more than one message, numbered suffixes such as "_1" and "_2" give each
	''' message its own key.
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__ApplicationThreadException_1 As String = "TORTERIO.FMainMDI.MessageTextError$ApplicationThreadException_1"
	''' <summary>
	''' ApplicationThreadException has both this unsuffixed key and the "_1" key above it. An
	''' unsuffixed name is a different string from any numbered one, so a caller must pick the exact
	''' constant for the message it wants.
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__ApplicationThreadException As String = "TORTERIO.FMainMDI.MessageTextError$ApplicationThreadException"
	Public Const TORTERIO_FMainMDI_MessageTextError__ApplicationUnhandledException As String = "TORTERIO.FMainMDI.MessageTextError$ApplicationUnhandledException"
	Public Const TORTERIO_FMainMDI_MessageTextError__CheckProjectChanged As String = "TORTERIO.FMainMDI.MessageTextError$CheckProjectChanged"
	Public Const TORTERIO_FMainMDI_MessageTextError__CheckXMLDocChanged As String = "TORTERIO.FMainMDI.MessageTextError$CheckXMLDocChanged"
	Public Const TORTERIO_FMainMDI_MessageTextError__CopyProperties As String = "TORTERIO.FMainMDI.MessageTextError$CopyProperties"
	Public Const TORTERIO_FMainMDI_MessageTextError__EinAusblendenMenusToolbars_1 As String = "TORTERIO.FMainMDI.MessageTextError$EinAusblendenMenusToolbars_1"
	Public Const TORTERIO_FMainMDI_MessageTextError__EinAusblendenMenusToolbars As String = "TORTERIO.FMainMDI.MessageTextError$EinAusblendenMenusToolbars"
	''' <summary>
	''' EndLoadDrawingHanlder has three keys: the unsuffixed one, "_1" and "_2". The method name
	''' part is spelled the same way in all three constants and strings, and each must keep that
	''' spelling.
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__EndLoadDrawingHanlder_1 As String = "TORTERIO.FMainMDI.MessageTextError$EndLoadDrawingHanlder_1"
	Public Const TORTERIO_FMainMDI_MessageTextError__EndLoadDrawingHanlder_2 As String = "TORTERIO.FMainMDI.MessageTextError$EndLoadDrawingHanlder_2"
	Public Const TORTERIO_FMainMDI_MessageTextError__EndLoadDrawingHanlder As String = "TORTERIO.FMainMDI.MessageTextError$EndLoadDrawingHanlder"
	Public Const TORTERIO_FMainMDI_MessageTextError__FillUnternehmensspezifischeEingaberichtlinien As String = "TORTERIO.FMainMDI.MessageTextError$FillUnternehmensspezifischeEingaberichtlinien"
	''' <summary>
	''' Here the name after "$" repeats the form, giving
	''' "TORTERIO.FMainMDI.MessageTextError$FMainMDI_FormClosing", with FMainMDI both as the form
	''' part and as the start of the method name.
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__FMainMDI_FormClosing As String = "TORTERIO.FMainMDI.MessageTextError$FMainMDI_FormClosing"
	Public Const TORTERIO_FMainMDI_MessageTextError__FMainMDI_Load As String = "TORTERIO.FMainMDI.MessageTextError$FMainMDI_Load"
	Public Const TORTERIO_FMainMDI_MessageTextError__GetContentFromPersistString As String = "TORTERIO.FMainMDI.MessageTextError$GetContentFromPersistString"
	Public Const TORTERIO_FMainMDI_MessageTextError__InitAppDataTempFolder As String = "TORTERIO.FMainMDI.MessageTextError$InitAppDataTempFolder"
	Public Const TORTERIO_FMainMDI_MessageTextError__InitializeCefSharp As String = "TORTERIO.FMainMDI.MessageTextError$InitializeCefSharp"
	Public Const TORTERIO_FMainMDI_MessageTextError__InitLogging As String = "TORTERIO.FMainMDI.MessageTextError$InitLogging"
	Public Const TORTERIO_FMainMDI_MessageTextError__LoadWindowState As String = "TORTERIO.FMainMDI.MessageTextError$LoadWindowState"
	Public Const TORTERIO_FMainMDI_MessageTextError__Main As String = "TORTERIO.FMainMDI.MessageTextError$Main"
	Public Const TORTERIO_FMainMDI_MessageTextError__mnuCloseELDATIAView_Click As String = "TORTERIO.FMainMDI.MessageTextError$mnuCloseELDATIAView_Click"
	''' <summary>
	''' LocalizationViewerDoc declares TORTERIO_ViewerDoc_MessageTextError__OpenPrintWindow with the
	''' same method name. The keys differ in the form part, so each form can show its own message.
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__OpenPrintWindow As String = "TORTERIO.FMainMDI.MessageTextError$OpenPrintWindow"
	Public Const TORTERIO_FMainMDI_MessageTextError__PastProperties As String = "TORTERIO.FMainMDI.MessageTextError$PastProperties"
	Public Const TORTERIO_FMainMDI_MessageTextError__ProfilBackup_Click As String = "TORTERIO.FMainMDI.MessageTextError$ProfilBackup_Click"
	Public Const TORTERIO_FMainMDI_MessageTextError__ELDATIAViewToWEBStarten_Click As String = "TORTERIO.FMainMDI.MessageTextError$ELDATIAViewToWEBStarten_Click"
	Public Const TORTERIO_FMainMDI_MessageTextError__SaveWindowState As String = "TORTERIO.FMainMDI.MessageTextError$SaveWindowState"
	Public Const TORTERIO_FMainMDI_MessageTextError__ThemenreportStarWith_Click As String = "TORTERIO.FMainMDI.MessageTextError$ThemenreportStarWith_Click"
	Public Const TORTERIO_FMainMDI_MessageTextError__tsbAdmin_Click As String = "TORTERIO.FMainMDI.MessageTextError$tsbAdmin_Click"
	''' <summary>
	''' LocalizationViewerDoc uses the same names as ToolStripButton__tsbPrintQuick and
	''' TORTERIO_ViewerDoc_MessageTextError__tsbPrintQuick_Click. Only the form and category parts
	''' separate those keys from this one.
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__tsbPrintQuick_Click As String = "TORTERIO.FMainMDI.MessageTextError$tsbPrintQuick_Click"
	Public Const TORTERIO_FMainMDI_MessageTextError__tsbSaveXMLDoc_Click As String = "TORTERIO.FMainMDI.MessageTextError$tsbSaveXMLDoc_Click"
	Public Const TORTERIO_FMainMDI_MessageTextError__tsbShowPfadTemp_Click As String = "TORTERIO.FMainMDI.MessageTextError$tsbShowPfadTemp_Click"
	Public Const TORTERIO_FMainMDI_MessageTextError__tsbShowUserprofile_Click As String = "TORTERIO.FMainMDI.MessageTextError$tsbShowUserprofile_Click"
	''' <summary>
	''' Together with the menu item key ToolStripMenuItem__tsmSendLoggFile, this "_1" key and the
	''' unsuffixed key below give three distinct strings that share one control name.
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__tsmSendLoggFile_Click_1 As String = "TORTERIO.FMainMDI.MessageTextError$tsmSendLoggFile_Click_1"
	Public Const TORTERIO_FMainMDI_MessageTextError__tsmSendLoggFile_Click As String = "TORTERIO.FMainMDI.MessageTextError$tsmSendLoggFile_Click"
	Public Const TORTERIO_FMainMDI_MessageTextError__ViewerContextMenuClicked As String = "TORTERIO.FMainMDI.MessageTextError$ViewerContextMenuClicked"

	''' <summary>
	''' This constant sits apart from the sorted block but pairs with
	''' TORTERIO_FMainMDI_MessageTextError__FMainMDI_Load above; the two keys differ only in the
	''' trailing "_1".
	''' </summary>
	Public Const TORTERIO_FMainMDI_MessageTextError__FMainMDI_Load_1 As String = "TORTERIO.FMainMDI.MessageTextError$FMainMDI_Load_1"

	''' <summary>
	''' These keys use UpdateSplashInfoText as their category, and the part after "$" is a phrase
	''' such as FinalizingProgramLoad rather than a control or method name. The key pattern is
	''' otherwise the same, for example "TORTERIO.FMainMDI.UpdateSplashInfoText$ProgramStart".
	''' </summary>
	Public Const UpdateSplashInfoText__FinalizingProgramLoad As String = "TORTERIO.FMainMDI.UpdateSplashInfoText$FinalizingProgramLoad"
	Public Const UpdateSplashInfoText__InitializingDataSystem As String = "TORTERIO.FMainMDI.UpdateSplashInfoText$InitializingDataSystem"
	Public Const UpdateSplashInfoText__InitializingExtensions As String = "TORTERIO.FMainMDI.UpdateSplashInfoText$InitializingExtensions"
	Public Const UpdateSplashInfoText__LoadingProfiles As String = "TORTERIO.FMainMDI.UpdateSplashInfoText$LoadingProfiles"
	Public Const UpdateSplashInfoText__LoadingProjects As String = "TORTERIO.FMainMDI.UpdateSplashInfoText$LoadingProjects"
	Public Const UpdateSplashInfoText__ProgramStart As String = "TORTERIO.FMainMDI.UpdateSplashInfoText$ProgramStart"


End Class

''' <summary>
''' Holds the PropertyDoc keys; each of its strings begins "TORTERIO.PropertyDoc.", matching the
''' word after "Localization" in the class name.
''' </summary>
Public Class LocalizationPropertyDoc
	''' <summary>
	''' Here the category and the name part are the same word. The key is still the full string
	''' "TORTERIO.PropertyDoc.Tabtext$Tabtext".
	''' </summary>
	Public Const Tabtext__Tabtext As String = "TORTERIO.PropertyDoc.Tabtext$Tabtext"
	''' <summary>
	''' Category Text and name part Test give "TORTERIO.PropertyDoc.Text$Test", and the constant
	''' name joins the two with "__" in the same way as the other entries.
	''' </summary>
	Public Const Text__Test As String = "TORTERIO.PropertyDoc.Text$Test"
	''' <summary>
	''' The trailing "1" in tsbDeselectAll1, tsbHelp1, tsbSelectMode1 and tsbSwitchGraphEditMode1
	''' belongs to the control name and stays in the key; tsbObjectSnap has no digit.
	''' </summary>
	Public Const ToolStripButton__tsbDeselectAll1 As String = "TORTERIO.PropertyDoc.ToolStripButton$tsbDeselectAll1"
	Public Const ToolStripButton__tsbHelp1 As String = "TORTERIO.PropertyDoc.ToolStripButton$tsbHelp1"
	Public Const ToolStripButton__tsbObjectSnap As String = "TORTERIO.PropertyDoc.ToolStripButton$tsbObjectSnap"
	Public Const ToolStripButton__tsbSelectMode1 As String = "TORTERIO.PropertyDoc.ToolStripButton$tsbSelectMode1"
	Public Const ToolStripButton__tsbSwitchGraphEditMode1 As String = "TORTERIO.PropertyDoc.ToolStripButton$tsbSwitchGraphEditMode1"
	''' <summary>
	''' As with Tabtext__Tabtext, category and name part are the same word, here ToolTipText.
	''' </summary>
	Public Const ToolTipText__ToolTipText As String = "TORTERIO.PropertyDoc.ToolTipText$ToolTipText"
End Class

''' <summary>
''' Holds the ViewerDoc keys. Menu items here use the category MenuItem, while the FMainMDI and
''' ProjectDoc classes use ToolStripMenuItem. A ViewerDoc key written with ToolStripMenuItem would
''' therefore not equal the MenuItem key for the same control.
''' </summary>
Public Class LocalizationViewerDoc
	Public Const Label__lblContextFont As String = "TORTERIO.ViewerDoc.Label$lblContextFont"
	Public Const Label__lblProjectError As String = "TORTERIO.ViewerDoc.Label$lblProjectError"
	''' <summary>
	''' The long control name is copied unchanged after "$". The error key
	''' TORTERIO_ViewerDoc_MessageTextError__MitSelektiertenObjektenStartenToolStripMenuItem_Click
	''' adds "_Click" to that same name.
	''' </summary>
	Public Const MenuItem__MitSelektiertenObjektenStartenToolStripMenuItem As String = "TORTERIO.ViewerDoc.MenuItem$MitSelektiertenObjektenStartenToolStripMenuItem"
	Public Const MenuItem__stmAnnotate As String = "TORTERIO.ViewerDoc.MenuItem$stmAnnotate"
	Public Const MenuItem__stmColor As String = "TORTERIO.ViewerDoc.MenuItem$stmColor"
	Public Const MenuItem__stmColorAnnotate As String = "TORTERIO.ViewerDoc.MenuItem$stmColorAnnotate"
	Public Const MenuItem__stmColorLegend As String = "TORTERIO.ViewerDoc.MenuItem$stmColorLegend"
	Public Const MenuItem__ThemenReportStartWithToolStripMenu As String = "TORTERIO.ViewerDoc.MenuItem$ThemenReportStartWithToolStripMenu"
	''' <summary>
	''' tsbCopyAllProperties has two keys in this class: this MenuItem key and
	''' ToolStripButtonToolTipText__tsbCopyAllProperties. They share the control name but differ in
	''' category, so they can hold different texts.
	''' </summary>
	Public Const MenuItem__tsbCopyAllProperties As String = "TORTERIO.ViewerDoc.MenuItem$tsbCopyAllProperties"
	Public Const MenuItem__tsbPrint2 As String = "TORTERIO.ViewerDoc.MenuItem$tsbPrint2"
	Public Const MenuItem__tsbPrintFitAuto As String = "TORTERIO.ViewerDoc.MenuItem$tsbPrintFitAuto"
	Public Const MenuItem__tsbPrintFitList As String = "TORTERIO.ViewerDoc.MenuItem$tsbPrintFitList"
	''' <summary>
	''' LocalizationProjectDoc declares a constant with the same name. Each is reached through its
	''' own class, so the two do not clash, and their strings differ in the form part:
	''' "TORTERIO.ViewerDoc.PluginName$name" against "TORTERIO.ProjectDoc.PluginName$name".
	''' </summary>
	Public Const PluginName__name As String = "TORTERIO.ViewerDoc.PluginName$name"
	Public Const ToolStrip__toolDraw As String = "TORTERIO.ViewerDoc.ToolStrip$toolDraw"
	Public Const ToolStrip__toolMeasure As String = "TORTERIO.ViewerDoc.ToolStrip$toolMeasure"
	Public Const ToolStrip__toolModify As String = "TORTERIO.ViewerDoc.ToolStrip$toolModify"
	Public Const ToolStrip__toolRedraw As String = "TORTERIO.ViewerDoc.ToolStrip$toolRedraw"
	Public Const ToolStrip__toolViewer As String = "TORTERIO.ViewerDoc.ToolStrip$toolViewer"
	Public Const ToolStripButton__hlpButton As String = "TORTERIO.ViewerDoc.ToolStripButton$hlpButton"
	''' <summary>
	''' The numbers in ToolStripButton1, ToolStripButton2 and ToolStripButton7 are part of the names
	''' and the keys. No other numbers of that series have constants in this class.
	''' </summary>
	Public Const ToolStripButton__ToolStripButton1 As String = "TORTERIO.ViewerDoc.ToolStripButton$ToolStripButton1"
	Public Const ToolStripButton__ToolStripButton2 As String = "TORTERIO.ViewerDoc.ToolStripButton$ToolStripButton2"
	Public Const ToolStripButton__ToolStripButton7 As String = "TORTERIO.ViewerDoc.ToolStripButton$ToolStripButton7"
	Public Const ToolStripButton__tsbCopy As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbCopy"
	Public Const ToolStripButton__tsbCopyGItem As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbCopyGItem"
	Public Const ToolStripButton__tsbCopyImage As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbCopyImage"
	Public Const ToolStripButton__tsbCopyMeta As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbCopyMeta"
	Public Const ToolStripButton__tsbDeleteGItem As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDeleteGItem"
	Public Const ToolStripButton__tsbDrawAbort As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawAbort"
	Public Const ToolStripButton__tsbDrawArea As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawArea"
	Public Const ToolStripButton__tsbDrawAreaFilled As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawAreaFilled"
	Public Const ToolStripButton__tsbDrawCommit As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawCommit"
	''' <summary>
	''' tsbDrawPoly shows one control with two keys:
	''' "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawPoly" here and
	''' "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawPoly" in the tooltip group.
	''' tsbDrawSymbol, tsbMeaAngle, tsbMeaPoly and tsbPaste are paired the same way.
	''' </summary>
	Public Const ToolStripButton__tsbDrawPoly As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawPoly"
	Public Const ToolStripButton__tsbDrawSymbol As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawSymbol"
	Public Const ToolStripButton__tsbDrawText As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbDrawText"
	''' <summary>
	''' LocalizationFMainMDI has a similar name, mnuLoadMapAustria, as a ToolStripMenuItem key. The
	''' two keys differ in form, category and name, so each has its own text.
	''' </summary>
	Public Const ToolStripButton__tsbLoadMapAustria As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbLoadMapAustria"
	Public Const ToolStripButton__tsbMeaAngle As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbMeaAngle"
	Public Const ToolStripButton__tsbMeaArea As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbMeaArea"
	Public Const ToolStripButton__tsbMeaAreaFilled As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbMeaAreaFilled"
	Public Const ToolStripButton__tsbMeaPoly As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbMeaPoly"
	Public Const ToolStripButton__tsbMoveGItem As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbMoveGItem"
	Public Const ToolStripButton__tsbNavBack As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbNavBack"
	Public Const ToolStripButton__tsbNavForward As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbNavForward"
	Public Const ToolStripButton__tsbPan As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbPan"
	Public Const ToolStripButton__tsbPaste As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbPaste"
	Public Const ToolStripButton__tsbPlanHistory As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbPlanHistory"
	Public Const ToolStripButton__tsbPrintQuick As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbPrintQuick"
	Public Const ToolStripButton__tsbRedraw As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbRedraw"
	Public Const ToolStripButton__tsbSearch As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbSearch"
	Public Const ToolStripButton__tsbSelect As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbSelect"
	Public Const ToolStripButton__tsbThemeReport As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbThemeReport"
	Public Const ToolStripButton__tsbZoom As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbZoom"
	Public Const ToolStripButton__tsbZoomFit As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbZoomFit"
	Public Const ToolStripButton__tsbZoomWnd As String = "TORTERIO.ViewerDoc.ToolStripButton$tsbZoomWnd"
	''' <summary>
	''' These two names start with "tsp" rather than "tsb". The prefix and the digits are copied
	''' into the key as they stand.
	''' </summary>
	Public Const ToolStripButton__tspDispl1024 As String = "TORTERIO.ViewerDoc.ToolStripButton$tspDispl1024"
	Public Const ToolStripButton__tspDispl1280 As String = "TORTERIO.ViewerDoc.ToolStripButton$tspDispl1280"

	''' <summary>
	''' Tooltip keys have their own category, ToolStripButtonToolTipText, even for controls that
	''' appear elsewhere under another category. tsbCopyAllProperties (MenuItem) and
	''' tsbCopyProperties (ToolStripSplitButton) are examples.
	''' </summary>
	Public Const ToolStripButtonToolTipText__tsbCopyAllProperties As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbCopyAllProperties"
	Public Const ToolStripButtonToolTipText__tsbCopyProperties As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbCopyProperties"
	Public Const ToolStripButtonToolTipText__tsbDrawCircle As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawCircle"
	Public Const ToolStripButtonToolTipText__tsbDrawCircleFilled As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawCircleFilled"
	Public Const ToolStripButtonToolTipText__tsbDrawPoly As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawPoly"
	Public Const ToolStripButtonToolTipText__tsbDrawSymbol As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawSymbol"
	Public Const ToolStripButtonToolTipText__tsbMeaAngle As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbMeaAngle"
	Public Const ToolStripButtonToolTipText__tsbMeaPoly As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbMeaPoly"
	Public Const ToolStripButtonToolTipText__tsbPaste As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbPaste"
	''' <summary>
	''' This tooltip key belongs to ViewerDoc, while
	''' TORTERIO_FMainMDI_MessageTextError__tsbSaveXMLDoc_Click belongs to FMainMDI. The form part
	''' of a key follows the class it is declared in.
	''' </summary>
	Public Const ToolStripButtonToolTipText__tsbSaveXMLDoc As String = "TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbSaveXMLDoc"

	''' <summary>
	''' Compare ToolStripContainer__toolContainerMain in LocalizationFMainMDI, which has the same
	''' category but a different name and form part.
	''' </summary>
	Public Const ToolStripContainer__toolContainer As String = "TORTERIO.ViewerDoc.ToolStripContainer$toolContainer"
	''' <summary>
	''' Each remaining control type has its own category word: ToolStripDropDownButton,
	''' ToolStripLabel, ToolStripSplitButton and ToolTipToolTipTitle. The key holds that word before
	''' "$" exactly.
	''' </summary>
	Public Const ToolStripDropDownButton__tsddbColorAnnotation As String = "TORTERIO.ViewerDoc.ToolStripDropDownButton$tsddbColorAnnotation"
	Public Const ToolStripLabel__ToolStripLabel1 As String = "TORTERIO.ViewerDoc.ToolStripLabel$ToolStripLabel1"
	Public Const ToolStripSplitButton__ToolStripSplitButton1 As String = "TORTERIO.ViewerDoc.ToolStripSplitButton$ToolStripSplitButton1"
	Public Const ToolStripSplitButton__tsbCopyProperties As String = "TORTERIO.ViewerDoc.ToolStripSplitButton$tsbCopyProperties"
	Public Const ToolStripSplitButton__tsbPrintSplit As String = "TORTERIO.ViewerDoc.ToolStripSplitButton$tsbPrintSplit"
	Public Const ToolTipToolTipTitle__toolTipDWF As String = "TORTERIO.ViewerDoc.ToolTipToolTipTitle$toolTipDWF"

	''' <summary>
	''' Error constants here start with "TORTERIO_ViewerDoc_", matching the "TORTERIO.ViewerDoc."
	''' start of their strings.
	''' </summary>
	Public Const TORTERIO_ViewerDoc_MessageTextError__dwfMain_OnLButtonDblClick As String = "TORTERIO.ViewerDoc.MessageTextError$dwfMain_OnLButtonDblClick"
	Public Const TORTERIO_ViewerDoc_MessageTextError__MitSelektiertenObjektenStartenToolStripMenuItem_Click As String = "TORTERIO.ViewerDoc.MessageTextError$MitSelektiertenObjektenStartenToolStripMenuItem_Click"
	''' <summary>
	''' OnIfcLoadCompleted has no "_Click" ending; error keys take whatever method name follows "$",
	''' not only names that end in "_Click".
	''' </summary>
	Public Const TORTERIO_ViewerDoc_MessageTextError__OnIfcLoadCompleted As String = "TORTERIO.ViewerDoc.MessageTextError$OnIfcLoadCompleted"
	Public Const TORTERIO_ViewerDoc_MessageTextError__OpenPrintWindow As String = "TORTERIO.ViewerDoc.MessageTextError$OpenPrintWindow"
	Public Const TORTERIO_ViewerDoc_MessageTextError__ReloadDrawing As String = "TORTERIO.ViewerDoc.MessageTextError$ReloadDrawing"
	Public Const TORTERIO_ViewerDoc_MessageTextError__stmAnnotate_Click As String = "TORTERIO.ViewerDoc.MessageTextError$stmAnnotate_Click"
	Public Const TORTERIO_ViewerDoc_MessageTextError__stmColor_Click As String = "TORTERIO.ViewerDoc.MessageTextError$stmColor_Click"
	Public Const TORTERIO_ViewerDoc_MessageTextError__stmColorAnnotate_Click As String = "TORTERIO.ViewerDoc.MessageTextError$stmColorAnnotate_Click"
	Public Const TORTERIO_ViewerDoc_MessageTextError__stmColorLegend_Click As String = "TORTERIO.ViewerDoc.MessageTextError$stmColorLegend_Click"
	Public Const TORTERIO_ViewerDoc_MessageTextError__toolDraw_ItemClicked As String = "TORTERIO.ViewerDoc.MessageTextError$toolDraw_ItemClicked"
	Public Const TORTERIO_ViewerDoc_MessageTextError__tsbCopyImage_Click As String = "TORTERIO.ViewerDoc.MessageTextError$tsbCopyImage_Click"
	Public Const TORTERIO_ViewerDoc_MessageTextError__tsbCopyMeta_Click As String = "TORTERIO.ViewerDoc.MessageTextError$tsbCopyMeta_Click"
	''' <summary>
	''' This key shares its method name with
	''' TORTERIO_FMainMDI_MessageTextError__tsbPrintQuick_Click; the two strings differ only in
	''' "ViewerDoc" against "FMainMDI".
	''' </summary>
	Public Const TORTERIO_ViewerDoc_MessageTextError__tsbPrintQuick_Click As String = "TORTERIO.ViewerDoc.MessageTextError$tsbPrintQuick_Click"

End Class

''' <summary>
''' Holds the ProjectDoc keys in four groups: labels, menu items, the plugin name and error
''' messages. Each string begins "TORTERIO.ProjectDoc.".
''' </summary>
Public Class LocalizationProjectDoc

	Public Const Label__lblPrgProj As String = "TORTERIO.ProjectDoc.Label$lblPrgProj"
	Public Const Label__lblProject As String = "TORTERIO.ProjectDoc.Label$lblProject"
	Public Const Label__lblProjGroup As String = "TORTERIO.ProjectDoc.Label$lblProjGroup"
	Public Const Label__lblTrvProj As String = "TORTERIO.ProjectDoc.Label$lblTrvProj"
	''' <summary>
	''' cmsAnalyse has the ToolStripMenuItem category just like the mnu entries after it. The
	''' category names the control type in the key, whatever prefix the control name has.
	''' </summary>
	Public Const ToolStripMenuItem__cmsAnalyse As String = "TORTERIO.ProjectDoc.ToolStripMenuItem$cmsAnalyse"
	Public Const ToolStripMenuItem__mnuCopy As String = "TORTERIO.ProjectDoc.ToolStripMenuItem$mnuCopy"
	Public Const ToolStripMenuItem__mnuDeleteProject As String = "TORTERIO.ProjectDoc.ToolStripMenuItem$mnuDeleteProject"
	Public Const ToolStripMenuItem__mnuNewProject As String = "TORTERIO.ProjectDoc.ToolStripMenuItem$mnuNewProject"
	Public Const ToolStripMenuItem__mnuNewProjectGroup As String = "TORTERIO.ProjectDoc.ToolStripMenuItem$mnuNewProjectGroup"
	Public Const ToolStripMenuItem__mnuReload As String = "TORTERIO.ProjectDoc.ToolStripMenuItem$mnuReload"
	Public Const ToolStripMenuItem__mnuSaveProjects As String = "TORTERIO.ProjectDoc.ToolStripMenuItem$mnuSaveProjects"
	Public Const PluginName__name As String = "TORTERIO.ProjectDoc.PluginName$name"

	Public Const TORTERIO_ProjectDoc_MessageTextError__ChangeProjectGroup As String = "TORTERIO.ProjectDoc.MessageTextError$ChangeProjectGroup"
	''' <summary>
	''' cmnuProjectTree_ItemClicked has keys with suffixes _1, _2, _3, _6, _7, _8 and _9. The
	''' suffixes need not be consecutive, and each number is a separate key.
	''' </summary>
	Public Const TORTERIO_ProjectDoc_MessageTextError__cmnuProjectTree_ItemClicked_1 As String = "TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_1"
	Public Const TORTERIO_ProjectDoc_MessageTextError__cmnuProjectTree_ItemClicked_2 As String = "TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_2"
	Public Const TORTERIO_ProjectDoc_MessageTextError__cmnuProjectTree_ItemClicked_3 As String = "TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_3"
	Public Const TORTERIO_ProjectDoc_MessageTextError__cmnuProjectTree_ItemClicked_6 As String = "TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_6"
	Public Const TORTERIO_ProjectDoc_MessageTextError__cmnuProjectTree_ItemClicked_7 As String = "TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_7"
	Public Const TORTERIO_ProjectDoc_MessageTextError__cmnuProjectTree_ItemClicked_8 As String = "TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_8"
	Public Const TORTERIO_ProjectDoc_MessageTextError__cmnuProjectTree_ItemClicked_9 As String = "TORTERIO.ProjectDoc.MessageTextError$cmnuProjectTree_ItemClicked_9"
	''' <summary>
	''' LoadProject has a "_1" key and an unsuffixed key, with the suffixed one listed first; order
	''' inside the class affects neither key.
	''' </summary>
	Public Const TORTERIO_ProjectDoc_MessageTextError__LoadProject_1 As String = "TORTERIO.ProjectDoc.MessageTextError$LoadProject_1"
	Public Const TORTERIO_ProjectDoc_MessageTextError__LoadProject As String = "TORTERIO.ProjectDoc.MessageTextError$LoadProject"
	Public Const TORTERIO_ProjectDoc_MessageTextError__StartAnalyse As String = "TORTERIO.ProjectDoc.MessageTextError$StartAnalyse"
	''' <summary>
	''' The name after "$" keeps trvProjects and NodeMouseClick joined by "_", exactly as in the
	''' method name.
	''' </summary>
	Public Const TORTERIO_ProjectDoc_MessageTextError__trvProjects_NodeMouseClick As String = "TORTERIO.ProjectDoc.MessageTextError$trvProjects_NodeMouseClick"

End Class
