''' <summary>
''' Compares two objects as TreeNodes by their Text, so nodes sort alphabetically, and any pair that
''' cannot be compared counts as equal.
''' </summary>
Public Class PlugInSorter
    Implements System.Collections.IComparer

    ' Vergleichsmethode
    Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
        Implements System.Collections.IComparer.Compare
        ' A non-TreeNode argument makes the cast throw, and Nothing makes the Text access throw;
        ' both reach the Catch and return 0.
        Try
            ' Zu vergleichende TreeNodes ermitteln
            Dim node1 As TreeNode = CType(x, TreeNode)
            Dim node2 As TreeNode = CType(y, TreeNode)

            ' Vergleichstext ermitteln
            If node1.Text > node2.Text Then
                ' The string operators follow the project's Option Compare setting, so Text "b"
                ' against "a" returns 1 and the "b" node sorts later.
                Return 1
            ElseIf node1.Text < node2.Text Then
                Return -1
            ElseIf node1.Text = node2.Text Then
                Return 0
            End If

            ' Ende der Vergleichsmethode


        Catch ex As Exception
            ' Exceptionhandling : Vergleich nicht möglich --> gleich
            Return 0
        End Try
    End Function
End Class
