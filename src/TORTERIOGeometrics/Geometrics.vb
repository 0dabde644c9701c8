Namespace TORTERIOGeometrics

    <Serializable>
    Public Class TORTERIOPoint
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double, Optional z As Double = 0)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub

        Public ReadOnly Property ToPointF As PointF
            Get
                Return New PointF(CSng(X), CSng(Y))
            End Get
        End Property

        Public Shared Function FromPointF(p As PointF) As TORTERIOPoint
            Return New TORTERIOPoint(p.X, p.Y)
        End Function

        Public Shared Operator =(a As TORTERIOPoint, b As TORTERIOPoint) As Boolean
            If a Is Nothing OrElse b Is Nothing Then Return a Is b
            Return a.X = b.X AndAlso a.Y = b.Y AndAlso a.Z = b.Z
        End Operator

        Public Shared Operator <>(a As TORTERIOPoint, b As TORTERIOPoint) As Boolean
            Return Not a = b
        End Operator

        Public Overrides Function ToString() As String
            Return String.Format("({0}; {1}; {2})", X, Y, Z)
        End Function
    End Class

    <Serializable>
    Public Class TORTERIOVector
        Public Property X As Double
        Public Property Y As Double
        Public Property Z As Double

        Public Sub New()
        End Sub

        Public Sub New(x As Double, y As Double, z As Double)
            Me.X = x
            Me.Y = y
            Me.Z = z
        End Sub
    End Class

End Namespace
