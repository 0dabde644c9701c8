Imports System.Drawing.Printing
Imports TORTERIO.PlugInLib
Imports TORTERIO.TORTERIOGeometrics

''' <summary>
''' Print dialog of the current view with a preview. The page shows the viewer's image with the
''' engine's elements drawn on it, either 1:1 (one screen pixel per pixel at the image's
''' resolution), fitted to the page, or fitted down to the next entry of a scale list. PrintOrgin
''' (mm from the top left of the printable area) places the image, otherwise it is centred. Below
''' the image go the plot frame values: the shared SessionValues, overridden by PlkProperties.
''' </summary>
Public Class FSimplePrint

    Private Shared ReadOnly ScaleList As Double() = {8, 4, 2, 1, 0.5, 0.25, 0.2, 0.1, 0.05, 0.02, 0.01}

    Public Shared Property SessionValues As New Dictionary(Of String, Object)

    Private ReadOnly m_Viewer As ViewerDoc
    Private ReadOnly m_Plk As New Dictionary(Of String, String)
    Private m_Origin As TORTERIOPoint

    Public Sub New(viewer As ViewerDoc)
        InitializeComponent()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSimplePrint.Fenster$Text")
        tsbPrint.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSimplePrint.ToolStripButton$tsbPrint")
        tsbFitToPage.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSimplePrint.ToolStripButton$tsbFitToPage")
        tsbFitToPageList.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.FSimplePrint.ToolStripButton$tsbFitToPageList")
        m_Viewer = viewer
        ApplyPrinterSettings()
    End Sub

    Public Property DWFMain As Object

    Public Property ShowPrinterDlgBeforePrint As Boolean = True

    Public ReadOnly Property Document As PrintDocument
        Get
            Return pdPrint
        End Get
    End Property

    Public Property FitToPage As Boolean
        Get
            Return tsbFitToPage.Checked
        End Get
        Set(value As Boolean)
            tsbFitToPage.Checked = value
            If value Then tsbFitToPageList.Checked = False
            RefreshPreview()
        End Set
    End Property

    Public Property FitToPageList As Boolean
        Get
            Return tsbFitToPageList.Checked
        End Get
        Set(value As Boolean)
            tsbFitToPageList.Checked = value
            If value Then tsbFitToPage.Checked = False
            RefreshPreview()
        End Set
    End Property

    Public Property PrintOrgin As TORTERIOPoint
        Get
            Return m_Origin
        End Get
        Set(value As TORTERIOPoint)
            m_Origin = value
            RefreshPreview()
        End Set
    End Property

    Public Property PlkProperties(key As String) As String
        Get
            Dim value As String = Nothing
            Return If(m_Plk.TryGetValue(key, value), value, String.Empty)
        End Get
        Set(value As String)
            m_Plk(key) = value
            RefreshPreview()
        End Set
    End Property

    ''' <summary>
    ''' Plot frame lines "key: value", sorted by key.
    ''' </summary>
    Public Function GetPlkLines() As List(Of String)
        Dim values As New SortedDictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        For Each entry In SessionValues
            values(entry.Key) = If(entry.Value, String.Empty).ToString()
        Next
        For Each entry In m_Plk
            values(entry.Key) = entry.Value
        Next
        Return values.Select(Function(v) v.Key & ": " & v.Value).ToList()
    End Function

    ''' <summary>
    ''' Where an image of imageSize pixels at dpi goes inside area (page units of 1/100 inch).
    ''' </summary>
    Public Function GetImageBounds(imageSize As Size, dpi As Single, area As Rectangle) As RectangleF
        Dim oneToOne As Double = 100.0 / If(dpi > 0, dpi, 96.0F)
        Dim factor As Double = oneToOne
        If FitToPage OrElse FitToPageList Then
            factor = Math.Min(area.Width / CDbl(imageSize.Width), area.Height / CDbl(imageSize.Height))
            If FitToPageList Then
                Dim ratio As Double = factor / oneToOne
                Dim fitScale As Double = ScaleList.Where(Function(s) s <= ratio).DefaultIfEmpty(ScaleList.Last()).Max()
                factor = fitScale * oneToOne
            End If
        End If
        Dim w As Single = CSng(imageSize.Width * factor)
        Dim h As Single = CSng(imageSize.Height * factor)
        If m_Origin Is Nothing Then
            Return New RectangleF(area.Left + (area.Width - w) / 2, area.Top + (area.Height - h) / 2, w, h)
        End If
        Return New RectangleF(CSng(area.Left + m_Origin.X / 25.4 * 100), CSng(area.Top + m_Origin.Y / 25.4 * 100), w, h)
    End Function

    Private Sub ApplyPrinterSettings()
        Try
            pdPrint.PrinterSettings = ucPrinterSettings.PrinterSettings
            pdPrint.DefaultPageSettings = ucPrinterSettings.PrinterSettings.DefaultPageSettings
        Catch ex As Exception
            LogHandler.LogError(GetType(FSimplePrint), "Fehler beim Setzen der Druckereinstellungen.", ex)
        End Try
        RefreshPreview()
    End Sub

    Private Sub RefreshPreview()
        If Not ucPrinterSettings.HasPrinter Then Return
        If ppcPreview.Document IsNot pdPrint Then ppcPreview.Document = pdPrint
        ppcPreview.InvalidatePreview()
    End Sub

    Private Function GetViewImage() As Image
        If m_Viewer IsNot Nothing Then
            Dim args As New ImageEventArgs
            args.CoordSpace = ImageEventArgs.CoordinateSpace.Pixel
            args.DrawEngineElements = True
            m_Viewer.GetBitmap(args)
            If args.Image IsNot Nothing Then Return CType(args.Image, Image)
        End If
        Dim ctl As Control = TryCast(DWFMain, Control)
        If ctl Is Nothing OrElse ctl.Width <= 0 OrElse ctl.Height <= 0 Then Return Nothing
        Dim bmp As New Bitmap(ctl.Width, ctl.Height)
        ctl.DrawToBitmap(bmp, New Rectangle(0, 0, ctl.Width, ctl.Height))
        Return bmp
    End Function

    Private Sub pdPrint_PrintPage(sender As Object, e As PrintPageEventArgs) Handles pdPrint.PrintPage
        Dim area As Rectangle = e.MarginBounds
        Dim lines As List(Of String) = GetPlkLines()
        Using font As New Font("Arial", 8)
            Dim lineHeight As Single = font.GetHeight(e.Graphics)
            area.Height -= CInt(Math.Ceiling(lineHeight * lines.Count))
            Using img As Image = GetViewImage()
                If img IsNot Nothing Then e.Graphics.DrawImage(img, GetImageBounds(img.Size, img.HorizontalResolution, area))
            End Using
            Dim y As Single = area.Bottom
            For Each line As String In lines
                e.Graphics.DrawString(line, font, Brushes.Black, area.Left, y)
                y += lineHeight
            Next
        End Using
        e.HasMorePages = False
    End Sub

    Private Sub ucPrinterSettings_PrinterSettingsChanged(sender As Object, e As EventArgs) Handles ucPrinterSettings.PrinterSettingsChanged
        ApplyPrinterSettings()
    End Sub

    Private Sub tsbFitToPage_Click(sender As Object, e As EventArgs) Handles tsbFitToPage.Click
        FitToPage = tsbFitToPage.Checked
    End Sub

    Private Sub tsbFitToPageList_Click(sender As Object, e As EventArgs) Handles tsbFitToPageList.Click
        FitToPageList = tsbFitToPageList.Checked
    End Sub

    Private Sub tsbPrint_Click(sender As Object, e As EventArgs) Handles tsbPrint.Click
        Try
            If ShowPrinterDlgBeforePrint Then
                Using dlg As New PrintDialog With {.Document = pdPrint, .UseEXDialog = True}
                    If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                End Using
            End If
            pdPrint.PrintController = New StandardPrintController()
            pdPrint.Print()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FSimplePrint), Localization.ResourceManager.Instance.GetResource("TORTERIO.FSimplePrint.MessageTextError$tsbPrint_Click"), ex)
        End Try
    End Sub

End Class
