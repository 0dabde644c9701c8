Imports System.Text

''' <summary>
''' Draws RTF text onto a Graphics as plain text (Mono's RichTextBox can't print): the RTF is
''' reduced to its text (paragraphs, tabs, escaped and unicode characters) and drawn with Font
''' in black on BackColor. Text that is not RTF is drawn as it is.
''' </summary>
Public Class RTFRenderer
    Implements IDisposable

    Public Property Font As Font = SystemFonts.DefaultFont
    Public Property BackColor As Color = Color.White
    Public Property Rtf As String

    Public Sub Draw(rect As Rectangle, g As Graphics)
        Using back As New SolidBrush(BackColor)
            g.FillRectangle(back, rect)
        End Using
        g.DrawString(ToPlainText(Rtf), Font, Brushes.Black, rect)
    End Sub

    Public Shared Function ToPlainText(rtf As String) As String
        If String.IsNullOrEmpty(rtf) Then Return String.Empty
        If Not rtf.TrimStart().StartsWith("{\rtf", StringComparison.Ordinal) Then Return rtf

        Dim sb As New StringBuilder()
        Dim skipDepth As New Stack(Of Boolean)
        Dim skipping As Boolean = False
        Dim ucSkip As Integer = 1
        Dim i As Integer = 0
        While i < rtf.Length
            Dim c As Char = rtf(i)
            Select Case c
                Case "{"c
                    skipDepth.Push(skipping)
                    i += 1
                Case "}"c
                    If skipDepth.Count > 0 Then skipping = skipDepth.Pop()
                    i += 1
                Case "\"c
                    i += 1
                    If i >= rtf.Length Then Exit While
                    Dim n As Char = rtf(i)
                    If n = "\"c OrElse n = "{"c OrElse n = "}"c Then
                        If Not skipping Then sb.Append(n)
                        i += 1
                    ElseIf n = "'"c Then
                        Dim code As Integer
                        If Not skipping AndAlso i + 2 < rtf.Length AndAlso Integer.TryParse(rtf.Substring(i + 1, 2), Globalization.NumberStyles.HexNumber, Nothing, code) Then
                            sb.Append(ChrW(code))
                        End If
                        i += 3
                    ElseIf n = "*"c Then
                        skipping = True
                        i += 1
                    ElseIf Char.IsLetter(n) Then
                        Dim start As Integer = i
                        While i < rtf.Length AndAlso Char.IsLetter(rtf(i))
                            i += 1
                        End While
                        Dim word As String = rtf.Substring(start, i - start)
                        Dim numStart As Integer = i
                        If i < rtf.Length AndAlso (rtf(i) = "-"c OrElse Char.IsDigit(rtf(i))) Then
                            i += 1
                            While i < rtf.Length AndAlso Char.IsDigit(rtf(i))
                                i += 1
                            End While
                        End If
                        Dim num As String = rtf.Substring(numStart, i - numStart)
                        If i < rtf.Length AndAlso rtf(i) = " "c Then i += 1
                        Select Case word
                            Case "fonttbl", "colortbl", "stylesheet", "info", "pict", "header", "footer"
                                skipping = True
                            Case "par", "line"
                                If Not skipping Then sb.AppendLine()
                            Case "tab"
                                If Not skipping Then sb.Append(vbTab)
                            Case "uc"
                                ucSkip = CInt(num)
                            Case "u"
                                If Not skipping Then
                                    Dim code As Integer = CInt(num)
                                    If code < 0 Then code += 65536
                                    sb.Append(ChrW(code))
                                End If
                                For k As Integer = 1 To ucSkip
                                    If i >= rtf.Length Then Exit For
                                    i += If(rtf(i) = "\"c AndAlso i + 1 < rtf.Length AndAlso rtf(i + 1) = "'"c, 4, 1)
                                Next
                        End Select
                    Else
                        i += 1
                    End If
                Case vbCr, vbLf
                    i += 1
                Case Else
                    If Not skipping Then sb.Append(c)
                    i += 1
            End Select
        End While
        Return sb.ToString().TrimEnd()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
