Namespace PlugInLib.Infrastructure

    ''' <summary>Host controls handed to plug-ins through PlugInManager.SetExtensionPoint.</summary>
    Public Enum ExtensionPoints
        ELDATIAView_MainMenu
        ELDATIAView_MainToolbarContainer
        ELDATIAView_StatusStrip
        ELDATIAView_ViewerContextMenu
        ELDATIAView_ViewerDoc_MainWindow
        ELDATIAView_ViewerDoc_ToolContainer
        ELDATIAView_PropertyDoc_MainWindow
        ELDATIAView_PropertyDoc_Toolstrip
        ELDATIAView_FileLinkContainer_Main
        ELDATIAView_FileLinkContainer_Link
        ELDATIAView_FileLinkContainer_Appointment
        ELDATIAView_FileLinkContainer_Preview
    End Enum

    ''' <summary>Viewer modes, published as session value "ELDATIAView_ViewerDoc_ViewMode".</summary>
    Public Enum ViewModes
        [Select]
        PAN
        ZOOM
        ZoomRect
        ZoomFit
    End Enum

End Namespace
