Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace PlugInLib

    ''' <summary>A view rectangle; CoordSpace as in ImageEventArgs.CoordinateSpace.</summary>
    Public Class ViewEventArgs
        Inherits EventArgs

        Public Property CoordSpace As Integer
        Public Property Left As Double
        Public Property Top As Double
        Public Property Right As Double
        Public Property Bottom As Double
        Public Property PageViewLeft As Double
        Public Property PageViewTop As Double
        Public Property PageViewRight As Double
        Public Property PageViewBottom As Double
        Public Property PageViewName As String
        Public Property PageViewPaperWidth As Double
        Public Property PageViewPaperHeight As Double
    End Class

    ''' <summary>Request for a picture of the view; the host fills Image (or MemoryStream for vector output).</summary>
    Public Class ImageEventArgs
        Inherits EventArgs

        Public Enum CoordinateSpace
            CAD = 0
            Page = 1
            Drawing = 2
            Pixel = 3
        End Enum

        Public Property CoordSpace As Integer = CoordinateSpace.Pixel
        Public Property SrcRect As RectangleF = RectangleF.Empty
        Public Property DrawEngineElements As Boolean
        Public Property IsVector As Boolean
        Public Property UpScale As Double = 1
        Public Property Image As Image
        Public Property MemoryStream As IO.MemoryStream
        Public Property ViewInfo As ViewEventArgs
    End Class

    Public Class ZoomEventArgs
        Inherits EventArgs

        Public Sub New(element As ISHGBase, viewDistance As Double)
            Me.Element = element
            Me.ViewDistance = viewDistance
        End Sub

        Public ReadOnly Property Element As ISHGBase
        Public ReadOnly Property ViewDistance As Double
    End Class

    ''' <summary>A plug-in asks the host to open the theme report; empty Files means the current plan.</summary>
    Public Class OpenThemeReportEventArgs
        Inherits EventArgs

        Public Property ThemeName As String = ""
        Public Property ShowSelected As Boolean
        Public Property Files As New List(Of String)
    End Class

    ''' <summary>Cells of column Name changed in the given report rows.</summary>
    Public Class ThemeReportValueChangedEventArgs
        Inherits EventArgs

        Public Sub New(name As String, rows As DataRow())
            Me.Name = name
            Me.Rows = rows
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property Rows As DataRow()
    End Class

    ''' <summary>A property of the element named ElementId (column op_elementname) changed.</summary>
    Public Class ThemeReportPropertiesValueChangedEventArgs
        Inherits EventArgs

        Public Sub New(elementId As String, propertyName As String, propertyValue As Object)
            Me.ElementId = elementId
            Me.PropertyName = propertyName
            Me.PropertyValue = propertyValue
        End Sub

        Public ReadOnly Property ElementId As String
        Public ReadOnly Property PropertyName As String
        Public ReadOnly Property PropertyValue As Object
    End Class

End Namespace
