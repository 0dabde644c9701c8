' Builds and manages the dockable plan-viewer window. The constructor creates the designer
' controls, applies localized texts, reads the shadow-copy profile flag, runs InitViewerState and
' colors every tool strip with the current theme. The Load handler adds the optional IFC viewer
' UI, the redraw timer interval, the print-scale list and a session listener. A close by the user
' hides the window instead, so the same instance and its state are kept for the next time it is
' shown. The properties expose the embedded drawing viewer, its path and its layers, and they
' register this window and its tool container with the plug-in manager.
Imports TORTERIO.PlugInLib
Imports TORTERIO.PlugInLib.Infrastructure
Imports TORTERIO.Localization
Imports TORTERIO.TORTERIO_Theming
Imports TORTERIO.TORTERIOGeometrics
Imports System.Collections.Specialized
Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    Public Event CopyProperties As CopyPropertiesEventHandler
    Public Event PastProperties As PastPropertiesEventHandler

    Private tLLeft As New TORTERIOPoint
    Private tURight As New TORTERIOPoint
    ''' <summary>
    ''' ViewPClipRect(1) declares an upper bound of 1, so the array has exactly two slots, indices 0
    ''' and 1. No New runs for its elements here, unlike the two points above.
    ''' </summary>
    Private ViewPClipRect(1) As TORTERIOPoint
    ''' <summary>
    ''' This is an Integer starting at 0 rather than a Boolean, so it can hold a count instead of a
    ''' plain on/off state.
    ''' </summary>
    Private pSupressRedraw As Integer = 0
    Private pItemLoading As Boolean = False
    Private pLastDrawing As String = ""
    ''' <summary>
    ''' Despite its name this is a Queue, so SetViewInfo entries come back out first-in first-out,
    ''' not last-in first-out.
    ''' </summary>
    Private pSetViewStack As New Queue(Of SetViewInfo)
    Private pKeyDown As Boolean = False
    Private pInInternalDrawGraphdoc As Boolean = False
    ''' <summary>
    ''' Both link lists use StringCollection from the imported System.Collections.Specialized, so
    ''' entries are untyped strings with no duplicate check.
    ''' </summary>
    Private pBackLinks As New StringCollection
    Private pForwardLinks As New StringCollection
    ''' <summary>
    ''' Val reads the "&amp;H" prefix as hexadecimal and returns a Double, which CInt narrows to
    ''' Integer, so each field holds the standard Win32 window-message code its name gives.
    ''' </summary>
    Private WM_MOUSEMOVE As Integer = CInt(Val("&H0200"))
    Private WM_LBUTTONDOWN As Integer = CInt(Val("&H0201"))
    Private WM_LBUTTONUP As Integer = CInt(Val("&H0202"))
    Private WM_LBUTTONDBLCLK As Integer = CInt(Val("&H0203"))
    Private WM_RBUTTONDOWN As Integer = CInt(Val("&H0204"))
    Private WM_RBUTTONUP As Integer = CInt(Val("&H0205"))
    Private WM_RBUTTONDBLCLK As Integer = CInt(Val("&H0206"))
    Private WM_MBUTTONDOWN As Integer = CInt(Val("&H0207"))
    Private WM_MBUTTONUP As Integer = CInt(Val("&H0208"))
    Private WM_MBUTTONDBLCLK As Integer = CInt(Val("&H0209"))
    Private pIFC_IgnoreSelectionChanged As Boolean = False

