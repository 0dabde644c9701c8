Imports System.Text.RegularExpressions
Imports System.Threading

Namespace Utilites

    Public Module M_Utilities
        ''' <summary>True for a non-empty name of only the characters a-z, A-Z, 0-9 and _.</summary>
        Public Function CheckString(text As String) As Boolean
            Return Not String.IsNullOrEmpty(text) AndAlso Regex.IsMatch(text, "^[A-Za-z0-9_]+$")
        End Function
    End Module

    Public Class Info
        ''' <summary>The signed-in user as DOMAIN\name.</summary>
        Public Shared ReadOnly Property UserName As String
            Get
                Return Environment.UserDomainName & "\" & Environment.UserName
            End Get
        End Property
    End Class

    ''' <summary>Text clipboard usable from any thread (the system clipboard needs an STA thread).</summary>
    Public Class Clipboard

        Private Shared Function RunSta(Of T)(f As Func(Of T)) As T
            If Thread.CurrentThread.GetApartmentState() = ApartmentState.STA Then Return f()
            Dim result As T
            Dim failure As Exception = Nothing
            Dim th As New Thread(Sub()
                                     Try
                                         result = f()
                                     Catch ex As Exception
                                         failure = ex
                                     End Try
                                 End Sub)
            th.SetApartmentState(ApartmentState.STA)
            th.Start()
            th.Join()
            If failure IsNot Nothing Then Throw failure
            Return result
        End Function

        Public Shared Sub SetText(text As String)
            If String.IsNullOrEmpty(text) Then Return
            RunSta(Function()
                       ' Text only: with the autoconverted "System.String" format Mono later reads other programs'
                       ' text in that format as serialized data.
                       Dim data As New System.Windows.Forms.DataObject()
                       data.SetData(System.Windows.Forms.DataFormats.Text, False, text)
                       System.Windows.Forms.Clipboard.SetDataObject(data, True)
                       Return True
                   End Function)
        End Sub

        Public Shared Function ContainsText() As Boolean
            Return RunSta(Function() System.Windows.Forms.Clipboard.ContainsText())
        End Function

        Public Shared Function GetText() As String
            Return RunSta(Function() System.Windows.Forms.Clipboard.GetText())
        End Function

    End Class

End Namespace
