' Lists the key strings for one window's texts in the "TORTERIO.ProjectFileTreeDoc." scope. Unlike
' the other key classes, it has DockContent keys for tab text and tooltip, and it uses a Forms key
' rather than Fenster for the window text.
Imports System.Resources
Public Class LocalizationProjectFileTreeDoc
    Public Const Button__cmdCancel = "TORTERIO.ProjectFileTreeDoc.Button$cmdCancel"
    Public Const Button__cmdOK = "TORTERIO.ProjectFileTreeDoc.Button$cmdOK"
    Public Const Button__cmdRefreshFileTree = "TORTERIO.ProjectFileTreeDoc.Button$cmdRefreshFileTree"
    Public Const DockContent__TabText = "TORTERIO.ProjectFileTreeDoc.DockContent$TabText"
    Public Const DockContent__ToolTipText = "TORTERIO.ProjectFileTreeDoc.DockContent$ToolTipText"
    ''' <summary>
    ''' Forms$Text and DockContent$TabText are separate keys, so the window caption and its tab
    ''' caption can carry different texts.
    ''' </summary>
    Public Const Forms__Text = "TORTERIO.ProjectFileTreeDoc.Forms$Text"
    Public Const Label__lblFileFilter = "TORTERIO.ProjectFileTreeDoc.Label$lblFileFilter"
    Public Const Label__lblFileInfoFilter = "TORTERIO.ProjectFileTreeDoc.Label$lblFileInfoFilter"
    Public Const ToolStripMenuItem__mnuFileLoadExternal = "TORTERIO.ProjectFileTreeDoc.ToolStripMenuItem$mnuFileLoadExternal"
    Public Const ToolStripMenuItem__mnuFileLoadInternal = "TORTERIO.ProjectFileTreeDoc.ToolStripMenuItem$mnuFileLoadInternal"
    Public Const ToolStripMenuItem__mnuOpenExplorer = "TORTERIO.ProjectFileTreeDoc.ToolStripMenuItem$mnuOpenExplorer"
End Class
