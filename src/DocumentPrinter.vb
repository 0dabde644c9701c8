''' <summary>
''' Prints the current plan to a named printer at the viewport's true scale, without a print dialog.
''' QuickPrintUnscaled drives an FSimplePrint form in code: it selects the printer and sizes the
''' paper from the viewer's first page. It then switches the graph display scale to the viewport
''' scaling, clicks the form's print button and restores the scale. Failures are only logged.
''' </summary>
Public Class DocumentPrinter
    ''' <summary>
    ''' Führt einen Druckvorgang des Planes im Plotformat (eg. A4, A3 ...) des aktuellen Druckerprofiles aus.
    ''' Hierbei werden der Titelblock und die Geviertinformationen ausgetauscht (je nach Attributierung)
    ''' </summary>
    Public Sub QuickPrintUnscaled(viewerDoc As ViewerDoc, printerName As String)
        Dim frm As FSimplePrint = Nothing
        Try
            frm = New FSimplePrint(viewerDoc)
            frm.ShowPrinterDlgBeforePrint = False
            frm.DWFMain = viewerDoc.dwfMain

            frm.Show()
            Dim printerFoundOnLocalMachine As Boolean = False
            For Each printer As String In frm.ucPrinterSettings.cmbPrinter.Items

                ' Printer names match case-insensitively, and the combo box's own spelling is
                ' selected. Without a match only an info message appears.
                If printer.ToLower = printerName.ToLower Then
                    frm.ucPrinterSettings.cmbPrinter.SelectedItem = printer
                    printerFoundOnLocalMachine = True
                    Exit For
                End If
            Next
            If printerFoundOnLocalMachine Then
                Dim xdoc As XMLStructure.XMLDocument.XMLDoc = TORTERIO.XMLStructure.XMLDocument.XMLDoc.CurrentXMLDoc
                If xdoc.IsViewportAviable Then
                    Dim vp As TORTERIO.XMLStructure.TORTERIOAcadViewport = xdoc.ViewPort.Item(1)
                    Dim width As Integer = viewerDoc.dwfMain.Viewer.Pages(1).Paper.Width
                    Dim height As Integer = viewerDoc.dwfMain.Viewer.Pages(1).Paper.Height

                    ' Read as millimetres, the size divided by 2.54 and multiplied by 10 gives the
                    ' hundredths of an inch that PaperSize takes. For example, 297 gives 1169.29,
                    ' stored as 1169.
                    Dim wPixel As Integer = (width / 2.54) * 100 / 10
                    Dim hPixel As Integer = (height / 2.54) * 100 / 10
                    frm.ucPrinterSettings.PrinterSettings.DefaultPageSettings.PaperSize = New System.Drawing.Printing.PaperSize("Custom", wPixel, hPixel)
                    frm.ucPrinterSettings.OnPrinterSettingsChanged(Me, EventArgs.Empty)
                    'Skalierung auf mm umstellen
                    Dim lastScale As Double = xdoc.GraphDoc.DisplayScale
                    Try
                        xdoc.GraphDoc.DisplayScale = vp.ScalingX
                        frm.PrintOrgin = New TORTERIO.TORTERIOGeometrics.TORTERIOPoint(0, 0)
                        ' A ScalingX above 1 gives a reduction label, so 2 gives 1:500. Otherwise
                        ' it gives an enlargement label, so 0.5 gives 0.5:1 and 1 gives 1:1, with
                        ' the current culture's decimal separator.
                        frm.PlkProperties("Masstab") = If(vp.ScalingX > 1, "1:" & Math.Round(1000 / vp.ScalingX, 3), Math.Round(vp.ScalingX, 3) & ":1")
                        Application.DoEvents()
                        frm.tsbPrint.PerformClick()
                    Finally
                        ' Restoring in Finally keeps a failed print from leaving the document at
                        ' the viewport scale.
                        xdoc.GraphDoc.DisplayScale = lastScale
                    End Try
                Else
                    LogHandler.ShowInfo(GetType(DocumentPrinter), "Der aktuelle Plan unterstützt leider keinen Maßstabsgetreuen Ausdruck (fehlende CAD Informationen).")
                End If
            Else
                LogHandler.ShowInfo(GetType(DocumentPrinter), "Der angegebene Drucker (" & printerName & ") wurde leider nicht gefunden.")
            End If

        Catch ex As Exception
            LogHandler.ShowError(GetType(DocumentPrinter), "Fehler beim Schnelldruck.", ex)
        End Try

        ' The form is closed and disposed in every outcome. It is Nothing only if the constructor
        ' threw.
        If frm IsNot Nothing Then
            frm.Close()
            frm.Dispose()
        End If
    End Sub

End Class
