Imports System.IO
Imports TORTERIO.XMLStructure

''' <summary>
''' Asks for name, group and plan folder of a copy of SourceProject. GetCopyProject builds the new
''' project: same start plan file name and data sources, placed in the new folder; a start folder
''' of its own is kept only when the source had one apart from its plan folder. The caller copies
''' the files (CopyStartPlan, CopyProjectAppdata).
''' </summary>
Public Class CopyProjectWizard

    Public Sub New(source As XMLProject)
        InitializeComponent()
        ApplyLocalization()
        SourceProject = source
        lblSource.Text &= " " & source.Name
        If XMLProject.XMLProjectGroups IsNot Nothing Then
            For Each group As XMLProjectGroup In XMLProject.XMLProjectGroups
                cmbGroup.Items.Add(group.GroupName)
            Next
        End If
        If Not cmbGroup.Items.Contains(source.GroupName) Then cmbGroup.Items.Add(source.GroupName)
        cmbGroup.SelectedItem = source.GroupName
        txtName.Text = source.Name & "_Kopie"
        txtFolder.Text = source.RootDWFPath
    End Sub

    Private Sub ApplyLocalization()
        Me.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.Fenster$Text")
        lblSource.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.Label$lblSource")
        lblName.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.Label$lblName")
        lblGroup.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.Label$lblGroup")
        lblFolder.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.Label$lblFolder")
        chkCopyStartPlan.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.CheckBox$chkCopyStartPlan")
        chkCopyAppdata.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.CheckBox$chkCopyAppdata")
        cmdOK.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.Button$cmdOK")
        cmdCancel.Text = Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.Button$cmdCancel")
    End Sub

    Public ReadOnly Property SourceProject As XMLProject

    Public Property ProjectName As String
        Get
            Return txtName.Text.Trim()
        End Get
        Set(value As String)
            txtName.Text = value
        End Set
    End Property

    Public Property TargetFolder As String
        Get
            Return txtFolder.Text.Trim()
        End Get
        Set(value As String)
            txtFolder.Text = value
        End Set
    End Property

    Public Property CopyStartPlan As Boolean
        Get
            Return chkCopyStartPlan.Checked
        End Get
        Set(value As Boolean)
            chkCopyStartPlan.Checked = value
        End Set
    End Property

    Public Property CopyProjectAppdata As Boolean
        Get
            Return chkCopyAppdata.Checked
        End Get
        Set(value As Boolean)
            chkCopyAppdata.Checked = value
        End Set
    End Property

    Public Function GetCopyProject() As XMLProject
        Dim prj As New XMLProject(ProjectName)
        prj.GroupName = CStr(cmbGroup.SelectedItem)
        prj.RootDWF = If(String.IsNullOrEmpty(SourceProject.RootDWF), "", Path.Combine(TargetFolder, Path.GetFileName(SourceProject.RootDWF)))
        If Not String.Equals(SourceProject.StartFolder, SourceProject.RootDWFPath, StringComparison.OrdinalIgnoreCase) Then prj.StartFolder = SourceProject.StartFolder
        For Each ds As TORTERIODataSource In SourceProject.DataSources
            prj.DataSources.Add(TORTERIODataSource.Create(ds.Name, ds.ProviderName, ds.ConnStr, ds.IsDefault))
        Next
        Return prj
    End Function

    Private Sub cmdBrowse_Click(sender As Object, e As EventArgs) Handles cmdBrowse.Click
        Using dlg As New FolderBrowserDialog With {.SelectedPath = TargetFolder}
            If dlg.ShowDialog(Me) = DialogResult.OK Then TargetFolder = dlg.SelectedPath
        End Using
    End Sub

    Private Sub CopyProjectWizard_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> DialogResult.OK Then Return
        If Not Utilites.M_Utilities.CheckString(ProjectName) Then
            M_Declarations.NameErrorMsgBox()
            e.Cancel = True
        ElseIf XMLProject.XMLProjects IsNot Nothing AndAlso XMLProject.XMLProjects.ContainsKey(ProjectName) Then
            MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.MessageTextError$NameExists"), MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        ElseIf TargetFolder = String.Empty Then
            MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.MessageTextError$NoFolder"), MsgBoxStyle.Exclamation, Me.Text)
            e.Cancel = True
        Else
            Try
                Directory.CreateDirectory(TargetFolder)
            Catch ex As Exception
                LogHandler.ShowError(GetType(CopyProjectWizard), Localization.ResourceManager.Instance.GetResource("TORTERIO.CopyProjectWizard.MessageTextError$NoFolder"), ex)
                e.Cancel = True
            End Try
        End If
        If e.Cancel Then Me.DialogResult = DialogResult.None
    End Sub

End Class
