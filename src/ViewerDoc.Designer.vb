Partial Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ViewerDoc))
        Me.dwfMain = New AxExpressViewerDll.AxCExpressViewerControl()
        Me.toolTipDWF = New System.Windows.Forms.ToolTip(Me.components)
        Me.timDWFRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.toolDraw = New System.Windows.Forms.ToolStrip()
        Me.tsbDrawSymbol = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawPoly = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawArea = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawAreaFilled = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawCircle = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawCircleFilled = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawText = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawCommit = New System.Windows.Forms.ToolStripButton()
        Me.tsbDrawAbort = New System.Windows.Forms.ToolStripButton()
        Me.toolContainer = New System.Windows.Forms.ToolStripContainer()
        Me.toolRedraw = New System.Windows.Forms.ToolStrip()
        Me.tsbRedraw = New System.Windows.Forms.ToolStripButton()
        Me.toolModify = New System.Windows.Forms.ToolStrip()
        Me.tsbDeleteGItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopyGItem = New System.Windows.Forms.ToolStripButton()
        Me.tsbMoveGItem = New System.Windows.Forms.ToolStripButton()
        Me.toolViewer = New System.Windows.Forms.ToolStrip()
        Me.tsbSelect = New System.Windows.Forms.ToolStripButton()
        Me.tsbPan = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoom = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomWnd = New System.Windows.Forms.ToolStripButton()
        Me.tsbZoomFit = New System.Windows.Forms.ToolStripButton()
        Me.tscDisplayScale = New System.Windows.Forms.ToolStripComboBox()
        Me.toolDWFCommands = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.tsPrint = New System.Windows.Forms.ToolStrip()
        Me.tsbPrintSplit = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbPrint2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPrintFitAuto = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPrintFitList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.hlpButton = New System.Windows.Forms.ToolStripButton()
        Me.toolMeasure = New System.Windows.Forms.ToolStrip()
        Me.tsbMeaPoly = New System.Windows.Forms.ToolStripButton()
        Me.tsbMeaAngle = New System.Windows.Forms.ToolStripButton()
        Me.tsbMeaArea = New System.Windows.Forms.ToolStripButton()
        Me.tsbMeaAreaFilled = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.tsLayersetting = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.lstViewLog = New System.Windows.Forms.ListBox()
        Me.lblContextFont = New System.Windows.Forms.Label()
        Me.lblProjectError = New System.Windows.Forms.Label()
        Me.timMouseClickDelay = New System.Windows.Forms.Timer(Me.components)
        Me.timViewerSelectorSetDelay = New System.Windows.Forms.Timer(Me.components)
        Me.tsPlanDarstellung = New System.Windows.Forms.ToolStrip()
        Me.toolStandard = New System.Windows.Forms.ToolStrip()
        Me.tsbSaveXMLDoc = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopyProperties = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbCopyAllProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbCopy = New System.Windows.Forms.ToolStripButton()
        Me.tsbPaste = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsbCategories = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsbCopyAllProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.MitSelektiertenObjektenStartenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ThemenReportStartWithToolStripMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbThemeReport = New System.Windows.Forms.ToolStripButton()
        Me.tsbSearch = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopyImage = New System.Windows.Forms.ToolStripButton()
        Me.tsbCopyMeta = New System.Windows.Forms.ToolStripButton()
        Me.tsbPlanHistory = New System.Windows.Forms.ToolStripButton()
        Me.tspDispl1024 = New System.Windows.Forms.ToolStripButton()
        Me.tspDispl1280 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsddbColorAnnotation = New System.Windows.Forms.ToolStripDropDownButton()
        Me.stmColor = New System.Windows.Forms.ToolStripMenuItem()
        Me.stmColorLegend = New System.Windows.Forms.ToolStripMenuItem()
        Me.stmAnnotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.stmColorAnnotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsbPrintQuick = New System.Windows.Forms.ToolStripButton()
        Me.toolNavigation = New System.Windows.Forms.ToolStrip()
        Me.tsbNavBack = New System.Windows.Forms.ToolStripButton()
        Me.tsbNavForward = New System.Windows.Forms.ToolStripButton()
        Me.tsbLoadMapAustria = New System.Windows.Forms.ToolStripButton()
        CType(Me.dwfMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.toolDraw.SuspendLayout()
        Me.toolContainer.BottomToolStripPanel.SuspendLayout()
        Me.toolContainer.ContentPanel.SuspendLayout()
        Me.toolContainer.SuspendLayout()
        Me.toolRedraw.SuspendLayout()
        Me.toolModify.SuspendLayout()
        Me.toolViewer.SuspendLayout()
        Me.toolDWFCommands.SuspendLayout()
        Me.tsPrint.SuspendLayout()
        Me.toolMeasure.SuspendLayout()
        Me.tsLayersetting.SuspendLayout()
        Me.toolStandard.SuspendLayout()
        Me.toolNavigation.SuspendLayout()
        Me.SuspendLayout()
        '
        'dwfMain
        '
        Me.dwfMain.Enabled = True
        Me.dwfMain.Location = New System.Drawing.Point(0, 0)
        Me.dwfMain.Name = "dwfMain"
        Me.dwfMain.OcxState = CType(resources.GetObject("dwfMain.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dwfMain.Size = New System.Drawing.Size(450, 325)
        Me.dwfMain.TabIndex = 0
        '
        'tsbPrintQuick
        '
        Me.tsbPrintQuick.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintQuick.Image = My.Resources.Resources.printerQuick
        Me.tsbPrintQuick.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintQuick.Name = "tsbPrintQuick"
        Me.tsbPrintQuick.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbPrintQuick.Size = New System.Drawing.Size(23, 22)
        Me.tsbPrintQuick.Text = "Schnelldruck"
        '
        'toolTipDWF
        '
        Me.toolTipDWF.AutoPopDelay = 5000
        Me.toolTipDWF.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.toolTipDWF.InitialDelay = 500
        Me.toolTipDWF.OwnerDraw = True
        Me.toolTipDWF.ReshowDelay = 100
        Me.toolTipDWF.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.toolTipDWF.ToolTipTitle = "Objektionformation"
        '
        'timDWFRefresh
        '
        Me.timDWFRefresh.Interval = 5
        '
        'toolDraw
        '
        Me.toolDraw.AllowItemReorder = True
        Me.toolDraw.Dock = System.Windows.Forms.DockStyle.None
        Me.toolDraw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDrawSymbol, Me.tsbDrawPoly, Me.tsbDrawArea, Me.tsbDrawAreaFilled, Me.tsbDrawCircle, Me.tsbDrawCircleFilled, Me.tsbDrawText, Me.tsbDrawCommit, Me.tsbDrawAbort})
        Me.toolDraw.Location = New System.Drawing.Point(38, 0)
        Me.toolDraw.Name = "toolDraw"
        Me.toolDraw.Size = New System.Drawing.Size(219, 25)
        Me.toolDraw.TabIndex = 3
        Me.toolDraw.Text = "Zeichnen"
        '
        'tsbDrawSymbol
        '
        Me.tsbDrawSymbol.CheckOnClick = True
        Me.tsbDrawSymbol.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawSymbol.Image = CType(resources.GetObject("tsbDrawSymbol.Image"), System.Drawing.Image)
        Me.tsbDrawSymbol.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawSymbol.Name = "tsbDrawSymbol"
        Me.tsbDrawSymbol.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDrawSymbol.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawSymbol.Text = "Ein Symbol Zeichnen"
        Me.tsbDrawSymbol.ToolTipText = "Ein Symbol Zeichnen."
        '
        'tsbDrawPoly
        '
        Me.tsbDrawPoly.CheckOnClick = True
        Me.tsbDrawPoly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawPoly.Image = CType(resources.GetObject("tsbDrawPoly.Image"), System.Drawing.Image)
        Me.tsbDrawPoly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawPoly.Name = "tsbDrawPoly"
        Me.tsbDrawPoly.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDrawPoly.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawPoly.Text = "Eine Linie Zeichnen"
        Me.tsbDrawPoly.ToolTipText = "Eine Linie Zeichnen"
        '
        'tsbDrawArea
        '
        Me.tsbDrawArea.CheckOnClick = True
        Me.tsbDrawArea.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawArea.Image = CType(resources.GetObject("tsbDrawArea.Image"), System.Drawing.Image)
        Me.tsbDrawArea.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawArea.Name = "tsbDrawArea"
        Me.tsbDrawArea.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDrawArea.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawArea.Text = "Eine Fläche Zeichnen"
        '
        'tsbDrawAreaFilled
        '
        Me.tsbDrawAreaFilled.CheckOnClick = True
        Me.tsbDrawAreaFilled.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawAreaFilled.Image = CType(resources.GetObject("tsbDrawAreaFilled.Image"), System.Drawing.Image)
        Me.tsbDrawAreaFilled.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawAreaFilled.Name = "tsbDrawAreaFilled"
        Me.tsbDrawAreaFilled.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDrawAreaFilled.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawAreaFilled.Text = "Eine gefüllte Fläche Zeichnen"
        '
        'tsbDrawCircle
        '
        Me.tsbDrawCircle.CheckOnClick = True
        Me.tsbDrawCircle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawCircle.Image = CType(resources.GetObject("tsbDrawCircle.Image"), System.Drawing.Image)
        Me.tsbDrawCircle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawCircle.Name = "tsbDrawCircle"
        Me.tsbDrawCircle.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDrawCircle.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawCircle.ToolTipText = "Einen Kreis Zeichnen"
        '
        'tsbDrawCircleFilled
        '
        Me.tsbDrawCircleFilled.CheckOnClick = True
        Me.tsbDrawCircleFilled.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawCircleFilled.Image = CType(resources.GetObject("tsbDrawCircleFilled.Image"), System.Drawing.Image)
        Me.tsbDrawCircleFilled.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawCircleFilled.Name = "tsbDrawCircleFilled"
        Me.tsbDrawCircleFilled.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDrawCircleFilled.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawCircleFilled.ToolTipText = "Einen gefüllten Kreis Zeichnen"
        '
        'tsbDrawText
        '
        Me.tsbDrawText.CheckOnClick = True
        Me.tsbDrawText.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawText.Image = CType(resources.GetObject("tsbDrawText.Image"), System.Drawing.Image)
        Me.tsbDrawText.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawText.Name = "tsbDrawText"
        Me.tsbDrawText.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDrawText.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawText.Text = "Einen Text Zeichnen"
        '
        'tsbDrawCommit
        '
        Me.tsbDrawCommit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawCommit.Image = CType(resources.GetObject("tsbDrawCommit.Image"), System.Drawing.Image)
        Me.tsbDrawCommit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawCommit.Name = "tsbDrawCommit"
        Me.tsbDrawCommit.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawCommit.Text = "Befehl bestätigen"
        '
        'toolStandard
        '
        Me.toolStandard.Dock = System.Windows.Forms.DockStyle.None
        Me.toolStandard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSaveXMLDoc, Me.tsbCopyProperties, Me.tsbCopy, Me.tsbPaste, Me.ToolStripSeparator3, Me.tsbCategories, Me.ToolStripSeparator4, Me.ToolStripSplitButton1, Me.tsbThemeReport, Me.tsbSearch, Me.tsbCopyImage, Me.tsbCopyMeta, Me.tsbPlanHistory, Me.tspDispl1024, Me.tspDispl1280, Me.ToolStripSeparator13, Me.tsddbColorAnnotation})
        Me.toolStandard.Location = New System.Drawing.Point(0, 25)
        Me.toolStandard.Name = "toolStandard"
        Me.toolStandard.Size = New System.Drawing.Size(822, 25)
        Me.toolStandard.TabIndex = 12
        Me.toolStandard.Text = "Standard"
        '
        'tsbSaveXMLDoc
        '
        Me.tsbSaveXMLDoc.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSaveXMLDoc.Image = CType(resources.GetObject("tsbSaveXMLDoc.Image"), System.Drawing.Image)
        Me.tsbSaveXMLDoc.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSaveXMLDoc.Name = "tsbSaveXMLDoc"
        Me.tsbSaveXMLDoc.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbSaveXMLDoc.Size = New System.Drawing.Size(23, 22)
        Me.tsbSaveXMLDoc.ToolTipText = "Speichert das aktuelle Dokument "
        Me.tsbSaveXMLDoc.Visible = False
        '
        'tsbCopyProperties
        '
        Me.tsbCopyProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopyProperties.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbCopyAllProperties})
        Me.tsbCopyProperties.Enabled = False
        Me.tsbCopyProperties.Image = CType(resources.GetObject("tsbCopyProperties.Image"), System.Drawing.Image)
        Me.tsbCopyProperties.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbCopyProperties.Name = "tsbCopyProperties"
        Me.tsbCopyProperties.Size = New System.Drawing.Size(32, 22)
        Me.tsbCopyProperties.Text = "Kopieren"
        Me.tsbCopyProperties.ToolTipText = "Kopieren (Themenfeldwerte)"
        '
        'tsbCopyAllProperties
        '
        Me.tsbCopyAllProperties.Image = My.Resources.Resources.CopyHS
        Me.tsbCopyAllProperties.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbCopyAllProperties.Name = "tsbCopyAllProperties"
        Me.tsbCopyAllProperties.Size = New System.Drawing.Size(143, 22)
        Me.tsbCopyAllProperties.Text = "Alle kopieren"
        Me.tsbCopyAllProperties.ToolTipText = "Kopieren (Themenfeldwerte Alle)"
        '
        'tsbCopy
        '
        Me.tsbCopy.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopy.Enabled = False
        Me.tsbCopy.Image = CType(resources.GetObject("tsbCopy.Image"), System.Drawing.Image)
        Me.tsbCopy.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbCopy.Name = "tsbCopy"
        Me.tsbCopy.Size = New System.Drawing.Size(23, 22)
        Me.tsbCopy.Text = "Kopieren"
        Me.tsbCopy.ToolTipText = "Kopieren (Themenfeldwerte)"
        Me.tsbCopy.Visible = False
        '
        'tsbPaste
        '
        Me.tsbPaste.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPaste.Enabled = False
        Me.tsbPaste.Image = CType(resources.GetObject("tsbPaste.Image"), System.Drawing.Image)
        Me.tsbPaste.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbPaste.Name = "tsbPaste"
        Me.tsbPaste.Size = New System.Drawing.Size(23, 22)
        Me.tsbPaste.Text = "Einfügen"
        Me.tsbPaste.ToolTipText = "Einfügen (Themenfeldwerte)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 25)
        '
        'tsbCategories
        '
        Me.tsbCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.tsbCategories.MaxDropDownItems = 20
        Me.tsbCategories.Name = "tsbCategories"
        Me.tsbCategories.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbCategories.Size = New System.Drawing.Size(121, 25)
        Me.tsbCategories.ToolTipText = "Auswahl der Kategorien"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 25)
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MitSelektiertenObjektenStartenToolStripMenuItem, Me.ThemenReportStartWithToolStripMenu})
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(103, 22)
        Me.ToolStripSplitButton1.Text = "Themenbericht"
        '
        'MitSelektiertenObjektenStartenToolStripMenuItem
        '
        Me.MitSelektiertenObjektenStartenToolStripMenuItem.Name = "MitSelektiertenObjektenStartenToolStripMenuItem"
        Me.MitSelektiertenObjektenStartenToolStripMenuItem.Size = New System.Drawing.Size(248, 22)
        Me.MitSelektiertenObjektenStartenToolStripMenuItem.Text = "mit selektierten Objekten starten"
        '
        'ThemenReportStartWithToolStripMenu
        '
        Me.ThemenReportStartWithToolStripMenu.Name = "ThemenReportStartWithToolStripMenu"
        Me.ThemenReportStartWithToolStripMenu.Size = New System.Drawing.Size(248, 22)
        Me.ThemenReportStartWithToolStripMenu.Text = "mit gespeicherter Ansicht starten"
        '
        'tsbThemeReport
        '
        Me.tsbThemeReport.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbThemeReport.Image = CType(resources.GetObject("tsbThemeReport.Image"), System.Drawing.Image)
        Me.tsbThemeReport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbThemeReport.Name = "tsbThemeReport"
        Me.tsbThemeReport.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbThemeReport.Size = New System.Drawing.Size(91, 22)
        Me.tsbThemeReport.Text = "Themenbericht"
        Me.tsbThemeReport.Visible = False
        '
        'tsbSearch
        '
        Me.tsbSearch.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSearch.Image = CType(resources.GetObject("tsbSearch.Image"), System.Drawing.Image)
        Me.tsbSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSearch.Name = "tsbSearch"
        Me.tsbSearch.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbSearch.Size = New System.Drawing.Size(23, 22)
        Me.tsbSearch.Text = "Suchen"
        Me.tsbSearch.Visible = False
        '
        'tsbCopyImage
        '
        Me.tsbCopyImage.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopyImage.Image = CType(resources.GetObject("tsbCopyImage.Image"), System.Drawing.Image)
        Me.tsbCopyImage.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopyImage.Name = "tsbCopyImage"
        Me.tsbCopyImage.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbCopyImage.Size = New System.Drawing.Size(23, 22)
        Me.tsbCopyImage.Text = "Bild kopieren"
        '
        'tsbCopyMeta
        '
        Me.tsbCopyMeta.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopyMeta.Image = CType(resources.GetObject("tsbCopyMeta.Image"), System.Drawing.Image)
        Me.tsbCopyMeta.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbCopyMeta.Name = "tsbCopyMeta"
        Me.tsbCopyMeta.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbCopyMeta.Size = New System.Drawing.Size(23, 22)
        Me.tsbCopyMeta.Text = "Vektorbild kopieren"
        '
        'tsbPlanHistory
        '
        Me.tsbPlanHistory.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbPlanHistory.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPlanHistory.Name = "tsbPlanHistory"
        Me.tsbPlanHistory.Size = New System.Drawing.Size(70, 22)
        Me.tsbPlanHistory.Text = "Planhistory"
        Me.tsbPlanHistory.Visible = False
        '
        'tspDispl1024
        '
        Me.tspDispl1024.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tspDispl1024.Image = CType(resources.GetObject("tspDispl1024.Image"), System.Drawing.Image)
        Me.tspDispl1024.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDispl1024.Name = "tspDispl1024"
        Me.tspDispl1024.Size = New System.Drawing.Size(59, 22)
        Me.tspDispl1024.Text = "1024x768"
        Me.tspDispl1024.Visible = False
        '
        'tspDispl1280
        '
        Me.tspDispl1280.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tspDispl1280.Image = CType(resources.GetObject("tspDispl1280.Image"), System.Drawing.Image)
        Me.tspDispl1280.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tspDispl1280.Name = "tspDispl1280"
        Me.tspDispl1280.Size = New System.Drawing.Size(65, 22)
        Me.tspDispl1280.Text = "1280x1024"
        Me.tspDispl1280.Visible = False
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 25)
        '
        'tsddbColorAnnotation
        '
        Me.tsddbColorAnnotation.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsddbColorAnnotation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stmColor, Me.stmColorLegend, Me.stmAnnotate, Me.stmColorAnnotate})
        Me.tsddbColorAnnotation.Image = CType(resources.GetObject("tsddbColorAnnotation.Image"), System.Drawing.Image)
        Me.tsddbColorAnnotation.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsddbColorAnnotation.Name = "tsddbColorAnnotation"
        Me.tsddbColorAnnotation.Size = New System.Drawing.Size(80, 22)
        Me.tsddbColorAnnotation.Text = "Darstellung"
        Me.tsddbColorAnnotation.Visible = False
        '
        'tsbDrawAbort
        '
        Me.tsbDrawAbort.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDrawAbort.Image = CType(resources.GetObject("tsbDrawAbort.Image"), System.Drawing.Image)
        Me.tsbDrawAbort.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDrawAbort.Name = "tsbDrawAbort"
        Me.tsbDrawAbort.Size = New System.Drawing.Size(23, 22)
        Me.tsbDrawAbort.Text = "Befehl abbrechen"
        '
        'toolContainer
        '
        '
        'toolContainer.BottomToolStripPanel
        '
        Me.toolContainer.BottomToolStripPanel.Controls.Add(Me.toolRedraw)
        Me.toolContainer.BottomToolStripPanel.Controls.Add(Me.toolDraw)
        Me.toolContainer.BottomToolStripPanel.Controls.Add(Me.toolModify)
        Me.toolContainer.BottomToolStripPanel.Controls.Add(Me.toolViewer)
        Me.toolContainer.BottomToolStripPanel.Controls.Add(Me.toolDWFCommands)
        Me.toolContainer.BottomToolStripPanel.Controls.Add(Me.toolMeasure)
        '
        'toolContainer.TopToolStripPanel
        '
        Me.toolContainer.TopToolStripPanel.Controls.Add(Me.tsPrint)
        Me.toolContainer.TopToolStripPanel.Controls.Add(Me.tsPlanDarstellung)
        Me.toolContainer.TopToolStripPanel.Controls.Add(Me.toolStandard)
        Me.toolContainer.TopToolStripPanel.Controls.Add(Me.toolNavigation)
        Me.toolContainer.TopToolStripPanel.Controls.Add(Me.tsLayersetting)
        '
        'toolContainer.ContentPanel
        '
        Me.toolContainer.ContentPanel.BackColor = System.Drawing.SystemColors.Window
        Me.toolContainer.ContentPanel.Controls.Add(Me.lstViewLog)
        Me.toolContainer.ContentPanel.Controls.Add(Me.lblContextFont)
        Me.toolContainer.ContentPanel.Controls.Add(Me.lblProjectError)
        Me.toolContainer.ContentPanel.Controls.Add(Me.dwfMain)
        Me.toolContainer.ContentPanel.Size = New System.Drawing.Size(1432, 419)
        Me.toolContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.toolContainer.LeftToolStripPanelVisible = False
        Me.toolContainer.Location = New System.Drawing.Point(0, 0)
        Me.toolContainer.Name = "toolContainer"
        Me.toolContainer.RightToolStripPanelVisible = False
        Me.toolContainer.Size = New System.Drawing.Size(1432, 444)
        Me.toolContainer.TabIndex = 4
        Me.toolContainer.Text = "toolContainer"
        Me.toolContainer.TopToolStripPanelVisible = True
        '
        'stmColor
        '
        Me.stmColor.Image = My.Resources.Resources.PropertyColor
        Me.stmColor.Name = "stmColor"
        Me.stmColor.Size = New System.Drawing.Size(243, 22)
        Me.stmColor.Text = "Färben schalten"
        '
        'stmColorLegend
        '
        Me.stmColorLegend.Name = "stmColorLegend"
        Me.stmColorLegend.Size = New System.Drawing.Size(243, 22)
        Me.stmColorLegend.Text = "Färben Legende schalten"
        '
        'stmAnnotate
        '
        Me.stmAnnotate.Image = My.Resources.Resources.Annotate
        Me.stmAnnotate.Name = "stmAnnotate"
        Me.stmAnnotate.Size = New System.Drawing.Size(243, 22)
        Me.stmAnnotate.Text = "Beschriften schalten"
        '
        'stmColorAnnotate
        '
        Me.stmColorAnnotate.Name = "stmColorAnnotate"
        Me.stmColorAnnotate.Size = New System.Drawing.Size(243, 22)
        Me.stmColorAnnotate.Text = "Färben und Beschriften schalten"
        '
        'toolNavigation
        '
        Me.toolNavigation.Dock = System.Windows.Forms.DockStyle.None
        Me.toolNavigation.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbNavBack, Me.tsbNavForward, Me.tsbLoadMapAustria})
        Me.toolNavigation.Location = New System.Drawing.Point(0, 25)
        Me.toolNavigation.Name = "toolNavigation"
        Me.toolNavigation.Size = New System.Drawing.Size(277, 25)
        Me.toolNavigation.TabIndex = 11
        Me.toolNavigation.Text = "Navigation"
        Me.toolNavigation.Visible = False
        '
        'tsbNavBack
        '
        Me.tsbNavBack.Enabled = False
        Me.tsbNavBack.Image = CType(resources.GetObject("tsbNavBack.Image"), System.Drawing.Image)
        Me.tsbNavBack.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbNavBack.Name = "tsbNavBack"
        Me.tsbNavBack.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbNavBack.Size = New System.Drawing.Size(64, 22)
        Me.tsbNavBack.Text = "Zurück"
        Me.tsbNavBack.ToolTipText = "Back to Previous Item"
        '
        'tsbNavForward
        '
        Me.tsbNavForward.Enabled = False
        Me.tsbNavForward.Image = CType(resources.GetObject("tsbNavForward.Image"), System.Drawing.Image)
        Me.tsbNavForward.ImageTransparentColor = System.Drawing.Color.Black
        Me.tsbNavForward.Name = "tsbNavForward"
        Me.tsbNavForward.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbNavForward.Size = New System.Drawing.Size(72, 22)
        Me.tsbNavForward.Text = "Vorwärts"
        Me.tsbNavForward.ToolTipText = "Vorwärts"
        '
        'tsbLoadMapAustria
        '
        Me.tsbLoadMapAustria.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.tsbLoadMapAustria.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tsbLoadMapAustria.Image = CType(resources.GetObject("tsbLoadMapAustria.Image"), System.Drawing.Image)
        Me.tsbLoadMapAustria.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbLoadMapAustria.Name = "tsbLoadMapAustria"
        Me.tsbLoadMapAustria.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbLoadMapAustria.Size = New System.Drawing.Size(98, 22)
        Me.tsbLoadMapAustria.Text = "Startplan laden"
        '
        'toolRedraw
        '
        Me.toolRedraw.AllowItemReorder = True
        Me.toolRedraw.Dock = System.Windows.Forms.DockStyle.None
        Me.toolRedraw.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbRedraw})
        Me.toolRedraw.Location = New System.Drawing.Point(3, 0)
        Me.toolRedraw.Name = "toolRedraw"
        Me.toolRedraw.Size = New System.Drawing.Size(35, 25)
        Me.toolRedraw.TabIndex = 11
        Me.toolRedraw.Text = "Zeichnen"
        '
        'tsbRedraw
        '
        Me.tsbRedraw.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbRedraw.Image = CType(resources.GetObject("tsbRedraw.Image"), System.Drawing.Image)
        Me.tsbRedraw.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbRedraw.Name = "tsbRedraw"
        Me.tsbRedraw.Size = New System.Drawing.Size(23, 22)
        Me.tsbRedraw.Text = "Neu zeichnen"
        '
        'toolModify
        '
        Me.toolModify.AllowItemReorder = True
        Me.toolModify.Dock = System.Windows.Forms.DockStyle.None
        Me.toolModify.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbDeleteGItem, Me.tsbCopyGItem, Me.tsbMoveGItem})
        Me.toolModify.Location = New System.Drawing.Point(257, 0)
        Me.toolModify.Name = "toolModify"
        Me.toolModify.Size = New System.Drawing.Size(81, 25)
        Me.toolModify.TabIndex = 6
        Me.toolModify.Text = "Ändern"
        '
        'tsbDeleteGItem
        '
        Me.tsbDeleteGItem.CheckOnClick = True
        Me.tsbDeleteGItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbDeleteGItem.Image = CType(resources.GetObject("tsbDeleteGItem.Image"), System.Drawing.Image)
        Me.tsbDeleteGItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDeleteGItem.Name = "tsbDeleteGItem"
        Me.tsbDeleteGItem.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbDeleteGItem.Size = New System.Drawing.Size(23, 22)
        Me.tsbDeleteGItem.Text = "Element löschen"
        '
        'tsbCopyGItem
        '
        Me.tsbCopyGItem.CheckOnClick = True
        Me.tsbCopyGItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbCopyGItem.Image = CType(resources.GetObject("tsbCopyGItem.Image"), System.Drawing.Image)
        Me.tsbCopyGItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbCopyGItem.Name = "tsbCopyGItem"
        Me.tsbCopyGItem.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbCopyGItem.Size = New System.Drawing.Size(23, 22)
        Me.tsbCopyGItem.Text = "Kopieren"
        '
        'tsbMoveGItem
        '
        Me.tsbMoveGItem.CheckOnClick = True
        Me.tsbMoveGItem.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMoveGItem.Image = CType(resources.GetObject("tsbMoveGItem.Image"), System.Drawing.Image)
        Me.tsbMoveGItem.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMoveGItem.Name = "tsbMoveGItem"
        Me.tsbMoveGItem.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbMoveGItem.Size = New System.Drawing.Size(23, 22)
        Me.tsbMoveGItem.Text = "Verschieben"
        '
        'toolViewer
        '
        Me.toolViewer.AllowItemReorder = True
        Me.toolViewer.Dock = System.Windows.Forms.DockStyle.None
        Me.toolViewer.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbSelect, Me.tsbPan, Me.tsbZoom, Me.tsbZoomWnd, Me.tsbZoomFit, Me.tscDisplayScale})
        Me.toolViewer.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolViewer.Location = New System.Drawing.Point(338, 0)
        Me.toolViewer.Name = "toolViewer"
        Me.toolViewer.Size = New System.Drawing.Size(214, 25)
        Me.toolViewer.TabIndex = 7
        Me.toolViewer.Text = "Zoom"
        '
        'tsbSelect
        '
        Me.tsbSelect.Checked = True
        Me.tsbSelect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.tsbSelect.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSelect.Image = CType(resources.GetObject("tsbSelect.Image"), System.Drawing.Image)
        Me.tsbSelect.ImageTransparentColor = System.Drawing.Color.Red
        Me.tsbSelect.Name = "tsbSelect"
        Me.tsbSelect.Size = New System.Drawing.Size(23, 22)
        Me.tsbSelect.Text = "Auswahl Modus"
        '
        'tsbPan
        '
        Me.tsbPan.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPan.Image = CType(resources.GetObject("tsbPan.Image"), System.Drawing.Image)
        Me.tsbPan.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPan.Name = "tsbPan"
        Me.tsbPan.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbPan.Size = New System.Drawing.Size(23, 22)
        Me.tsbPan.Text = "Pan Modus"
        '
        'tsbZoom
        '
        Me.tsbZoom.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoom.Image = CType(resources.GetObject("tsbZoom.Image"), System.Drawing.Image)
        Me.tsbZoom.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoom.Name = "tsbZoom"
        Me.tsbZoom.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbZoom.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoom.Text = "Echzeitzoom"
        '
        'tsbZoomWnd
        '
        Me.tsbZoomWnd.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomWnd.Image = CType(resources.GetObject("tsbZoomWnd.Image"), System.Drawing.Image)
        Me.tsbZoomWnd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomWnd.Name = "tsbZoomWnd"
        Me.tsbZoomWnd.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbZoomWnd.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoomWnd.Text = "Zoom Fenster"
        '
        'tsbZoomFit
        '
        Me.tsbZoomFit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbZoomFit.Image = CType(resources.GetObject("tsbZoomFit.Image"), System.Drawing.Image)
        Me.tsbZoomFit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbZoomFit.Name = "tsbZoomFit"
        Me.tsbZoomFit.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbZoomFit.Size = New System.Drawing.Size(23, 22)
        Me.tsbZoomFit.Text = "Zoom Grenzen"
        '
        'tscDisplayScale
        '
        Me.tscDisplayScale.Name = "tscDisplayScale"
        Me.tscDisplayScale.Size = New System.Drawing.Size(85, 25)
        '
        'toolDWFCommands
        '
        Me.toolDWFCommands.Dock = System.Windows.Forms.DockStyle.None
        Me.toolDWFCommands.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2})
        Me.toolDWFCommands.Location = New System.Drawing.Point(497, 0)
        Me.toolDWFCommands.Name = "toolDWFCommands"
        Me.toolDWFCommands.Size = New System.Drawing.Size(58, 25)
        Me.toolDWFCommands.TabIndex = 9
        Me.toolDWFCommands.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton2.Text = "Überlappende Fenster"
        '
        'tsPrint
        '
        Me.tsPrint.AllowItemReorder = True
        Me.tsPrint.Dock = System.Windows.Forms.DockStyle.None
        Me.tsPrint.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrintQuick, Me.tsbPrintSplit, Me.ToolStripSeparator1, Me.hlpButton})
        Me.tsPrint.Location = New System.Drawing.Point(552, 0)
        Me.tsPrint.Name = "tsPrint"
        Me.tsPrint.Size = New System.Drawing.Size(73, 25)
        Me.tsPrint.TabIndex = 10
        '
        'tsbPrintSplit
        '
        Me.tsbPrintSplit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbPrintSplit.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbPrint2, Me.tsbPrintFitAuto, Me.tsbPrintFitList})
        Me.tsbPrintSplit.Image = CType(resources.GetObject("tsbPrintSplit.Image"), System.Drawing.Image)
        Me.tsbPrintSplit.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbPrintSplit.Name = "tsbPrintSplit"
        Me.tsbPrintSplit.Size = New System.Drawing.Size(32, 22)
        Me.tsbPrintSplit.Text = "Drucken"
        '
        'tsbPrint2
        '
        Me.tsbPrint2.Image = CType(resources.GetObject("tsbPrint2.Image"), System.Drawing.Image)
        Me.tsbPrint2.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbPrint2.Name = "tsbPrint2"
        Me.tsbPrint2.Size = New System.Drawing.Size(293, 22)
        Me.tsbPrint2.Text = "Drucken"
        '
        'tsbPrintFitAuto
        '
        Me.tsbPrintFitAuto.Image = CType(resources.GetObject("tsbPrintFitAuto.Image"), System.Drawing.Image)
        Me.tsbPrintFitAuto.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbPrintFitAuto.Name = "tsbPrintFitAuto"
        Me.tsbPrintFitAuto.Size = New System.Drawing.Size(293, 22)
        Me.tsbPrintFitAuto.Text = "Drucken (Maßstab anpassen - Angepasst)"
        '
        'tsbPrintFitList
        '
        Me.tsbPrintFitList.Image = CType(resources.GetObject("tsbPrintFitList.Image"), System.Drawing.Image)
        Me.tsbPrintFitList.ImageTransparentColor = System.Drawing.Color.White
        Me.tsbPrintFitList.Name = "tsbPrintFitList"
        Me.tsbPrintFitList.Size = New System.Drawing.Size(293, 22)
        Me.tsbPrintFitList.Text = "Drucken (Maßstab anpassen - Liste)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'hlpButton
        '
        Me.hlpButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.hlpButton.Image = CType(resources.GetObject("hlpButton.Image"), System.Drawing.Image)
        Me.hlpButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.hlpButton.Name = "hlpButton"
        Me.hlpButton.Size = New System.Drawing.Size(23, 22)
        Me.hlpButton.Text = "Hilfe"
        '
        'toolMeasure
        '
        Me.toolMeasure.AllowItemReorder = True
        Me.toolMeasure.Dock = System.Windows.Forms.DockStyle.None
        Me.toolMeasure.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbMeaPoly, Me.tsbMeaArea, Me.tsbMeaAreaFilled, Me.ToolStripButton7, Me.tsbMeaAngle})
        Me.toolMeasure.Location = New System.Drawing.Point(625, 0)
        Me.toolMeasure.Name = "toolMeasure"
        Me.toolMeasure.Size = New System.Drawing.Size(81, 25)
        Me.toolMeasure.TabIndex = 8
        Me.toolMeasure.Text = "Messen"
        '
        'tsbMeaPoly
        '
        Me.tsbMeaPoly.CheckOnClick = True
        Me.tsbMeaPoly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMeaPoly.Image = CType(resources.GetObject("tsbMeaPoly.Image"), System.Drawing.Image)
        Me.tsbMeaPoly.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMeaPoly.Name = "tsbMeaPoly"
        Me.tsbMeaPoly.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbMeaPoly.Size = New System.Drawing.Size(23, 22)
        Me.tsbMeaPoly.Text = "Linienbemassung"
        Me.tsbMeaPoly.ToolTipText = "Linearbemassung"
        '
        'tsbMeaAngle
        '
        Me.tsbMeaAngle.CheckOnClick = True
        Me.tsbMeaAngle.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMeaAngle.Image = CType(resources.GetObject("tsbMeaPoly.Image"), System.Drawing.Image)
        Me.tsbMeaAngle.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMeaAngle.Name = "tsbMeaAngle"
        Me.tsbMeaAngle.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbMeaAngle.Size = New System.Drawing.Size(23, 22)
        Me.tsbMeaAngle.Text = "Winkelbemassung"
        Me.tsbMeaAngle.ToolTipText = "Winkelbemassung"
        '
        'tsbMeaArea
        '
        Me.tsbMeaArea.CheckOnClick = True
        Me.tsbMeaArea.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMeaArea.Image = CType(resources.GetObject("tsbMeaArea.Image"), System.Drawing.Image)
        Me.tsbMeaArea.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMeaArea.Name = "tsbMeaArea"
        Me.tsbMeaArea.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbMeaArea.Size = New System.Drawing.Size(23, 22)
        Me.tsbMeaArea.Text = "Flächenbemassung"
        '
        'tsbMeaAreaFilled
        '
        Me.tsbMeaAreaFilled.CheckOnClick = True
        Me.tsbMeaAreaFilled.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbMeaAreaFilled.Image = CType(resources.GetObject("tsbMeaAreaFilled.Image"), System.Drawing.Image)
        Me.tsbMeaAreaFilled.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbMeaAreaFilled.Name = "tsbMeaAreaFilled"
        Me.tsbMeaAreaFilled.Overflow = System.Windows.Forms.ToolStripItemOverflow.Never
        Me.tsbMeaAreaFilled.Size = New System.Drawing.Size(23, 22)
        Me.tsbMeaAreaFilled.Text = "Flächenbemassung(gefüllt)"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.CheckOnClick = True
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 22)
        Me.ToolStripButton7.Text = "Einen Text Zeichnen"
        Me.ToolStripButton7.Visible = False
        '
        'tsLayersetting
        '
        Me.tsLayersetting.Dock = System.Windows.Forms.DockStyle.None
        Me.tsLayersetting.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1})
        Me.tsLayersetting.Location = New System.Drawing.Point(715, 0)
        Me.tsLayersetting.Name = "tsLayersetting"
        Me.tsLayersetting.Size = New System.Drawing.Size(131, 25)
        Me.tsLayersetting.TabIndex = 12
        Me.tsLayersetting.Visible = False
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(88, 22)
        Me.ToolStripLabel1.Text = "Layersteuerung"
        '
        'lstViewLog
        '
        Me.lstViewLog.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstViewLog.FormattingEnabled = True
        Me.lstViewLog.Location = New System.Drawing.Point(187, 246)
        Me.lstViewLog.Name = "lstViewLog"
        Me.lstViewLog.Size = New System.Drawing.Size(1233, 121)
        Me.lstViewLog.TabIndex = 3
        Me.lstViewLog.Visible = False
        '
        'lblContextFont
        '
        Me.lblContextFont.AutoSize = True
        Me.lblContextFont.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblContextFont.Location = New System.Drawing.Point(12, 259)
        Me.lblContextFont.Name = "lblContextFont"
        Me.lblContextFont.Size = New System.Drawing.Size(169, 13)
        Me.lblContextFont.TabIndex = 2
        Me.lblContextFont.Text = "Font holder für contextmenü"
        Me.lblContextFont.Visible = False
        '
        'lblProjectError
        '
        Me.lblProjectError.AutoSize = True
        Me.lblProjectError.Font = New System.Drawing.Font("Tahoma", 14.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProjectError.ForeColor = System.Drawing.Color.Firebrick
        Me.lblProjectError.Location = New System.Drawing.Point(12, 284)
        Me.lblProjectError.Name = "lblProjectError"
        Me.lblProjectError.Size = New System.Drawing.Size(151, 23)
        Me.lblProjectError.TabIndex = 1
        Me.lblProjectError.Text = "ErrorTextLabel"
        Me.lblProjectError.Visible = False
        '
        'timMouseClickDelay
        '
        Me.timMouseClickDelay.Interval = 150
        '
        'timViewerSelectorSetDelay
        '
        Me.timViewerSelectorSetDelay.Interval = 300
        '
        'tsPlanDarstellung
        '
        Me.tsPlanDarstellung.Dock = System.Windows.Forms.DockStyle.None
        Me.tsPlanDarstellung.Location = New System.Drawing.Point(706, 0)
        Me.tsPlanDarstellung.Name = "tsPlanDarstellung"
        Me.tsPlanDarstellung.Size = New System.Drawing.Size(43, 25)
        Me.tsPlanDarstellung.TabIndex = 13
        Me.tsPlanDarstellung.Visible = False
        '
        'ViewerDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1432, 444)
        Me.Controls.Add(Me.toolContainer)
        Me.DockAreas = CType((WeifenLuo.WinFormsUI.Docking.DockAreas.Float Or WeifenLuo.WinFormsUI.Docking.DockAreas.Document), WeifenLuo.WinFormsUI.Docking.DockAreas)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(150, 150)
        Me.Name = "ViewerDoc"
        Me.TabText = "Grafik"
        Me.Text = "Grafik"
        Me.ToolTipText = "Grafik"
        CType(Me.dwfMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.toolDraw.ResumeLayout(False)
        Me.toolDraw.PerformLayout()
        Me.toolContainer.BottomToolStripPanel.ResumeLayout(False)
        Me.toolContainer.BottomToolStripPanel.PerformLayout()
        Me.toolContainer.ContentPanel.ResumeLayout(False)
        Me.toolContainer.ContentPanel.PerformLayout()
        Me.toolContainer.ResumeLayout(False)
        Me.toolContainer.PerformLayout()
        Me.toolRedraw.ResumeLayout(False)
        Me.toolRedraw.PerformLayout()
        Me.toolModify.ResumeLayout(False)
        Me.toolModify.PerformLayout()
        Me.toolViewer.ResumeLayout(False)
        Me.toolViewer.PerformLayout()
        Me.toolDWFCommands.ResumeLayout(False)
        Me.toolDWFCommands.PerformLayout()
        Me.tsPrint.ResumeLayout(False)
        Me.tsPrint.PerformLayout()
        Me.toolMeasure.ResumeLayout(False)
        Me.toolMeasure.PerformLayout()
        Me.tsLayersetting.ResumeLayout(False)
        Me.tsLayersetting.PerformLayout()
        Me.toolStandard.ResumeLayout(False)
        Me.toolStandard.PerformLayout()
        Me.toolNavigation.ResumeLayout(False)
        Me.toolNavigation.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