#Region " Properties "

    ''' <summary>
    ''' With no As clause this property is typed Object, so callers either bind late or must cast
    ''' the viewer to its control type.
    ''' </summary>
    Public ReadOnly Property DWFViewer()
        Get
            Return dwfMain
        End Get
    End Property


    ''' <summary>
    ''' When ShadowCopy is on, the viewer's own SourcePath is not reported; the separately kept
    ''' pSourcePath is returned instead. Changing ShadowCopy after a load therefore changes which
    ''' path callers see.
    ''' </summary>
    Public ReadOnly Property DWFPath As String
        Get
            If pShadowCopy Then
                Return pSourcePath
            Else
                Return dwfMain.SourcePath
            End If
        End Get
    End Property

    ''' <summary>
    ''' The layers come straight from the viewer's document handler as Object, with no copy or
    ''' wrapping.
    ''' </summary>
    Public ReadOnly Property DWFLayers As Object
        Get
            Return dwfMain.DocumentHandler.layers
        End Get
    End Property

    Public ReadOnly Property ItemLoading As Boolean
        Get
            Return pItemLoading
        End Get
    End Property

    Public ReadOnly Property LastDwfLoadLoadDuration As System.TimeSpan
        Get
            Return pLastDwfLoadLoadDuration
        End Get
    End Property

    ''' <summary>
    ''' The setter only stores the flag. The constructor fills it from the profile key
    ''' "ELDATIAView.Core.ShadowCopy", which defaults to False when the key is absent.
    ''' </summary>
    Public Property ShadowCopy() As Boolean
        Get
            Return pShadowCopy
        End Get
        Set(value As Boolean)
            pShadowCopy = value
        End Set
    End Property

    ''' <summary>
    ''' The property is write-only and acts at assignment: this form and toolContainer are
    ''' registered as two extension points. The value must not be Nothing, because its method is
    ''' called directly.
    ''' </summary>
    Public WriteOnly Property PlugInManager As PlugInLib.PlugInManager
        Set(value As PlugInLib.PlugInManager)
            value.SetExtensionPoint(ExtensionPoints.ELDATIAView_ViewerDoc_MainWindow, Me)
            value.SetExtensionPoint(ExtensionPoints.ELDATIAView_ViewerDoc_ToolContainer, toolContainer)
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Only CloseReason.UserClosing is cancelled. Any other reason, such as application exit or
    ''' Windows shutdown, lets the close go ahead and the form is disposed.
    ''' </summary>
    Private Sub ViewerDoc_FormClosing(ByVal sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'Bei den meisten Schließoperationen nur verstecken.

        'Der Schließen-Button wird immer möglich sein, damit man die Plan- Ansicht schließen kann.


        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            ' Hiding keeps the controls and the loaded document alive. Showing the form again does
            ' not raise Load a second time, because WinForms raises Load only once per form
            ' instance.
            Me.Hide()

        End If
    End Sub
    ''' <summary>
    ''' Load runs once per instance, so the session handler is attached once even though the window
    ''' is hidden and shown repeatedly. The timer interval comes from us_WaitforDraw, in
    ''' milliseconds. The scale list is split on ";", so "1:100;1:200;" yields "1:100", "1:200" and
    ''' an empty third entry from the trailing separator.
    ''' </summary>
    Private Sub ViewerDoc_Load(sender As Object, e As System.EventArgs) Handles Me.Load


        ' IFC-Viewer nur einschalten, wenn sie als Kunden-Feature freigeschalten wurden.
        If PropertyService.Get(Of Boolean)("ELDATIAView.Core.ShowIFCViewer", False) Then
            ' The IFC UI is added only when the profile flag is True. The default False applies
            ' when the key is missing.
            IFC_ImplementViewerUI()
        End If

        ' Die folgenden Defaults werden in der Settings-Datei abgelegt, sodass die Funktion bei Mehrplatz-Lizenzen zentralisiert bleibt.

        ' Frequenz mit der neu gezeichnet wird (nachdem die Ansicht in Bewegung versetzt wurde)
        timDWFRefresh.Interval = My.Settings.us_WaitforDraw

        'DWF Scales
        tscDisplayScale.Items.AddRange(My.Settings.us_PrintScales.Split(";"c))

        'Session Logout eventhandler
        AddHandler SessionService.SessionValueChanged, AddressOf OnSessionValueChanged

    End Sub

    ''' <summary>
    ''' The constructor order matters: the controls must exist before localization and theming touch
    ''' them, and ShadowCopy is set before InitViewerState runs.
    ''' </summary>
    Public Sub New()
        ' Every failure in this block is rethrown with the same installation message and the
        ' original exception as InnerException. Even a failed theme or localization lookup is
        ' therefore reported as an installation problem, and the inner exception shows the real
        ' cause.
        Try

            ' Dieser Aufruf ist für den Designer erforderlich.
            InitializeComponent()

            ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
            ApplyLocalization()

            ' Task Icon
            Me.Icon = Win32.Win32API.IconFromBitmap(TORTERIOResources.My.Resources.Resources.Graphik_32)

            ' die normalen Werte wirken nur, wenn im Profil nichts definiert wurde
            ShadowCopy = PropertyService.Get(Of Boolean)("ELDATIAView.Core.ShadowCopy", False)

            ' InitViewerState runs after the shadow-copy flag is read and before the tool strips
            ' are colored.
            InitViewerState()

            'zentrale Themenfarbe
            toolStandard.BackColor = Theming.CurrentTheme.BackColorDark
            ' Each strip reads BackColorDark once, at construction. Nothing in this code reapplies
            ' the colors if the theme changes later.
            toolDraw.BackColor = Theming.CurrentTheme.BackColorDark
            toolModify.BackColor = Theming.CurrentTheme.BackColorDark
            toolMeasure.BackColor = Theming.CurrentTheme.BackColorDark
            toolViewer.BackColor = Theming.CurrentTheme.BackColorDark
            toolDWFCommands.BackColor = Theming.CurrentTheme.BackColorDark
            tsPrint.BackColor = Theming.CurrentTheme.BackColorDark
            toolRedraw.BackColor = Theming.CurrentTheme.BackColorDark
            tsLayersetting.BackColor = Theming.CurrentTheme.BackColorDark
            tsPlanDarstellung.BackColor = Theming.CurrentTheme.BackColorDark
            toolStandard.BackColor = Theming.CurrentTheme.BackColorDark
            toolNavigation.BackColor = Theming.CurrentTheme.BackColorDark
            ' The top panel of the container is its own control, so it is colored separately from
            ' the container body.
            toolContainer.TopToolStripPanel.BackColor = Theming.CurrentTheme.BackColorDark
            toolContainer.BackColor = Theming.CurrentTheme.BackColorDark

        Catch ex As System.Exception
            ' Wrapping with New Exception replaces the original exception type for callers; they
            ' must inspect InnerException to tell failures apart.
            Throw New Exception("Bitte kontrollieren Sie die Installation von Autodesk Design Review.", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Every text comes from the shared ResourceManager singleton. The part after "$" must match
    ''' the designer field name, so renaming a control also means renaming its resource key.
    ''' </summary>
    Private Sub ApplyLocalization()
        ' Keys follow "TORTERIO.ViewerDoc.<control kind>$<control name>". All controls are created
        ' by InitializeComponent, so this must run after it.
        Me.lblContextFont.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.Label$lblContextFont")
        Me.lblProjectError.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.Label$lblProjectError")
        Me.MitSelektiertenObjektenStartenToolStripMenuItem.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$MitSelektiertenObjektenStartenToolStripMenuItem")
        Me.stmAnnotate.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$stmAnnotate")
        Me.stmColor.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$stmColor")
        Me.stmColorAnnotate.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$stmColorAnnotate")
        Me.stmColorLegend.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$stmColorLegend")
        Me.ThemenReportStartWithToolStripMenu.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$ThemenReportStartWithToolStripMenu")
        Me.tsbCopyAllProperties.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$tsbCopyAllProperties")
        Me.tsbPrint2.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$tsbPrint2")
        Me.tsbPrintFitAuto.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$tsbPrintFitAuto")
        Me.tsbPrintFitList.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.MenuItem$tsbPrintFitList")
        Me.toolDraw.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStrip$toolDraw")
        Me.toolMeasure.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStrip$toolMeasure")
        Me.toolModify.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStrip$toolModify")
        Me.toolRedraw.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStrip$toolRedraw")
        Me.toolViewer.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStrip$toolViewer")
        Me.hlpButton.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$hlpButton")
        ' Generic designer names such as ToolStripButton1 are part of their keys, so renaming
        ' these buttons breaks their lookup unless the resources are renamed as well.
        Me.ToolStripButton1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$ToolStripButton1")
        Me.ToolStripButton2.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$ToolStripButton2")
        Me.ToolStripButton7.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$ToolStripButton7")
        Me.tsbCopy.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbCopy")
        Me.tsbCopyGItem.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbCopyGItem")
        Me.tsbCopyImage.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbCopyImage")
        Me.tsbCopyMeta.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbCopyMeta")
        Me.tsbDeleteGItem.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDeleteGItem")
        Me.tsbDrawAbort.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDrawAbort")
        Me.tsbDrawArea.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDrawArea")
        Me.tsbDrawAreaFilled.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDrawAreaFilled")
        Me.tsbDrawCommit.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDrawCommit")
        Me.tsbDrawPoly.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDrawPoly")
        Me.tsbDrawSymbol.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDrawSymbol")
        Me.tsbDrawText.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbDrawText")
        Me.tsbLoadMapAustria.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbLoadMapAustria")
        Me.tsbMeaAngle.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbMeaAngle")
        Me.tsbMeaArea.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbMeaArea")
        Me.tsbMeaAreaFilled.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbMeaAreaFilled")
        Me.tsbMeaPoly.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbMeaPoly")
        Me.tsbMoveGItem.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbMoveGItem")
        Me.tsbNavBack.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbNavBack")
        Me.tsbNavForward.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbNavForward")
        Me.tsbPan.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbPan")
        Me.tsbPaste.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbPaste")
        Me.tsbPlanHistory.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbPlanHistory")
        Me.tsbPrintQuick.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbPrintQuick")
        Me.tsbRedraw.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbRedraw")
        Me.tsbSearch.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbSearch")
        Me.tsbSelect.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbSelect")
        Me.tsbThemeReport.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbThemeReport")
        Me.tsbZoom.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbZoom")
        Me.tsbZoomFit.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbZoomFit")
        Me.tsbZoomWnd.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tsbZoomWnd")
        ' These keys follow the same "<control kind>$<control name>" pattern as the rest, with the
        ' control names exactly as the designer declares them.
        Me.tspDispl1024.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tspDispl1024")
        Me.tspDispl1280.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButton$tspDispl1280")
        Me.toolContainer.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripContainer$toolContainer")
        Me.tsddbColorAnnotation.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripDropDownButton$tsddbColorAnnotation")
        Me.ToolStripLabel1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripLabel$ToolStripLabel1")
        Me.ToolStripSplitButton1.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripSplitButton$ToolStripSplitButton1")
        Me.tsbCopyProperties.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripSplitButton$tsbCopyProperties")
        Me.tsbPrintSplit.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripSplitButton$tsbPrintSplit")
        ' One key feeds the form text, the dock tab text and the tab tooltip, so all three always
        ' show the same name.
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.PluginName$name")
        Me.TabText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.PluginName$name")
        Me.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.PluginName$name")
        ' Tooltips use separate "...ToolTipText$..." keys, so a button such as
        ' tsbCopyAllProperties can show a tooltip that differs from its caption. Buttons without
        ' an entry here keep whatever tooltip the designer set.
        Me.tsbCopyAllProperties.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbCopyAllProperties")
        Me.tsbCopyProperties.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbCopyProperties")
        Me.tsbDrawCircle.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawCircle")
        Me.tsbDrawCircleFilled.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawCircleFilled")
        Me.tsbDrawPoly.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawPoly")
        Me.tsbDrawSymbol.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbDrawSymbol")
        Me.tsbMeaAngle.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbMeaAngle")
        Me.tsbMeaPoly.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbMeaPoly")
        Me.tsbPaste.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbPaste")
        Me.tsbSaveXMLDoc.ToolTipText = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolStripButtonToolTipText$tsbSaveXMLDoc")
        ' ToolTipTitle belongs to the ToolTip component, so this one heading appears on every
        ' tooltip that toolTipDWF shows, not on a single control.
        Me.toolTipDWF.ToolTipTitle = Localization.ResourceManager.Instance.GetResource("TORTERIO.ViewerDoc.ToolTipToolTipTitle$toolTipDWF")
    End Sub
End Class
