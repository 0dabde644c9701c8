''' <summary>
''' Serializable holder for a layer's name, its visibility and an untyped layer object. Visible is
''' exposed as a string and converted with CStr and CBool, so setting a string that is not a
''' Boolean, such as "yes", throws InvalidCastException.
''' </summary>
<Serializable()> _
Public Class ISHDWFLayer
    Private pName As String
    Private pVisible As Boolean
    Private pDWFLayer As Object

    Public Property Name() As String
        Get
            Return pName
        End Get
        Set(ByVal value As String)
            pName = value
        End Set
    End Property

    Public Property Visible() As String
        Get
            Return CStr(pVisible)
        End Get
        Set(ByVal value As String)
            pVisible = CBool(value)
        End Set
    End Property

    Public Property DWFLayer() As Object
        Get
            Return pDWFLayer
        End Get
        Set(ByVal value As Object)
            pDWFLayer = value
        End Set
    End Property

End Class
