' A dialog that lists the projects of the XML project groups, sorted by group name and then by
' project name, one row per project with the group in the first column. The first row is
' preselected on load. OK, or Enter on a single selected row, closes with DialogResult.OK, after
' which the caller reads SelectedProject; Cancel closes with DialogResult.Cancel.
Imports TORTERIO.XMLStructure

Public Class FProjectSelector

    Public Sub New()
        InitializeComponent()
        ' Set after InitializeComponent so the theme colour replaces the designer's value.
        Me.BackColor = TORTERIO_Theming.Theming.CurrentTheme.BackColorDark
    End Sub

    Public ReadOnly Property SelectedProject() As String
        Get
            ' Reads the first selected row, so it needs a selection; cmdOK_Click only closes with
            ' OK when one exists.
            Dim item As ListViewItem = lstProjects.SelectedItems(0)
            ' Group "A" with project "P" gives "A\P".
            Return item.Text & "\" & item.SubItems(1).Text
        End Get
    End Property


    Private Sub FProjectSelector_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Application.DoEvents()
            Dim straProjectGroups As TORTERIOCollections.TORTERIOHashArrayList = XMLProject.XMLProjectGroups

            If Not straProjectGroups Is Nothing Then

                Dim tlProjectGroups As List(Of XMLProjectGroup) = (From tGroup As XMLProjectGroup In straProjectGroups
                                                                   Select tGroup
                                                                   Order By tGroup.GroupName).ToList()

                For Each tProjectGroup As XMLProjectGroup In tlProjectGroups

                    ' Groups without a project list add no rows.
                    If Not tProjectGroup.Projects Is Nothing Then


                        Dim tlProject As List(Of String) = (From tStr As String In tProjectGroup.Projects
                                                            Select tStr
                                                            Order By tStr).ToList()


                        For Each tProjectName As String In tlProject
                            ' Add returns the new row, whose text is the group; the project
                            ' becomes subitem 1, which SelectedProject reads.
                            lstProjects.Items.Add(tProjectGroup.GroupName).SubItems.Add(tProjectName)
                        Next
                    End If

                Next
            End If

            If lstProjects.Items.Count > 0 Then
                lstProjects.Items(0).Selected = True
            End If
            Me.UseWaitCursor = False
            Me.Cursor = Cursors.Default

            lstProjects.Focus()
        Catch ex As Exception
            ' Any load error is only shown, and the dialog stays open with whatever rows were
            ' added.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If lstProjects.SelectedItems.Count = 0 Then
            MsgBox("Bitte wählen Sie ein Projekt aus.")
            Exit Sub
        Else
            DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    Private Sub lstProjects_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstProjects.KeyDown
        Try
            ' Key value 13 is Enter.
            If e.KeyValue = 13 Then
                If lstProjects.SelectedItems.Count = 1 Then
                    ' Goes through cmdOK_Click so the same selection check applies.
                    cmdOK.PerformClick()
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
