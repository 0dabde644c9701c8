''' <summary>
''' Shows one linked document as a caption plus an embedded browser. Setting Link fills the caption
''' and navigates the browser to the link's address. Double-clicking the caption toggles the control
''' between only the caption strip and its earlier height.
''' </summary>
Public Class DocPreview
    Private pLink As XMLStructure.TORTERIOFileLink
    Public Property Link() As XMLStructure.TORTERIOFileLink
        Get
            Return pLink
        End Get
        Set(ByVal value As XMLStructure.TORTERIOFileLink)
            pLink = value
            Dim DocName As String
            ' The caption uses Name, or the file name without extension when Name is Nothing or
            ' empty, and then adds a non-empty Comment in parentheses, e.g. "Plan (draft)".
            If (pLink.Name IsNot Nothing) AndAlso pLink.Name.Length > 0 Then
                DocName = pLink.Name
            Else
                DocName = pLink.FileNameExtLess
            End If
            If (pLink.Comment IsNot Nothing) AndAlso pLink.Comment.Length > 0 Then
                DocName = DocName & " (" & pLink.Comment & ")"
            End If
            Me.lblDocName.Text = DocName
            Me.webMain.Url = New Uri(pLink.Link)
        End Set
    End Property

    ''' <summary>
    ''' -1 means expanded; any other value is the height to restore.
    ''' </summary>
    Private pHeight As Integer = -1
    Private Sub lblDocName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDocName.DoubleClick
        If pHeight = -1 Then
            pHeight = Me.Height
            ' The 9 pixels leave room below the label.
            Me.Height = Me.lblDocName.Height + 9
        Else
            Me.Height = pHeight
            pHeight = -1
        End If
    End Sub
End Class
