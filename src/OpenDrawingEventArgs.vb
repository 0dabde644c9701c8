''' <summary>
''' Class OpenDrawingEventArgs.
''' </summary>
''' <seealso cref="System.EventArgs" />
Public Class OpenDrawingEventArgs
    Inherits EventArgs

    Private pDrawingPath As String

    Private pCanceled As Boolean = False

    Public Sub New(ByVal DrawingPath As String)
        pDrawingPath = DrawingPath
    End Sub

    Public ReadOnly Property DrawingPath As String
        Get
            Return pDrawingPath
        End Get
    End Property

    ''' <summary>
    ''' Starts False and can be changed by any code holding the args, unlike DrawingPath, which only
    ''' the constructor sets.
    ''' </summary>
    Public Property Canceled As Boolean
        Get
            Return pCanceled
        End Get
        Set
            pCanceled = Value
        End Set
    End Property
End Class
