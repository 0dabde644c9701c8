Imports System.Reflection
Imports TORTERIO.TORTERIOGeometrics
Imports TORTERIO.TORTERIO2DEngine.TORTERIODocuments
Imports TORTERIO.XMLStructure.XMLDocument

''' <summary>The graphics window as the main window joins it: plan load, selection, drawing, measuring, navigation.</summary>
Public Class ViewerTests

  Private Shared Function Doc() As ISHGDocument
    Return XMLDoc.CurrentXMLDoc.GraphDoc
  End Function

  ''' <summary>A click on a tool strip button as the strip reports it (Mono's PerformClick raises no ItemClicked).</summary>
  Private Shared Sub ClickTool(viewer As ViewerDoc, button As String)
    Dim item = CType(TestEnv.Member(viewer, button), ToolStripItem)
    GetType(ToolStrip).GetMethod("OnItemClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(item.Owner, {New ToolStripItemClickedEventArgs(item)})
    TestEnv.Pump(50)
  End Sub

  Private Shared Sub WithViewer(test As Action(Of FMainMDI, ViewerDoc))
    TestEnv.WithMain("Viewer", Sub(main, dir) test(main, CType(TestEnv.Member(main, "ViewerDocWnd"), ViewerDoc)))
  End Sub

  <Fact>
  Public Sub OpeningAPlanRaisesEndLoadDrawingAndStartsTheEngineOnItsData()
    WithViewer(Sub(main, viewer)
                 Dim ended As Integer = 0
                 AddHandler viewer.OnEndLoadDrawing, Sub(s, e) ended += 1
                 Dim second As String = Path.Combine(Path.GetDirectoryName(viewer.DWFPath), "second.dwf")
                 viewer.OpenDrawing(second)
                 TestEnv.Pump(1500)
                 Assert.Equal(1, ended)
                 Assert.Equal(second, viewer.DWFPath)
                 Assert.Equal(3, Doc().GraphObjects.Count)
                 Assert.False(Doc().Suspended)
               End Sub)
  End Sub

  <Fact>
  Public Sub BackAndForwardReturnToThePlansOpenedBefore()
    WithViewer(Sub(main, viewer)
                 Dim first As String = viewer.DWFPath
                 Dim second As String = Path.Combine(Path.GetDirectoryName(first), "second.dwf")
                 viewer.OpenDrawing(second)
                 TestEnv.Pump(1000)
                 Menu(viewer, "tsbNavBack")
                 TestEnv.Pump(1000)
                 Assert.Equal(first, viewer.DWFPath)
                 Menu(viewer, "tsbNavForward")
                 TestEnv.Pump(1000)
                 Assert.Equal(second, viewer.DWFPath)
               End Sub)
  End Sub

  <Fact>
  Public Sub AClickSelectsTheElementUnderItAndEscapeClearsIt()
    WithViewer(Sub(main, viewer)
                 ClickAt(viewer, 200, 50)
                 Assert.Equal("G2", Doc().SelectedObjects.Cast(Of TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase).Single().Name)
                 ClickAt(viewer, 70, 50)
                 Assert.Equal("G1", Doc().SelectedObjects.Cast(Of TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase).Single().Name)
                 Dim ctrl = TestEnv.Member(viewer, "dwfMain")
                 ctrl.GetType().GetMethod("Control_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, {ctrl, New KeyEventArgs(Keys.Escape)})
                 Assert.Equal(0, Doc().SelectedObjects.Count)
                 ' A right-click on an element that has no data node opens no menu for it.
                 CType(Doc().GraphObjects("G1"), TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase).AttachedObjects = Nothing
                 Dim p = Doc().TransformPoint(New TORTERIOPoint(70, 50))
                 Mouse(viewer, "OnMouseDown", p.X, p.Y, MouseButtons.Right)
               End Sub)
  End Sub

  <Fact>
  Public Sub ARectangleSelectsTheElementsInsideIt()
    WithViewer(Sub(main, viewer)
                 Dim a = Doc().TransformPoint(New TORTERIOPoint(10, 90)), b = Doc().TransformPoint(New TORTERIOPoint(130, 10))
                 Mouse(viewer, "OnMouseDown", a.X, a.Y)
                 Mouse(viewer, "OnMouseUp", b.X, b.Y)
                 TestEnv.Pump(100)
                 Dim names = Doc().SelectedObjects.Cast(Of TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase).Select(Function(o) o.Name).OrderBy(Function(n) n).ToList()
                 Assert.Equal({"G1", "G3"}, names)
               End Sub)
  End Sub

  <Fact>
  Public Sub AFrozenLayerHidesItsObjectsFromSelection()
    WithViewer(Sub(main, viewer)
                 Doc().LayerManager.GetLayer("Räume").Frozen = True
                 ClickAt(viewer, 200, 50)
                 Assert.Equal(0, Doc().SelectedObjects.Count)
               End Sub)
  End Sub

  <Fact>
  Public Sub ADrawnPolylineIsCommittedIntoTheDocumentAndAnAbortedOneIsNot()
    WithViewer(Sub(main, viewer)
                 ClickTool(viewer, "tsbDrawPoly")
                 ClickAt(viewer, 300, 20)
                 ClickAt(viewer, 350, 60)
                 Menu(viewer, "tsbDrawCommit")
                 Assert.Equal(4, Doc().GraphObjects.Count)
                 Assert.False(Doc().CMDActive)
                 ClickTool(viewer, "tsbDrawArea")
                 ClickAt(viewer, 300, 100)
                 Menu(viewer, "tsbDrawAbort")
                 Assert.Equal(4, Doc().GraphObjects.Count)
               End Sub)
  End Sub

  ''' <summary>Resting the mouse on an element's outline shows its theme fields that have a value as the quick info.</summary>
  <Fact>
  Public Sub HoveringAnElementShowsItsThemeValuesAsQuickInfo()
    WithViewer(Sub(main, viewer)
                 Dim s = Doc().TransformPoint(New TORTERIOPoint(20, 50))
                 Mouse(viewer, "OnMouseMove", s.X, s.Y, MouseButtons.None)
                 TestEnv.Pump(1500)
                 Dim tip = CStr(CType(TestEnv.Member(viewer, "toolTipDWF"), ToolTip).Tag)
                 Assert.Contains("Raumnummer - {\b 1.01}", tip)
                 Assert.Contains("Fläche - {\b 6000}", tip)
               End Sub)
  End Sub

  <Fact>
  Public Sub AMeasuredDistanceIsReported()
    WithViewer(Sub(main, viewer)
                 ClickTool(viewer, "tsbMeaPoly")
                 ClickAt(viewer, 20, 20)
                 ClickAt(viewer, 50, 60)
                 ' The clicks land on whole pixels: the length is 50 within a pixel's size.
                 Assert.InRange(Double.Parse(Doc().ActiveText.Split(" "c)(1)), 49.0, 51.0)
                 Menu(viewer, "tsbDrawCommit")
                 Assert.Equal(3, Doc().GraphObjects.Count)
               End Sub)
  End Sub

  <Fact>
  Public Sub ThemeValuesCopiedFromOneElementArePastedIntoAnotherAndSaved()
    WithViewer(Sub(main, viewer)
                 ClickAt(viewer, 70, 50)
                 Menu(viewer, "tsbCopyProperties")
                 ClickAt(viewer, 200, 50)
                 Menu(viewer, "tsbPaste")
                 Menu(main, "mnuSaveXMLDoc")
                 Dim cur = XMLDoc.CurrentXMLDoc
                 For Each d In {cur, XMLDoc.LoadFromXML(cur.XMLPath, cur.Compress, False, cur.Binary)}
                   Dim g2 = d.GraphDoc.GraphObjects.Cast(Of TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase).Single(Function(o) o.Name = "G2")
                   Dim values = CType(g2.AttachedObjects, XMLStructure.TORTERIOGraphNode).ThemeFieldValColl
                   Assert.Equal({"1.01", "6000"}, {CStr(values("Nummer")), CStr(values("Flaeche"))})
                 Next
               End Sub)
  End Sub

  ''' <summary>The viewer's print button opens the print window (session flag set), the paper chosen in its printer panel reaches the print document, closing clears the flag.</summary>
  <Fact>
  Public Sub PrintButtonOpensThePrintWindowWhosePaperReachesTheDocument()
    WithViewer(Sub(main, viewer)
                 viewer.tsbPrint_Click(Nothing, EventArgs.Empty)
                 Dim frm = Application.OpenForms.OfType(Of FSimplePrint)().Single()
                 Assert.Equal(1, SessionService.Get(Of Integer)("ELDATIAView_Print_WindowOpen", 0))
                 Dim panel As PrinterSettingsControl = TestEnv.Member(frm, "ucPrinterSettings")
                 panel.PrinterSettings.DefaultPageSettings.PaperSize = New Printing.PaperSize("Custom", 1169, 827)
                 panel.OnPrinterSettingsChanged(panel, EventArgs.Empty)
                 Assert.Same(panel.PrinterSettings.DefaultPageSettings, frm.Document.DefaultPageSettings)
                 frm.Close()
                 Assert.Equal(0, SessionService.Get(Of Integer)("ELDATIAView_Print_WindowOpen", 0))
               End Sub)
  End Sub

  ''' <summary>After the Redraw button, an element selected and deleted with Entf leaves the viewer's screen image (the sheet is repainted under the overlay).</summary>
  <Fact>
  Public Sub ADeletedElementsPixelsAreGoneFromTheViewersImage()
    WithViewer(Sub(main, viewer)
                 Dim ctrl = CType(TestEnv.Member(viewer, "dwfMain"), Control)
                 Dim pixel = Function()
                               Dim s = Doc().TransformPoint(New TORTERIOPoint(200, 50))
                               Using bmp As New Bitmap(ctrl.Width, ctrl.Height), g = Graphics.FromImage(bmp)
                                 g.CopyFromScreen(ctrl.PointToScreen(Point.Empty), Point.Empty, bmp.Size)
                                 Return bmp.GetPixel(CInt(s.X), CInt(s.Y)).ToArgb()
                               End Using
                             End Function
                 ClickTool(viewer, "tsbRedraw")
                 ClickAt(viewer, 200, 50)
                 TestEnv.Pump(300)
                 Assert.NotEqual(Color.White.ToArgb(), pixel())
                 ctrl.GetType().GetMethod("Control_KeyDown", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctrl, {ctrl, New KeyEventArgs(Keys.Delete)})
                 TestEnv.Pump(300)
                 Assert.Equal(2, Doc().GraphObjects.Count)
                 Assert.Equal(Color.White.ToArgb(), pixel())
               End Sub)
  End Sub

  ''' <summary>Name/value lines copied in another program are pasted onto the selected element, also after the program has copied something itself.</summary>
  <Fact>
  Public Sub ThemeValuesCopiedInAnotherProgramArePastedOntoTheSelectedElement()
    WithViewer(Sub(main, viewer)
                 ClickAt(viewer, 70, 50)
                 Menu(viewer, "tsbCopyProperties")
                 ClickAt(viewer, 200, 50)
                 Dim other = OtherProgramCopies("Nummer" & vbTab & "7.77" & vbLf & "Flaeche" & vbTab & "42" & vbLf)
                 Try
                   Menu(viewer, "tsbPaste")
                 Finally
                   other.Set()
                 End Try
                 Dim g2 = Doc().GraphObjects.Cast(Of TORTERIO2DEngine.TORTERIOGraphObjects.ISHGBase).Single(Function(o) o.Name = "G2")
                 Dim values = CType(g2.AttachedObjects, XMLStructure.TORTERIOGraphNode).ThemeFieldValColl
                 Assert.Equal({"7.77", "42"}, {CStr(values("Nummer")), CStr(values("Flaeche"))})
               End Sub)
  End Sub

  ''' <summary>A plain number typed into the scale box, without "1:", zooms to that scale.</summary>
  <Fact>
  Public Sub APlainNumberInTheScaleBoxSetsThatScale()
    WithViewer(Sub(main, viewer)
                 Dim target As Double = Math.Round(Doc().DisplayScale * 2)
                 CType(TestEnv.Member(viewer, "tscDisplayScale"), ToolStripComboBox).Text = CStr(target)
                 TestEnv.CallPrivate(viewer, "tscDisplayScale_LostFocus", viewer, EventArgs.Empty)
                 TestEnv.Pump(300)
                 Assert.InRange(Doc().DisplayScale, target * 0.95, target * 1.05)
               End Sub)
  End Sub

  Private Declare Function XOpenDisplay Lib "libX11.so.6" (name As IntPtr) As IntPtr
  Private Declare Function XDefaultRootWindow Lib "libX11.so.6" (d As IntPtr) As IntPtr
  Private Declare Function XCreateSimpleWindow Lib "libX11.so.6" (d As IntPtr, parent As IntPtr, x As Integer, y As Integer, w As UInteger, h As UInteger, bw As UInteger, border As IntPtr, bg As IntPtr) As IntPtr
  Private Declare Function XInternAtom Lib "libX11.so.6" (d As IntPtr, name As String, onlyIfExists As Boolean) As IntPtr
  Private Declare Function XSetSelectionOwner Lib "libX11.so.6" (d As IntPtr, selection As IntPtr, w As IntPtr, time As IntPtr) As Integer
  Private Declare Function XPending Lib "libX11.so.6" (d As IntPtr) As Integer
  Private Declare Function XNextEvent Lib "libX11.so.6" (d As IntPtr, ev As IntPtr) As Integer
  Private Declare Function XChangeProperty Lib "libX11.so.6" (d As IntPtr, w As IntPtr, prop As IntPtr, type As IntPtr, format As Integer, mode As Integer, data As Byte(), n As Integer) As Integer
  Private Declare Function XSendEvent Lib "libX11.so.6" (d As IntPtr, w As IntPtr, propagate As Boolean, mask As IntPtr, ev As IntPtr) As Integer
  Private Declare Function XFlush Lib "libX11.so.6" (d As IntPtr) As Integer
  Private Declare Function XCloseDisplay Lib "libX11.so.6" (d As IntPtr) As Integer

  ''' <summary>Another X client owning the clipboard that answers every requested format with the text, as xclip does; setting the returned event ends it.</summary>
  Private Shared Function OtherProgramCopies(text As String) As Threading.ManualResetEvent
    Dim d = XOpenDisplay(IntPtr.Zero)
    Dim w = XCreateSimpleWindow(d, XDefaultRootWindow(d), 0, 0, 1, 1, 0, IntPtr.Zero, IntPtr.Zero)
    XSetSelectionOwner(d, XInternAtom(d, "CLIPBOARD", False), w, IntPtr.Zero)
    XFlush(d)
    Dim stopped As New Threading.ManualResetEvent(False)
    Dim data = System.Text.Encoding.UTF8.GetBytes(text)
    Dim ev = Runtime.InteropServices.Marshal.AllocHGlobal(192)
    Dim answer As New Threading.Thread(
      Sub()
        While Not stopped.WaitOne(5)
          While XPending(d) > 0
            XNextEvent(d, ev)
            If Runtime.InteropServices.Marshal.ReadInt32(ev) <> 30 Then Continue While ' SelectionRequest
            ' Its requestor, selection, target and property (offsets 40-64) become those of the SelectionNotify (32-56).
            Dim fields = Enumerable.Range(0, 4).Select(Function(i) Runtime.InteropServices.Marshal.ReadIntPtr(ev, 40 + 8 * i)).ToArray()
            XChangeProperty(d, fields(0), fields(3), fields(2), 8, 0, data, data.Length)
            Runtime.InteropServices.Marshal.WriteInt32(ev, 0, 31)
            For i = 0 To 3
              Runtime.InteropServices.Marshal.WriteIntPtr(ev, 32 + 8 * i, fields(i))
            Next
            XSendEvent(d, fields(0), False, IntPtr.Zero, ev)
            XFlush(d)
          End While
        End While
        XCloseDisplay(d)
        Runtime.InteropServices.Marshal.FreeHGlobal(ev)
      End Sub) With {.IsBackground = True}
    answer.Start()
    Return stopped
  End Function

End Class
