Imports System.IO
Imports System.Xml.Linq

Namespace XMLStructure

    ''' <summary>ON/Show: the setting's layers are shown; OFF/Hide: they are switched off.</summary>
    Public Enum LayerSettingStatusEnum
        [ON] = 0
        Show = 0
        OFF = 1
        Hide = 1
    End Enum

    ''' <summary>A 2D engine layer's visibility while a layer setting is shown.</summary>
    Public Class LayerSettingELDATIAView
        Public Property Name As String
        Public Property Visible As Boolean = True
    End Class

    Public Class LayerSettingGroup
        Public Property Name As String = ""
        Public Property Description As String = ""
        Public Property IconShortText As String = ""
        Public Property IsSystem As Boolean
        Public Property Status As LayerSettingStatusEnum = LayerSettingStatusEnum.ON
        Public Property ShowIcon As Boolean
        Public Property Icon As Image

        Public ReadOnly Property Key As String
            Get
                Return Name.ToUpper()
            End Get
        End Property
    End Class

    ''' <summary>
    ''' A switch for a set of layers: DWF layers (DWFLayerNames) and 2D engine layers (RKVVLayerNames) that
    ''' are off while the setting is hidden, plus engine layer visibilities (RKVVLayerView) applied while it is
    ''' shown. DisplayScaleLower/Upper ("1:50") limit the display scales at which it counts as shown.
    ''' </summary>
    Public Class LayerSetting : Inherits LayerSettingGroup
        Public Property Group As String = ""
        Public Property DisplayScaleLower As String = ""
        Public Property DisplayScaleUpper As String = ""
        Public Property DWFLayerNames As New List(Of String)
        Public Property RKVVLayerNames As New List(Of String)
        Public Property RKVVLayerView As New List(Of LayerSettingELDATIAView)

        Public ReadOnly Property RealKey As String
            Get
                Return Name
            End Get
        End Property

        Public ReadOnly Property RealIconShortText As String
            Get
                Return If(String.IsNullOrEmpty(IconShortText), Name, IconShortText)
            End Get
        End Property

        Friend Function InScale(scale As Double) As Boolean
            Dim lower As Double = ParseScale(DisplayScaleLower), upper As Double = ParseScale(DisplayScaleUpper)
            If scale <= 0 Then Return True
            Return (lower <= 0 OrElse scale >= lower) AndAlso (upper <= 0 OrElse scale <= upper)
        End Function

        Private Shared Function ParseScale(s As String) As Double
            If String.IsNullOrWhiteSpace(s) Then Return 0
            Dim parts() As String = s.Split(":"c)
            Dim a As Double, b As Double
            If parts.Length = 2 AndAlso Double.TryParse(parts(0), a) AndAlso Double.TryParse(parts(1), b) AndAlso a <> 0 Then Return b / a
            If parts.Length = 1 AndAlso Double.TryParse(parts(0), a) Then Return a
            Return 0
        End Function
    End Class

    ''' <summary>
    ''' The layer settings of AppData\LayerSettings (LayerSettings.xml, LayerSettingGroups.xml), the
    ''' viewer's layer-setting tool strip, and applying them to the DWF layers and the 2D engine's layers.
    ''' </summary>
    Public Class LayerSettingsManager

        Public Shared Event RequestRedraw(sender As Object, e As EventArgs)

        Private Shared pFolder As String
        Private Shared pToolStrip As ToolStrip
        Private Shared pDWFLayerDoc As DWFLayerDoc
        Private Shared pToolTip As ToolTip
        Private Shared pDisplayScale As Double

        Public Shared ReadOnly Property LayerSettings As New Dictionary(Of String, LayerSetting)
        Public Shared ReadOnly Property LayerSettingGroups As New Dictionary(Of String, LayerSettingGroup)

        Public Shared ReadOnly Property LayerSettingGroupsNoneSystem As Dictionary(Of String, LayerSettingGroup)
            Get
                Return LayerSettingGroups.Where(Function(kv) Not kv.Value.IsSystem).ToDictionary(Function(kv) kv.Key, Function(kv) kv.Value)
            End Get
        End Property

        Public Shared Sub InitLayerSettings(toolStrip As ToolStrip, dwfLayerDoc As DWFLayerDoc, folder As String, toolTip As ToolTip)
            pToolStrip = toolStrip
            pDWFLayerDoc = dwfLayerDoc
            pToolTip = toolTip
            pFolder = folder
            LoadSettings()
            RefreshToolBar()
        End Sub

#Region "Load / save"
        Private Shared Function SettingsFile() As String
            Return Path.Combine(pFolder, "LayerSettings.xml")
        End Function

        Private Shared Function GroupsFile() As String
            Return Path.Combine(pFolder, "LayerSettingGroups.xml")
        End Function

        Friend Shared Sub LoadSettings()
            LayerSettings.Clear()
            LayerSettingGroups.Clear()
            If pFolder Is Nothing Then Return
            If File.Exists(GroupsFile) Then
                For Each el As XElement In XDocument.Load(GroupsFile).Root.Elements("Group")
                    Dim g As New LayerSettingGroup
                    ReadCommon(g, el)
                    LayerSettingGroups(g.Key) = g
                Next
            End If
            If File.Exists(SettingsFile) Then
                For Each el As XElement In XDocument.Load(SettingsFile).Root.Elements("LayerSetting")
                    Dim s As New LayerSetting With {.Group = If(CStr(el.Attribute("Group")), ""),
                        .DisplayScaleLower = If(CStr(el.Attribute("DisplayScaleLower")), ""), .DisplayScaleUpper = If(CStr(el.Attribute("DisplayScaleUpper")), "")}
                    ReadCommon(s, el)
                    s.DWFLayerNames.AddRange(el.Elements("DWFLayer").Select(Function(x) CStr(x.Attribute("Name"))))
                    s.RKVVLayerNames.AddRange(el.Elements("Layer").Select(Function(x) CStr(x.Attribute("Name"))))
                    s.RKVVLayerView.AddRange(el.Elements("LayerView").Select(Function(x) New LayerSettingELDATIAView With {.Name = CStr(x.Attribute("Name")), .Visible = CBool(x.Attribute("Visible"))}))
                    LayerSettings(s.Key) = s
                Next
            End If
        End Sub

        Private Shared Sub ReadCommon(g As LayerSettingGroup, el As XElement)
            g.Name = CStr(el.Attribute("Name"))
            g.Description = If(CStr(el.Attribute("Description")), "")
            g.IconShortText = If(CStr(el.Attribute("IconShortText")), "")
            g.IsSystem = CBool(If(CStr(el.Attribute("IsSystem")), "False"))
            g.ShowIcon = CBool(If(CStr(el.Attribute("ShowIcon")), "False"))
            g.Status = If(CStr(el.Attribute("Status")) = "OFF", LayerSettingStatusEnum.OFF, LayerSettingStatusEnum.ON)
            Dim icon As String = CStr(el.Attribute("Icon"))
            If Not String.IsNullOrEmpty(icon) Then g.Icon = Image.FromStream(New MemoryStream(Convert.FromBase64String(icon)))
        End Sub

        Private Shared Function WriteCommon(name As String, g As LayerSettingGroup) As XElement
            Dim el As New XElement(name, New XAttribute("Name", g.Name), New XAttribute("Description", If(g.Description, "")),
                                   New XAttribute("IconShortText", If(g.IconShortText, "")), New XAttribute("IsSystem", g.IsSystem),
                                   New XAttribute("ShowIcon", g.ShowIcon), New XAttribute("Status", If(g.Status = LayerSettingStatusEnum.OFF, "OFF", "ON")))
            If g.Icon IsNot Nothing Then
                Using ms As New MemoryStream
                    Call New Bitmap(g.Icon).Save(ms, Imaging.ImageFormat.Png)
                    el.Add(New XAttribute("Icon", Convert.ToBase64String(ms.ToArray())))
                End Using
            End If
            Return el
        End Function

        Public Shared Sub SaveSettings()
            Dim root As New XElement("LayerSettings")
            For Each s As LayerSetting In LayerSettings.Values
                Dim el As XElement = WriteCommon("LayerSetting", s)
                el.Add(New XAttribute("Group", If(s.Group, "")), New XAttribute("DisplayScaleLower", If(s.DisplayScaleLower, "")), New XAttribute("DisplayScaleUpper", If(s.DisplayScaleUpper, "")))
                el.Add(s.DWFLayerNames.Select(Function(n) New XElement("DWFLayer", New XAttribute("Name", n))))
                el.Add(s.RKVVLayerNames.Select(Function(n) New XElement("Layer", New XAttribute("Name", n))))
                el.Add(s.RKVVLayerView.Select(Function(v) New XElement("LayerView", New XAttribute("Name", If(v.Name, "")), New XAttribute("Visible", v.Visible))))
                root.Add(el)
            Next
            Directory.CreateDirectory(pFolder)
            Call New XDocument(root).Save(SettingsFile)
        End Sub

        Public Shared Sub SaveSettingGroups()
            Dim root As New XElement("LayerSettingGroups", LayerSettingGroups.Values.Select(Function(g) WriteCommon("Group", g)))
            Directory.CreateDirectory(pFolder)
            Call New XDocument(root).Save(GroupsFile)
        End Sub
#End Region

#Region "Edit"
        Public Shared Function AddSetting(name As String) As LayerSetting
            If String.IsNullOrEmpty(name) OrElse LayerSettings.ContainsKey(name.ToUpper()) Then Return Nothing
            Dim s As New LayerSetting With {.Name = name}
            LayerSettings.Add(s.Key, s)
            Return s
        End Function

        Public Shared Function AddSettingGroup(name As String) As LayerSettingGroup
            If String.IsNullOrEmpty(name) OrElse LayerSettingGroups.ContainsKey(name.ToUpper()) Then Return Nothing
            Dim g As New LayerSettingGroup With {.Name = name}
            LayerSettingGroups.Add(g.Key, g)
            Return g
        End Function

        Public Shared Sub RemoveSetting(setting As LayerSetting)
            If setting IsNot Nothing Then LayerSettings.Remove(setting.Key)
        End Sub

        Public Shared Sub RemoveSettingGroup(group As LayerSettingGroup)
            If group Is Nothing Then Return
            LayerSettingGroups.Remove(group.Key)
            For Each s As LayerSetting In LayerSettings.Values
                If String.Equals(s.Group, group.Name, StringComparison.OrdinalIgnoreCase) Then s.Group = ""
            Next
        End Sub

        Public Shared Sub RenameSetting(oldName As String, newName As String)
            Dim s As LayerSetting = Nothing
            If Not LayerSettings.TryGetValue(oldName.ToUpper(), s) OrElse (newName.ToUpper() <> oldName.ToUpper() AndAlso LayerSettings.ContainsKey(newName.ToUpper())) Then Return
            LayerSettings.Remove(s.Key)
            s.Name = newName
            LayerSettings(s.Key) = s
        End Sub

        Public Shared Sub RenameSettingGroup(oldName As String, newName As String)
            Dim g As LayerSettingGroup = Nothing
            If Not LayerSettingGroups.TryGetValue(oldName.ToUpper(), g) OrElse (newName.ToUpper() <> oldName.ToUpper() AndAlso LayerSettingGroups.ContainsKey(newName.ToUpper())) Then Return
            LayerSettingGroups.Remove(g.Key)
            g.Name = newName
            LayerSettingGroups(g.Key) = g
            For Each s As LayerSetting In LayerSettings.Values
                If String.Equals(s.Group, oldName, StringComparison.OrdinalIgnoreCase) Then s.Group = newName
            Next
        End Sub
#End Region

#Region "Apply"
        Public Shared Sub DisplayScaleChanged(scale As Double)
            Dim before = LayerSettings.Values.Where(Function(s) s.InScale(pDisplayScale)).ToList()
            pDisplayScale = scale
            If Not before.SequenceEqual(LayerSettings.Values.Where(Function(s) s.InScale(pDisplayScale))) Then ApplyLayerSettings(False)
        End Sub

        ''' <summary>Switches the layers of every setting by its Status (and display scale range); updateToolBar re-syncs the buttons.</summary>
        Public Shared Sub ApplyLayerSettings(updateToolBar As Boolean)
            Dim graphDoc = XMLDocument.XMLDoc.CurrentXMLDoc?.GraphDoc
            Dim ordered = LayerSettings.Values.OrderBy(Function(s) If(IsShown(s), 0, 1)).ToList()
            For Each s As LayerSetting In ordered
                Dim shown As Boolean = IsShown(s)
                For Each n As String In s.DWFLayerNames
                    pDWFLayerDoc?.SetLayerVisible(n, shown)
                Next
                If graphDoc?.LayerManager Is Nothing Then Continue For
                For Each n As String In s.RKVVLayerNames
                    SetEngineLayerVisible(graphDoc.LayerManager, n, shown)
                Next
                If shown Then
                    For Each v As LayerSettingELDATIAView In s.RKVVLayerView
                        SetEngineLayerVisible(graphDoc.LayerManager, v.Name, v.Visible)
                    Next
                End If
            Next
            If updateToolBar Then RefreshToolBar()
            RaiseEvent RequestRedraw(Nothing, EventArgs.Empty)
        End Sub

        Private Shared Function IsShown(s As LayerSetting) As Boolean
            Return s.Status = LayerSettingStatusEnum.Show AndAlso s.InScale(pDisplayScale)
        End Function

        Private Shared Sub SetEngineLayerVisible(lm As TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayerManager, name As String, visible As Boolean)
            Dim layer = TryCast(lm.GetLayer(name), TORTERIO2DEngine.TORTERIOLayers.TORTERIOLayer)
            If layer IsNot Nothing Then layer.Frozen = Not visible
        End Sub

        ''' <summary>One button per non-system setting (grouped settings in a drop-down per group); a click toggles it.</summary>
        Public Shared Sub RefreshToolBar()
            If pToolStrip Is Nothing Then Return
            pToolStrip.Items.Clear()
            For Each g As LayerSettingGroup In LayerSettingGroups.Values.Where(Function(x) Not x.IsSystem)
                Dim members = LayerSettings.Values.Where(Function(s) Not s.IsSystem AndAlso String.Equals(s.Group, g.Name, StringComparison.OrdinalIgnoreCase)).ToList()
                If members.Count = 0 Then Continue For
                Dim dd As New ToolStripSplitButton With {.Tag = g}
                Decorate(dd, g, g.Status = LayerSettingStatusEnum.Show)
                AddHandler dd.ButtonClick, AddressOf GroupClick
                For Each s In members
                    Dim mi As New ToolStripMenuItem(s.RealIconShortText) With {.Tag = s, .Checked = s.Status = LayerSettingStatusEnum.Show, .ToolTipText = s.Description}
                    If s.ShowIcon Then mi.Image = s.Icon
                    AddHandler mi.Click, AddressOf SettingClick
                    dd.DropDownItems.Add(mi)
                Next
                pToolStrip.Items.Add(dd)
            Next
            For Each s As LayerSetting In LayerSettings.Values.Where(Function(x) Not x.IsSystem AndAlso (x.Group = "" OrElse Not LayerSettingGroups.ContainsKey(x.Group.ToUpper())))
                Dim b As New ToolStripButton With {.Tag = s, .Checked = s.Status = LayerSettingStatusEnum.Show}
                Decorate(b, s, b.Checked)
                AddHandler b.Click, AddressOf SettingClick
                pToolStrip.Items.Add(b)
            Next
            pToolStrip.Visible = pToolStrip.Items.Count > 0
        End Sub

        Private Shared Sub Decorate(item As ToolStripItem, g As LayerSettingGroup, shown As Boolean)
            item.Text = If(String.IsNullOrEmpty(g.IconShortText), g.Name, g.IconShortText)
            item.ToolTipText = g.Description
            If g.ShowIcon AndAlso g.Icon IsNot Nothing Then
                item.Image = g.Icon
                item.DisplayStyle = ToolStripItemDisplayStyle.Image
            Else
                item.DisplayStyle = ToolStripItemDisplayStyle.Text
            End If
            item.Font = New Font(item.Font, If(shown, FontStyle.Bold, FontStyle.Regular))
        End Sub

        Private Shared Sub SettingClick(sender As Object, e As EventArgs)
            Dim s As LayerSetting = CType(CType(sender, ToolStripItem).Tag, LayerSetting)
            s.Status = If(s.Status = LayerSettingStatusEnum.Show, LayerSettingStatusEnum.Hide, LayerSettingStatusEnum.Show)
            ApplyLayerSettings(True)
        End Sub

        Private Shared Sub GroupClick(sender As Object, e As EventArgs)
            Dim g As LayerSettingGroup = CType(CType(sender, ToolStripItem).Tag, LayerSettingGroup)
            g.Status = If(g.Status = LayerSettingStatusEnum.Show, LayerSettingStatusEnum.Hide, LayerSettingStatusEnum.Show)
            For Each s As LayerSetting In LayerSettings.Values
                If String.Equals(s.Group, g.Name, StringComparison.OrdinalIgnoreCase) Then s.Status = g.Status
            Next
            ApplyLayerSettings(True)
        End Sub
#End Region
    End Class

End Namespace
