Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Drop-down editor for a layer's Alpha (0-255) in the property grid. While the slider moves the
''' layer (CallerClass of the edited descriptor) gets the value at once and
''' pAlphaValueChangedEventhandler is called, so the drawing follows live.
''' </summary>
Public Class ISHGLayerUIEditor
    Inherits UITypeEditor

    Public pAlphaValueChangedEventhandler As EventHandler

    Public Overrides Function GetEditStyle(context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.DropDown
    End Function

    Public Overrides Function EditValue(context As ITypeDescriptorContext, provider As IServiceProvider, value As Object) As Object
        Dim service = TryCast(provider?.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        If service Is Nothing Then Return value

        Dim layer As Object = Nothing
        Try
            layer = context.Instance.CallerClass
        Catch ex As Exception
        End Try

        Dim bar As New TrackBar With {.Minimum = 0, .Maximum = 255, .TickFrequency = 16, .Width = 200,
                                      .Value = Math.Max(0, Math.Min(255, CInt(If(value, 255))))}
        AddHandler bar.ValueChanged, Sub()
                                         If layer IsNot Nothing Then
                                             Try
                                                 layer.Alpha = CByte(bar.Value)
                                             Catch ex As Exception
                                             End Try
                                         End If
                                         pAlphaValueChangedEventhandler?.Invoke(Me, EventArgs.Empty)
                                     End Sub
        service.DropDownControl(bar)
        Dim result As Byte = CByte(bar.Value)
        bar.Dispose()
        Return result
    End Function

End Class
