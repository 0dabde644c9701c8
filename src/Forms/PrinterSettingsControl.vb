Imports System.Drawing.Printing

''' <summary>
''' Printer, paper and orientation of the print dialog. PrinterSettings keeps one page setting
''' per chosen printer, so a paper size set from code stays until OnPrinterSettingsChanged hands
''' it on (PrinterSettingsChanged).
''' </summary>
Public Class PrinterSettingsControl

    Public Event PrinterSettingsChanged As EventHandler

    Private m_Filling As Boolean

    Public Class PanelPrinterSettings
        Inherits System.Drawing.Printing.PrinterSettings

        Private m_PageSettings As PageSettings

        Public Shadows ReadOnly Property DefaultPageSettings As PageSettings
            Get
                If m_PageSettings Is Nothing Then m_PageSettings = New PageSettings(Me)
                Return m_PageSettings
            End Get
        End Property

        Public Sub ResetPageSettings()
            m_PageSettings = Nothing
        End Sub
    End Class

    Public ReadOnly Property PrinterSettings As New PanelPrinterSettings

    Public Sub New()
        InitializeComponent()
        lblPrinter.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PrinterSettingsControl.Label$lblPrinter")
        lblPaper.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PrinterSettingsControl.Label$lblPaper")
        chkLandscape.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.PrinterSettingsControl.CheckBox$chkLandscape")

        m_Filling = True
        Try
            For Each printer As String In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                cmbPrinter.Items.Add(printer)
            Next
        Catch ex As Exception
            LogHandler.LogError(GetType(PrinterSettingsControl), "Fehler beim Lesen der Druckerliste.", ex)
        End Try
        m_Filling = False
        If cmbPrinter.Items.Contains(PrinterSettings.PrinterName) Then
            cmbPrinter.SelectedItem = PrinterSettings.PrinterName
        ElseIf cmbPrinter.Items.Count > 0 Then
            cmbPrinter.SelectedIndex = 0
        End If
    End Sub

    Public ReadOnly Property HasPrinter As Boolean
        Get
            Return cmbPrinter.Items.Count > 0
        End Get
    End Property

    Public Sub OnPrinterSettingsChanged(sender As Object, e As EventArgs)
        RaiseEvent PrinterSettingsChanged(sender, e)
    End Sub

    Private Sub cmbPrinter_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPrinter.SelectedIndexChanged
        If m_Filling OrElse cmbPrinter.SelectedItem Is Nothing Then Return
        PrinterSettings.PrinterName = CStr(cmbPrinter.SelectedItem)
        PrinterSettings.ResetPageSettings()
        m_Filling = True
        cmbPaper.Items.Clear()
        Try
            For Each size As PaperSize In PrinterSettings.PaperSizes
                cmbPaper.Items.Add(size.PaperName)
            Next
            cmbPaper.SelectedItem = PrinterSettings.DefaultPageSettings.PaperSize.PaperName
            chkLandscape.Checked = PrinterSettings.DefaultPageSettings.Landscape
        Catch ex As Exception
            LogHandler.LogError(GetType(PrinterSettingsControl), "Fehler beim Lesen der Druckereinstellungen.", ex)
        End Try
        m_Filling = False
        OnPrinterSettingsChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub cmbPaper_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbPaper.SelectedIndexChanged
        If m_Filling OrElse cmbPaper.SelectedIndex < 0 Then Return
        PrinterSettings.DefaultPageSettings.PaperSize = PrinterSettings.PaperSizes(cmbPaper.SelectedIndex)
        OnPrinterSettingsChanged(Me, EventArgs.Empty)
    End Sub

    Private Sub chkLandscape_CheckedChanged(sender As Object, e As EventArgs) Handles chkLandscape.CheckedChanged
        If m_Filling Then Return
        PrinterSettings.DefaultPageSettings.Landscape = chkLandscape.Checked
        OnPrinterSettingsChanged(Me, EventArgs.Empty)
    End Sub

End Class
