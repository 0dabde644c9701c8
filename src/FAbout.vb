' Shows the version of the running assembly and of three library assemblies, along with the
' current user name, and offers buttons to copy that information, close the form, or reinitialize
' the user. Loading the form fills the labels through PrintVersions. The copy button then reads
' those same label texts back, so it copies whatever PrintVersions managed to write.
#Region "Imports statements"

Imports TORTERIO.Elsalix_Localization
Imports System.Reflection
Imports TORTERIO.TORTERIO_Theming

#End Region

Public Class FAbout

#Region "Methods"

    Private Sub FAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call PrintVersions()
    End Sub

    Private Sub PrintVersions()
        Try
            Me.lblVerELDATIA.Text = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.ToString(3)
            Me.lblVer2DEngine.Text = System.Reflection.Assembly.GetAssembly(GetType(TORTERIO2DEngine.TORTERIODocuments.ISHGDocument)).GetName().Version.ToString(3)
            Me.lblVerXMLStruc.Text = System.Reflection.Assembly.GetAssembly(GetType(XMLStructure.TORTERIOTheme)).GetName().Version.ToString(3)
            Me.lblVerObjLib.Text = System.Reflection.Assembly.GetAssembly(GetType(TORTERIOCollections.TORTERIOHashArrayList)).GetName().Version.ToString(3)
            Me.lblCurrentUser.Text = Utilites.Info.UserName
        Catch ex As Exception
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        Me.Close()
    End Sub

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click

        Dim textinboard As String = ""
        ' Each row is caption, tab, value, CRLF, so the five rows paste as two columns.
        textinboard = textinboard & Me.lblELDATIA.Text & Chr(9) & Me.lblVerELDATIA.Text & vbCrLf
        textinboard = textinboard & Me.lbl2D.Text & Chr(9) & Me.lblVer2DEngine.Text & vbCrLf
        textinboard = textinboard & Me.lblXML.Text & Chr(9) & Me.lblVerXMLStruc.Text & vbCrLf
        textinboard = textinboard & Me.lblObjLib.Text & Chr(9) & Me.lblVerObjLib.Text & vbCrLf
        textinboard = textinboard & Me.lblCurrentUserLabel.Text & Chr(9) & Me.lblCurrentUser.Text & vbCrLf
        Utilites.Clipboard.SetText(textinboard)

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)
        Dim testException As New Exception("Test")

        Throw testException
    End Sub

    Private Sub cmdInitUSer_Click(sender As Object, e As EventArgs) Handles cmdInitUSer.Click

        ' On failure the message is shown and the user label keeps its previous text.
        Try
            My.User.InitializeWithWindowsUser()

            Me.lblCurrentUser.Text = Utilites.Info.UserName
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

    End Sub

#End Region

End Class
