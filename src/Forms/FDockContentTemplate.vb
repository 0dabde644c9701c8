Imports TORTERIO.PlugInLib

''' <summary>
''' Dock window that hosts a plug-in's content. A lazily loaded plug-in is created and put into
''' it the first time the window becomes active (FMainMDI). The layout saves it under the
''' plug-in's full type name (the key of PlugInManager.PlugIns), so a saved layout opens it again.
''' </summary>
Public Class FDockContentTemplate

    Public Property PlugIn As PlugInContainer

    Protected Overrides Function GetPersistString() As String
        If PlugIn IsNot Nothing Then Return PlugIn.FullTypeName
        Return MyBase.GetPersistString()
    End Function

End Class
