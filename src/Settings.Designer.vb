<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "17.10.0.0"),  _
 Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase
    
    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings()),Settings)
    
    Public Shared ReadOnly Property [Default]() As Settings
        Get
            Return defaultInstance
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("oesterreich.dwf")>  _
    Public Property us_MapAustria() As String
        Get
            Return CType(Me("us_MapAustria"),String)
        End Get
        Set
            Me("us_MapAustria") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("400")>  _
    Public Property DocPrevHeight() As Integer
        Get
            Return CType(Me("DocPrevHeight"),Integer)
        End Get
        Set
            Me("DocPrevHeight") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("100")>  _
    Public Property BrowserPrevWidth() As Integer
        Get
            Return CType(Me("BrowserPrevWidth"),Integer)
        End Get
        Set
            Me("BrowserPrevWidth") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("*")>  _
    Public Property WildcharProg() As String
        Get
            Return CType(Me("WildcharProg"),String)
        End Get
        Set
            Me("WildcharProg") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("%")>  _
    Public Property WildcharOleDb() As String
        Get
            Return CType(Me("WildcharOleDb"),String)
        End Get
        Set
            Me("WildcharOleDb") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("xml")>  _
    Public Property us_XMLDataExt() As String
        Get
            Return CType(Me("us_XMLDataExt"),String)
        End Get
        Set
            Me("us_XMLDataExt") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property fs_ToolBarsVisible() As String
        Get
            Return CType(Me("fs_ToolBarsVisible"),String)
        End Get
        Set
            Me("fs_ToolBarsVisible") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property fs_ToolBarsPosition() As String
        Get
            Return CType(Me("fs_ToolBarsPosition"),String)
        End Get
        Set
            Me("fs_ToolBarsPosition") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property us_ThemeReportShowSelected() As Boolean
        Get
            Return CType(Me("us_ThemeReportShowSelected"),Boolean)
        End Get
        Set
            Me("us_ThemeReportShowSelected") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property us_CompressXML() As Boolean
        Get
            Return CType(Me("us_CompressXML"),Boolean)
        End Get
        Set
            Me("us_CompressXML") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property ss_LeftCollapsed() As Boolean
        Get
            Return CType(Me("ss_LeftCollapsed"),Boolean)
        End Get
        Set
            Me("ss_LeftCollapsed") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("150")>  _
    Public Property ss_LeftWidth() As Integer
        Get
            Return CType(Me("ss_LeftWidth"),Integer)
        End Get
        Set
            Me("ss_LeftWidth") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("150")>  _
    Public Property ss_RightWidth() As Integer
        Get
            Return CType(Me("ss_RightWidth"),Integer)
        End Get
        Set
            Me("ss_RightWidth") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property ss_RightCollapsed() As Boolean
        Get
            Return CType(Me("ss_RightCollapsed"),Boolean)
        End Get
        Set
            Me("ss_RightCollapsed") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("800, 600")>  _
    Public Property ss_WndSize() As Global.System.Drawing.Size
        Get
            Return CType(Me("ss_WndSize"),Global.System.Drawing.Size)
        End Get
        Set
            Me("ss_WndSize") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("0, 0")>  _
    Public Property ss_WndPos() As Global.System.Drawing.Point
        Get
            Return CType(Me("ss_WndPos"),Global.System.Drawing.Point)
        End Get
        Set
            Me("ss_WndPos") = value
        End Set
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("ELDATIA-View")>  _
    Public ReadOnly Property as_Anwendungsname() As String
        Get
            Return CType(Me("as_Anwendungsname"),String)
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("%APPPath%\Graph\Symb.bmp")>  _
    Public Property us_StdSymbol() As String
        Get
            Return CType(Me("us_StdSymbol"),String)
        End Get
        Set
            Me("us_StdSymbol") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("*.dwf;*.pdf;*.jpg")>  _
    Public Property us_TreeFilter_Pos() As String
        Get
            Return CType(Me("us_TreeFilter_Pos"),String)
        End Get
        Set
            Me("us_TreeFilter_Pos") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("*.xml;*.bak;*.imported;*.dwg;*.backup;*.dwl;*.data;*.schema;*.rkvv;*.gzip")>  _
    Public Property us_TreeFilter_Neg() As String
        Get
            Return CType(Me("us_TreeFilter_Neg"),String)
        End Get
        Set
            Me("us_TreeFilter_Neg") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property us_PrintCurrentScreen() As Boolean
        Get
            Return CType(Me("us_PrintCurrentScreen"),Boolean)
        End Get
        Set
            Me("us_PrintCurrentScreen") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("3")>  _
    Public Property us_WaitforDraw() As Integer
        Get
            Return CType(Me("us_WaitforDraw"),Integer)
        End Get
        Set
            Me("us_WaitforDraw") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property us_TreefilterWithFolders() As Boolean
        Get
            Return CType(Me("us_TreefilterWithFolders"),Boolean)
        End Get
        Set
            Me("us_TreefilterWithFolders") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property as_GraphEditMode() As Boolean
        Get
            Return CType(Me("as_GraphEditMode"),Boolean)
        End Get
        Set
            Me("as_GraphEditMode") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("HistoryInfo")>  _
    Public Property us_HistoryThemeName() As String
        Get
            Return CType(Me("us_HistoryThemeName"),String)
        End Get
        Set
            Me("us_HistoryThemeName") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ss_PlugInStartUp() As String
        Get
            Return CType(Me("ss_PlugInStartUp"),String)
        End Get
        Set
            Me("ss_PlugInStartUp") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("128, 255, 128")>  _
    Public Property ss_PlugInSColor() As Global.System.Drawing.Color
        Get
            Return CType(Me("ss_PlugInSColor"),Global.System.Drawing.Color)
        End Get
        Set
            Me("ss_PlugInSColor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("255, 128, 128")>  _
    Public Property ss_PlugInCColor() As Global.System.Drawing.Color
        Get
            Return CType(Me("ss_PlugInCColor"),Global.System.Drawing.Color)
        End Get
        Set
            Me("ss_PlugInCColor") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("100:1;50:1;25:1;20:1;10:1;5:1;2:1;1:1;1:10;1:20;1:50;1:100;1:200;1:500;1:1" &  _
        "000;1:2000;1:5000")>  _
    Public Property us_PrintScales() As String
        Get
            Return CType(Me("us_PrintScales"),String)
        End Get
        Set
            Me("us_PrintScales") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("False")>  _
    Public Property ss_EvalExpired() As Boolean
        Get
            Return CType(Me("ss_EvalExpired"),Boolean)
        End Get
        Set
            Me("ss_EvalExpired") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ss_LeftDockedPlugIn() As String
        Get
            Return CType(Me("ss_LeftDockedPlugIn"),String)
        End Get
        Set
            Me("ss_LeftDockedPlugIn") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ss_RightDockedPlugIn() As String
        Get
            Return CType(Me("ss_RightDockedPlugIn"),String)
        End Get
        Set
            Me("ss_RightDockedPlugIn") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ss_CurrentProfile() As String
        Get
            Return CType(Me("ss_CurrentProfile"),String)
        End Get
        Set
            Me("ss_CurrentProfile") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("Normal")>  _
    Public Property ss_WndState() As Global.System.Windows.Forms.FormWindowState
        Get
            Return CType(Me("ss_WndState"),Global.System.Windows.Forms.FormWindowState)
        End Get
        Set
            Me("ss_WndState") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("200")>  _
    Public Property as_HighlightVal() As Integer
        Get
            Return CType(Me("as_HighlightVal"),Integer)
        End Get
        Set
            Me("as_HighlightVal") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property us_DeleteImported() As Boolean
        Get
            Return CType(Me("us_DeleteImported"),Boolean)
        End Get
        Set
            Me("us_DeleteImported") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("1")>  _
    Public Property us_ReportStyle() As Integer
        Get
            Return CType(Me("us_ReportStyle"),Integer)
        End Get
        Set
            Me("us_ReportStyle") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("185")>  _
    Public Property MaxPlkWidth() As Double
        Get
            Return CType(Me("MaxPlkWidth"),Double)
        End Get
        Set
            Me("MaxPlkWidth") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("True")>  _
    Public Property us_BinaryData() As Boolean
        Get
            Return CType(Me("us_BinaryData"),Boolean)
        End Get
        Set
            Me("us_BinaryData") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("*.dwf;*dwfx")>  _
    Public Property us_GraphicsExtensions() As String
        Get
            Return CType(Me("us_GraphicsExtensions"),String)
        End Get
        Set
            Me("us_GraphicsExtensions") = value
        End Set
    End Property
    
    <Global.System.Configuration.ApplicationScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("AppData\Config")>  _
    Public ReadOnly Property as_ConfigPath() As String
        Get
            Return CType(Me("as_ConfigPath"),String)
        End Get
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ss_CurrentVersion() As String
        Get
            Return CType(Me("ss_CurrentVersion"),String)
        End Get
        Set
            Me("ss_CurrentVersion") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("DRARALIO_SQLServer")>  _
    Public Property DataSource() As String
        Get
            Return CType(Me("DataSource"),String)
        End Get
        Set
            Me("DataSource") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("http://localhost/test/doctest/#/")>  _
    Public Property helpBaseUrl() As String
        Get
            Return CType(Me("helpBaseUrl"),String)
        End Get
        Set
            Me("helpBaseUrl") = value
        End Set
    End Property
    
    <Global.System.Configuration.UserScopedSettingAttribute(),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.System.Configuration.DefaultSettingValueAttribute("")>  _
    Public Property ToolStripPositions() As String
        Get
            Return CType(Me("ToolStripPositions"),String)
        End Get
        Set
            Me("ToolStripPositions") = value
        End Set
    End Property
End Class
