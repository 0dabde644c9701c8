Imports System.IO
Imports TORTERIO.XMLStructure
Imports WeifenLuo.WinFormsUI.Docking

Partial Public Class FMainMDI

    Private pXMLDocWithEvents As XMLDoc

    ''' <summary>
    ''' Opens a plan in the graphics window; its XML data follows in EndLoadDrawingHanlder.
    ''' </summary>
    Private Sub OpenDrawing(ByVal Path As String, ByVal Add2BackNav As Boolean)
        ViewerDocWnd.OpenDrawing(Path, Add2BackNav)
    End Sub

    ''' <summary>
    ''' After the viewer loaded a plan: its XML data file (plan path with us_XMLDataExt) becomes
    ''' the current document, so the viewer can start the 2D engine on it. The project's start
    ''' plan uses the document loaded with the project. The layer windows then show its layers
    ''' and DWF layers.
    ''' </summary>
    Private Sub EndLoadDrawingHanlder()
        Dim dwfPath As String = ViewerDocWnd.DWFPath
        If XMLDoc.MainXMLDoc IsNot Nothing AndAlso XMLProject.ActiveProject IsNot Nothing AndAlso String.Equals(dwfPath, XMLProject.ActiveProject.RootDWF, StringComparison.OrdinalIgnoreCase) Then
            XMLDoc.CurrentXMLDoc = XMLDoc.MainXMLDoc
        Else
            XMLDoc.CurrentXMLDoc = LoadXMLData(Path.ChangeExtension(dwfPath, My.Settings.us_XMLDataExt))
        End If
        If XMLDoc.CurrentXMLDoc IsNot pXMLDocWithEvents Then
            InitializeXMLDocEvents()
            pXMLDocWithEvents = XMLDoc.CurrentXMLDoc
        End If
        Initialze2DEngineEvents()
        SelectionChanged(Me, New UICuesEventArgs(UICues.None))
        PropertyDocWnd.DrawingChanged()
        LayerDocWnd.LoadLayers()
        If pTermineDocWnd IsNot Nothing Then pTermineDocWnd.LoadTermine()
        DWFLayerDocWnd.FillDWFLayerList(ViewerDocWnd.DWFLayers)
        LayerSettingsManager.ApplyLayerSettings(False)
        If PlugInDocWnd.PManager IsNot Nothing Then PlugInDocWnd.DrawingChanged()
    End Sub

    ''' <summary>
    ''' The XML data file at xmlFilePath in the storage variant the settings name, or a new empty
    ''' document that saves there.
    ''' </summary>
    Private Shared Function LoadXMLData(ByVal xmlFilePath As String) As XMLDoc
        Dim doc As XMLDoc = XMLDoc.LoadFromXML(xmlFilePath, My.Settings.us_CompressXML, False, My.Settings.us_BinaryData)
        If doc Is Nothing Then doc = New XMLDoc
        doc.Compress = My.Settings.us_CompressXML
        doc.Binary = My.Settings.us_BinaryData
        doc.XMLPath = xmlFilePath
        Return doc
    End Function

    Private Sub tsbSaveXMLDoc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveXMLDoc.Click
        Try
            If XMLDoc.CurrentXMLDoc IsNot Nothing Then XMLDoc.CurrentXMLDoc.Save()
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$tsbSaveXMLDoc_Click"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
        End Try
    End Sub

    Private Sub mnuLoadMapAustria_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuLoadMapAustria.Click
        CheckXMLDocChanged()
        OpenDrawing(Path.Combine(Application.StartupPath, My.Settings.us_MapAustria), True)
    End Sub

    ''' <summary>
    ''' Opens a theme report window on the current document, optionally with only the selected
    ''' elements.
    ''' </summary>
    Private Function OpenThemeReportForm(ByVal OnlySelected As Object) As FMultiThemeReport
        Dim report As New FMultiThemeReport()
        report.CurrentXMLDoc = XMLDoc.CurrentXMLDoc
        report.ShowOnlySelected = CBool(OnlySelected)
        pThemeReportWnds.Add(report)
        report.Show(dockpanMain, DockState.Document)
        Return report
    End Function

    Private Sub OnOpenThemeReport(ByVal sender As Object, ByVal e As OpenThemeReportEventArgs)
        Dim report As FMultiThemeReport = OpenThemeReportForm(e.ShowSelected)
        For Each item As Object In report.cmbTables.Items
            If TypeOf item Is KeyValuePair(Of String, DataTable) AndAlso DirectCast(item, KeyValuePair(Of String, DataTable)).Key = e.ThemeName Then
                report.cmbTables.SelectedItem = item
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies the selected node's theme fields to the clipboard as "name&lt;Tab&gt;value" lines,
    ''' the form PastProperties reads back. Without allProperties only fields with a value go.
    ''' </summary>
    Private Sub CopyProperties(ByVal allProperties As Boolean)
        Try
            If pSelectedGraphNode Is Nothing OrElse pSelectedGraphNode.Theme Is Nothing Then Return
            Dim lines As New List(Of String)
            For Each field As DataRow In pSelectedGraphNode.Theme.FieldTable.Rows
                Dim name As String = CStr(field.Item(TORTERIOTheme.ThemeFieldCols.Name))
                Dim value As Object = Nothing
                pSelectedGraphNode.ThemeFieldValColl.TryGetValue(name, value)
                Dim text As String = If(value Is Nothing, "", value.ToString())
                If allProperties OrElse text.Length > 0 Then lines.Add(name & ControlChars.Tab & text)
            Next
            TORTERIO.Utilites.Clipboard.SetText(String.Join(vbCrLf, lines))
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$CopyProperties"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$ERROR_TITLE_1"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save the current XML data when it differs from what was loaded or saved.
    ''' </summary>
    Private Sub CheckXMLDocChanged()
        Try
            If XMLDoc.CurrentXMLDoc IsNot Nothing AndAlso XMLDoc.CurrentXMLDoc.Changed Then
                If MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$CheckXMLDocChanged"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$CheckXMLDocChanged_TITLE")) = MsgBoxResult.Yes Then
                    XMLDoc.CurrentXMLDoc.Save()
                End If
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$CheckXMLDocChanged"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$CheckXMLDocChanged_TITLE"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Offers to save the project list to AppData\Projects\Projects.xml when it changed.
    ''' </summary>
    Private Sub CheckProjectChanged()
        Try
            If XMLProject.Changed AndAlso MsgBox(Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$CheckProjectChanged"), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$CheckProjectChanged_TITLE")) = MsgBoxResult.Yes Then
                XMLProject.SaveProjects(Path.Combine(PlugInManager.AppDataPath, "Projects", "Projects.xml"))
            End If
        Catch ex As Exception
            LogHandler.ShowError(GetType(FMainMDI), Localization.ResourceManager.Instance.GetResource("TORTERIO.FMainMDI.MessageTextError$CheckProjectChanged"), Localization.ResourceManager.Instance.GetResource("TORTERIO.Common.MessageTextError$CheckProjectChanged_TITLE"), ex)
        End Try
    End Sub

    ''' <summary>
    ''' Binds the log mail's CreateObject line. Mono has no COM class registry ("Cannot create ActiveX component"), so a
    ''' ProgId it cannot create is looked for as a loaded class marked with that ProgId.
    ''' </summary>
    Private Shared Function CreateObject(ByVal progId As String) As Object
        Try
            Return Interaction.CreateObject(progId)
        Catch ex As Exception
            For Each asm In AppDomain.CurrentDomain.GetAssemblies().Where(Function(a) Not a.IsDynamic)
                Dim t As Type = Nothing
                Try
                    t = asm.GetExportedTypes().FirstOrDefault(Function(x) x.GetCustomAttributes(GetType(Runtime.InteropServices.ProgIdAttribute), False).Cast(Of Runtime.InteropServices.ProgIdAttribute)().Any(Function(a) a.Value = progId))
                Catch
                End Try
                If t IsNot Nothing Then Return Activator.CreateInstance(t)
            Next
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Node values are read-only for users whose "SecurityLevel" group level is above 500 (a
    ''' lower level means more rights; 9999, no policy, counts as 500 as for plan displays).
    ''' </summary>
    Private Sub OnApplyRightsOnNodeValues(ByVal sender As Object, ByVal e As XMLStructure.XMLDocument.GraphNodeValuesEventArgs)
        Dim values As TORTERIOTypeDescriptor = TryCast(e.Values, TORTERIOTypeDescriptor)
        If values Is Nothing OrElse PlugInManager.Instance?.SecurityProvider Is Nothing Then Return
        Dim level As Integer = PlugInManager.Instance.SecurityProvider.GetInheritedSecPolicy("SecurityLevel").GroupLevel
        If level <= 500 OrElse level = 9999 Then Return
        For Each prop As ComponentModel.PropertyDescriptor In values.GetProperties().Cast(Of ComponentModel.PropertyDescriptor)().ToList()
            values.AddProperty(prop.Name, prop.DisplayName, prop.PropertyType, prop.Description, prop.GetValue(values), prop.Category, prop.GetEditor(GetType(Drawing.Design.UITypeEditor)), Not prop.IsBrowsable, True)
        Next
    End Sub

End Class
