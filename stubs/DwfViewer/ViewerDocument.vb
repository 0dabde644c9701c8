' Stand-in for the Autodesk DWF Viewer's object model behind the ActiveX control (document handler, page, paper,
' view, command collection, layers). A blank sheet of fixed paper size; the view maps linearly onto the control.
' Layers come from the loaded file in a plain text format of this stand-in (UTF-8, one entry a line, fields split
' by ';'; other lines, and so any real DWF file, give no layers):
'   LAYER;<name>[;OFF]          a layer, shown unless OFF
'   LINE;<x1>;<y1>;<x2>;<y2>    a line of the last layer, in paper millimetres (invariant culture)
' The lines of the shown layers are drawn on the sheet.
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Runtime.InteropServices
Imports System.Runtime.Remoting.Messaging
Imports System.Runtime.Remoting.Proxies

Namespace Global.AxExpressViewerDll

    Public Class AdPaper
        Public ReadOnly Property Width As Double = 420
        Public ReadOnly Property Height As Double = 297
    End Class

    Public Class AdPage
        Public ReadOnly Property Paper As New AdPaper
    End Class

    Public Class AdPageView
        Implements EPlotRenderer.IAdPageView
        Public Property Left As Double Implements EPlotRenderer.IAdPageView.Left
        Public Property Bottom As Double Implements EPlotRenderer.IAdPageView.Bottom
        Public Property Right As Double Implements EPlotRenderer.IAdPageView.Right
        Public Property Top As Double Implements EPlotRenderer.IAdPageView.Top
        Public Property Name As String = "" Implements EPlotRenderer.IAdPageView.Name
    End Class

    ''' <summary>One layer of the loaded drawing; switching Visible redraws the control.</summary>
    Public Class AdLayer
        Private ReadOnly m_Control As Control
        Private m_Visible As Boolean
        Friend ReadOnly Lines As New List(Of Double())
        Public ReadOnly Property Name As String
        Friend Sub New(control As Control, name As String, visible As Boolean)
            m_Control = control : Me.Name = name : m_Visible = visible
        End Sub
        Public Property Visible As Boolean
            Get
                Return m_Visible
            End Get
            Set(value As Boolean)
                m_Visible = value
                m_Control.Invalidate()
            End Set
        End Property
    End Class

    Public Class AdCommand
        Implements ECompositeViewer.IAdCommand
        Public ReadOnly Property Name As String
        Public Property Enabled As Boolean = True Implements ECompositeViewer.IAdCommand.Enabled
        Public Property Toggled As Boolean Implements ECompositeViewer.IAdCommand.Toggled
        Public Property Visible As Boolean = True Implements ECompositeViewer.IAdCommand.Visible
        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>Items by 1-based index or by name, names by 1-based index.</summary>
    Public Class AdCommandCollection
        Implements IEnumerable
        Private ReadOnly m_Items As New List(Of AdCommand)
        Public Sub New(names As IEnumerable(Of String))
            For Each n In names
                m_Items.Add(New AdCommand(n))
            Next
        End Sub
        Default Public ReadOnly Property Item(vIndex As Object) As Object
            Get
                If TypeOf vIndex Is String Then
                    Dim c = m_Items.Find(Function(x) String.Equals(x.Name, CStr(vIndex), StringComparison.OrdinalIgnoreCase))
                    If c Is Nothing Then Throw New COMException("Command not found: " & CStr(vIndex), &H80070057)
                    Return c
                End If
                Return m_Items(CInt(vIndex) - 1)
            End Get
        End Property
        Public ReadOnly Property ItemName(nIndex As Integer) As String
            Get
                Return m_Items(nIndex - 1).Name
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return m_Items.Count
            End Get
        End Property
        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return m_Items.GetEnumerator()
        End Function
    End Class

    ''' <summary>Edges of a screen area as the viewer reports them: Bottom is the smaller y value, Top the larger.</summary>
    Public Class AdRect
        Public ReadOnly Property Left As Double
        Public ReadOnly Property Bottom As Double
        Public ReadOnly Property Right As Double
        Public ReadOnly Property Top As Double
        Public Sub New(l As Double, b As Double, r As Double, t As Double)
            Left = l : Bottom = b : Right = r : Top = t
        End Sub
    End Class

    ''' <summary>Document handler, composite viewer and page viewer of one control.</summary>
    Public Class ExpressViewerDocument
        Implements ECompositeViewer.IAdECompositeViewer, EPlotViewer.IAdPageViewer2, EPlotViewer.IAdEPlotViewer2

        Private ReadOnly m_Control As AxCExpressViewerControl
        Private ReadOnly m_Commands As New AdCommandCollection({"SELECT", "SELECTORTOOL", "PAN", "ZOOM", "ZOOMRECT", "HOMEVIEW"})
        Friend ViewL, ViewB, ViewR, ViewT As Double

        Friend Sub New(control As AxCExpressViewerControl)
            m_Control = control
            HomeView()
        End Sub

        Public ReadOnly Property Page As Object = New AdPage Implements EPlotViewer.IAdPageViewer2.Page
        Public ReadOnly Property Layers As New List(Of Object)

        ''' <summary>Reads the layers of the file (format at the top of this file).</summary>
        Friend Sub ReadLayers(path As String)
            Layers.Clear()
            Dim layer As AdLayer = Nothing
            For Each line In IO.File.ReadLines(path)
                Dim f = line.Trim().Split(";"c)
                If f(0) = "LAYER" AndAlso f.Length > 1 Then
                    layer = New AdLayer(m_Control, f(1), Not (f.Length > 2 AndAlso f(2) = "OFF"))
                    Layers.Add(layer)
                ElseIf f(0) = "LINE" AndAlso f.Length = 5 AndAlso layer IsNot Nothing Then
                    layer.Lines.Add(f.Skip(1).Select(Function(v) Double.Parse(v, Globalization.CultureInfo.InvariantCulture)).ToArray())
                End If
            Next
        End Sub

        Friend Sub DrawLayers(g As Graphics, w As Double, h As Double)
            For Each layer As AdLayer In Layers.Where(Function(l) CType(l, AdLayer).Visible)
                For Each l In layer.Lines
                    g.DrawLine(Pens.Black, ToScreen(l(0), l(1), w, h), ToScreen(l(2), l(3), w, h))
                Next
            Next
        End Sub
        Public Property PaperVisible As Boolean = True Implements ECompositeViewer.IAdECompositeViewer.PaperVisible, EPlotViewer.IAdPageViewer2.PaperVisible
        Public Property UserInterfaceEnabled As Boolean = True Implements ECompositeViewer.IAdECompositeViewer.UserInterfaceEnabled
        Public Property HyperlinksEnabled As Boolean = True Implements ECompositeViewer.IAdECompositeViewer.HyperlinksEnabled
        Public Property HyperlinksHighlightingEnabled As Boolean = True Implements ECompositeViewer.IAdECompositeViewer.HyperlinksHighlightingEnabled
        Public Property HyperlinksSingleClickEnabled As Boolean = True Implements ECompositeViewer.IAdECompositeViewer.HyperlinksSingleClickEnabled
        Public Property HyperlinksTooltipsEnabled As Boolean = True Implements ECompositeViewer.IAdECompositeViewer.HyperlinksTooltipsEnabled

        Public ReadOnly Property Pages(index As Integer) As AdPage
            Get
                If index <> 1 Then Throw New ArgumentOutOfRangeException(NameOf(index))
                Return CType(Page, AdPage)
            End Get
        End Property

        Friend ReadOnly Property CommandList As AdCommandCollection
            Get
                Return m_Commands
            End Get
        End Property

        ''' <summary>Castable to the program's AdCommon.IAdCollection when that type is loaded.</summary>
        Public ReadOnly Property Commands As Object Implements ECompositeViewer.IAdECompositeViewer.Commands
            Get
                Return InterfaceShim.As("AdCommon.IAdCollection", m_Commands)
            End Get
        End Property

        Public ReadOnly Property View As Object Implements EPlotViewer.IAdEPlotViewer2.View
            Get
                Return New AdPageView With {.Left = ViewL, .Bottom = ViewB, .Right = ViewR, .Top = ViewT}
            End Get
        End Property

        Public Sub SetView(dLeft As Double, dBottom As Double, dRight As Double, dTop As Double) Implements EPlotViewer.IAdEPlotViewer2.SetView
            If dRight = dLeft OrElse dTop = dBottom Then Return
            ViewL = Math.Min(dLeft, dRight) : ViewR = Math.Max(dLeft, dRight)
            ViewB = Math.Min(dBottom, dTop) : ViewT = Math.Max(dBottom, dTop)
            m_Control.ViewChanged()
        End Sub

        Friend Sub HomeView()
            Dim p = CType(Page, AdPage).Paper
            ViewL = 0 : ViewB = 0 : ViewR = p.Width : ViewT = p.Height
        End Sub

        Private Function Scale(w As Double, h As Double) As Double
            Return Math.Min(Math.Max(w, 1) / (ViewR - ViewL), Math.Max(h, 1) / (ViewT - ViewB))
        End Function

        Friend Function ToScreen(x As Double, y As Double, w As Double, h As Double) As PointF
            Dim s = Scale(w, h)
            Return New PointF(CSng(w / 2 + (x - (ViewL + ViewR) / 2) * s), CSng(h / 2 - (y - (ViewB + ViewT) / 2) * s))
        End Function

        Friend Sub ToPaper(sx As Double, sy As Double, w As Double, h As Double, ByRef x As Double, ByRef y As Double)
            Dim s = Scale(w, h)
            x = (sx - w / 2) / s + (ViewL + ViewR) / 2
            y = (ViewB + ViewT) / 2 - (sy - h / 2) / s
        End Sub

        Public Sub TransformPoint2(nFromSpace As Integer, dX As Double, dY As Double, dZ As Double, nToSpace As Integer, ByRef pdX As Double, ByRef pdY As Double, ByRef pdZ As Double) Implements EPlotViewer.IAdPageViewer2.TransformPoint2, EPlotViewer.IAdEPlotViewer2.TransformPoint2
            Dim w As Double = m_Control.ClientSize.Width, h As Double = m_Control.ClientSize.Height
            Dim x = dX, y = dY
            If nFromSpace = 2 Then ToPaper(dX, dY, w, h, x, y)
            If nToSpace = 2 Then
                Dim p = ToScreen(x, y, w, h)
                x = p.X : y = p.Y
            End If
            pdX = x : pdY = y : pdZ = dZ
        End Sub

        ''' <summary>Reads the point (x, y) starting at pdIn and writes (x, y) starting at pdOut, as the COM call does with arrays.</summary>
        Public Sub TransformPointC(nFromSpace As Integer, ByRef pdIn As Double, nToSpace As Integer, ByRef pdOut As Double) Implements EPlotViewer.IAdPageViewer2.TransformPointC
            Dim x, y, z As Double
            TransformPoint2(nFromSpace, pdIn, ElementAccess.Read(pdIn, 1), 0, nToSpace, x, y, z)
            pdOut = x
            ElementAccess.Write(pdOut, 1, y)
        End Sub

        ''' <summary>
        ''' Draws the view into the device context. Under Mono on 64 bit an HDC is a pointer that arrives cut to 32 bits here,
        ''' so nothing can be drawn there.
        ''' </summary>
        Public Sub DrawToDC(hDC As Integer, nLeft As Integer, nTop As Integer, nRight As Integer, nBottom As Integer) Implements ECompositeViewer.IAdECompositeViewer.DrawToDC, EPlotViewer.IAdPageViewer2.DrawToDC
            If IntPtr.Size = 8 AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then Return
            Using g = Graphics.FromHdc(New IntPtr(hDC))
                g.TranslateTransform(nLeft, nTop)
                m_Control.Render(g, nRight - nLeft, nBottom - nTop)
            End Using
        End Sub
    End Class

    ''' <summary>Neighbouring elements of the array a ByRef Double points into (what the COM marshaller does with double*).</summary>
    Friend NotInheritable Class ElementAccess
        Private Delegate Function Reader(ByRef first As Double, index As Integer) As Double
        Private Delegate Sub Writer(ByRef first As Double, index As Integer, value As Double)
        Private Shared ReadOnly s_Read As Reader = CType(Build(GetType(Double), GetType(Reader)), Reader)
        Private Shared ReadOnly s_Write As Writer = CType(Build(Nothing, GetType(Writer)), Writer)

        Private Shared Function Build(ret As Type, del As Type) As [Delegate]
            Dim args = If(ret Is Nothing, {GetType(Double).MakeByRefType(), GetType(Integer), GetType(Double)}, {GetType(Double).MakeByRefType(), GetType(Integer)})
            Dim dm As New DynamicMethod("Element", ret, args, GetType(ElementAccess).Module, True)
            Dim il = dm.GetILGenerator()
            il.Emit(OpCodes.Ldarg_0)
            il.Emit(OpCodes.Ldarg_1)
            il.Emit(OpCodes.Ldc_I4_8)
            il.Emit(OpCodes.Mul)
            il.Emit(OpCodes.Conv_I)
            il.Emit(OpCodes.Add)
            If ret Is Nothing Then
                il.Emit(OpCodes.Ldarg_2)
                il.Emit(OpCodes.Stind_R8)
            Else
                il.Emit(OpCodes.Ldind_R8)
            End If
            il.Emit(OpCodes.Ret)
            Return dm.CreateDelegate(del)
        End Function

        Friend Shared Function Read(ByRef first As Double, index As Integer) As Double
            Return s_Read(first, index)
        End Function
        Friend Shared Sub Write(ByRef first As Double, index As Integer, value As Double)
            s_Write(first, index, value)
        End Sub
    End Class

    ''' <summary>
    ''' The program declares some viewer interfaces itself (AdCommon.*, in its own assembly). This hands out an object of
    ''' that interface type which forwards each call to the same-named member of a stand-in object.
    ''' </summary>
    Friend Class InterfaceShim
        Inherits RealProxy
        Private Shared ReadOnly s_Types As New Dictionary(Of String, Type)
        Private ReadOnly m_Target As Object

        Private Sub New(t As Type, target As Object)
            MyBase.New(t)
            m_Target = target
        End Sub

        Public Overrides Function Invoke(msg As IMessage) As IMessage
            Dim c = CType(msg, IMethodCallMessage)
            Try
                Dim sig = c.MethodBase.GetParameters().Select(Function(p) p.ParameterType).ToArray()
                Dim m = If(m_Target.GetType().GetMethod(c.MethodName, sig), m_Target.GetType().GetMethod(c.MethodName))
                Return New ReturnMessage(m.Invoke(m_Target, c.Args), Nothing, 0, c.LogicalCallContext, c)
            Catch ex As TargetInvocationException
                Return New ReturnMessage(ex.InnerException, c)
            Catch ex As Exception
                Return New ReturnMessage(ex, c)
            End Try
        End Function

        Friend Shared Function [As](interfaceName As String, target As Object) As Object
            Dim t As Type = Nothing
            SyncLock s_Types
                If Not s_Types.TryGetValue(interfaceName, t) Then
                    t = AppDomain.CurrentDomain.GetAssemblies().Select(Function(a) a.GetType(interfaceName, False)).FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.IsInterface)
                    If t IsNot Nothing Then s_Types(interfaceName) = t
                End If
            End SyncLock
            If t Is Nothing Then Return target
            Return New InterfaceShim(t, target).GetTransparentProxy()
        End Function
    End Class
End Namespace
