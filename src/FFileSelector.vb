''' <summary>
''' Form whose tree view starts at XMLStructure.XMLProject.ActiveProject.RootDWFPath, shows
''' checkboxes, and takes its include and exclude file filters from user settings.
''' </summary>
Public Class FFileSelector

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        AsyncTreeView1.BaseDir = XMLStructure.XMLProject.ActiveProject.RootDWFPath
        AsyncTreeView1.CheckBoxes = True
        AsyncTreeView1.FilesExclude = My.Settings.us_TreeFilter_Neg
        AsyncTreeView1.FilesInclude = My.Settings.us_TreeFilter_Pos

    End Sub

End Class
