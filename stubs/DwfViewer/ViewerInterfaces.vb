' Stand-in for the Autodesk DWF Viewer COM interop interfaces (ECompositeViewer, EPlotViewer, EPlotRenderer):
' only the members the program calls. Coordinate spaces: 0 = paper (mm), 1 = drawing (same units as paper here), 2 = screen pixels.

Namespace Global.ECompositeViewer
    Public Interface IAdCommand
        Property Enabled As Boolean
        Property Toggled As Boolean
        Property Visible As Boolean
    End Interface

    Public Interface IAdECompositeViewer
        ReadOnly Property Commands As Object
        Property PaperVisible As Boolean
        Property UserInterfaceEnabled As Boolean
        Property HyperlinksEnabled As Boolean
        Property HyperlinksHighlightingEnabled As Boolean
        Property HyperlinksSingleClickEnabled As Boolean
        Property HyperlinksTooltipsEnabled As Boolean
        Sub DrawToDC(hDC As Integer, nLeft As Integer, nTop As Integer, nRight As Integer, nBottom As Integer)
    End Interface
End Namespace

Namespace Global.EPlotViewer
    Public Interface IAdPageViewer2
        ReadOnly Property Page As Object
        Property PaperVisible As Boolean
        Sub DrawToDC(hDC As Integer, nLeft As Integer, nTop As Integer, nRight As Integer, nBottom As Integer)
        Sub TransformPoint2(nFromSpace As Integer, dX As Double, dY As Double, dZ As Double, nToSpace As Integer, ByRef pdX As Double, ByRef pdY As Double, ByRef pdZ As Double)
        Sub TransformPointC(nFromSpace As Integer, ByRef pdIn As Double, nToSpace As Integer, ByRef pdOut As Double)
    End Interface

    Public Interface IAdEPlotViewer2
        ReadOnly Property View As Object
        Sub SetView(dLeft As Double, dBottom As Double, dRight As Double, dTop As Double)
        Sub TransformPoint2(nFromSpace As Integer, dX As Double, dY As Double, dZ As Double, nToSpace As Integer, ByRef pdX As Double, ByRef pdY As Double, ByRef pdZ As Double)
    End Interface
End Namespace

Namespace Global.EPlotRenderer
    Public Interface IAdPageView
        Property Left As Double
        Property Bottom As Double
        Property Right As Double
        Property Top As Double
        Property Name As String
    End Interface
End Namespace
