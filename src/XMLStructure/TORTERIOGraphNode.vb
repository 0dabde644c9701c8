Imports System.ComponentModel
Imports System.IO
Imports TORTERIO.TORTERIO2DEngine.TORTERIOGraphObjects

Namespace XMLStructure

    ''' <summary>
    ''' The data attached to one graph element (ISHGBase.AttachedObjects): its theme and theme field values,
    ''' file links, an auto-link folder and appointments.
    ''' </summary>
    <Serializable>
    Public Class TORTERIOGraphNode

        <NonSerialized> Friend Doc As XMLDocument.XMLDoc
        <NonSerialized> Private pGElement As ISHGBase
        <NonSerialized> Private pPropertyValueChanged As EventHandler
        <NonSerialized> Private pThemePropChanged As EventHandler
        Private pThemeStr As String = ""
        Private ReadOnly pValues As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Private ReadOnly pLinks As New List(Of TORTERIOFileLink)
        Private ReadOnly pAutoLinks As New Dictionary(Of String, TORTERIOFileLink)(StringComparer.OrdinalIgnoreCase)
        Private pAutoLinkDir As String = ""
        Private pTermine As Collection

        <Browsable(False)>
        Public Property GElement As ISHGBase
            Get
                Return pGElement
            End Get
            Set(value As ISHGBase)
                pGElement = value
            End Set
        End Property

        <Browsable(False)> Public Property PropertyValueChangedHandler As EventHandler
            Get
                Return pPropertyValueChanged
            End Get
            Set(value As EventHandler)
                pPropertyValueChanged = value
            End Set
        End Property

        <Browsable(False)> Public Property ThemePropChangedHandler As EventHandler
            Get
                Return pThemePropChanged
            End Get
            Set(value As EventHandler)
                pThemePropChanged = value
            End Set
        End Property

        Private ReadOnly Property OwnerDoc As XMLDocument.XMLDoc
            Get
                Return If(Doc, XMLDocument.XMLDoc.CurrentXMLDoc)
            End Get
        End Property

        ''' <summary>The theme's name; choosing one in the property grid gives the node that theme's fields.</summary>
        <Category("Element"), DisplayName("Thema"), TypeConverter(GetType(ThemeNameConverter))>
        Public Property ThemeStr As String
            Get
                Return pThemeStr
            End Get
            Set(value As String)
                If value Is Nothing Then value = ""
                If value = pThemeStr Then Return
                pThemeStr = value
                pThemePropChanged?.Invoke(Me, EventArgs.Empty)
                pPropertyValueChanged?.Invoke(Me, EventArgs.Empty)
            End Set
        End Property

        ''' <summary>The node's theme: from its own document, else from the main document.</summary>
        <Browsable(False)>
        Public ReadOnly Property Theme As TORTERIOTheme
            Get
                If pThemeStr = "" Then Return Nothing
                For Each d As XMLDocument.XMLDoc In {OwnerDoc, XMLDocument.XMLDoc.MainXMLDoc}
                    If d?.Themes IsNot Nothing AndAlso d.Themes.ContainsKey(pThemeStr) Then Return DirectCast(d.Themes(pThemeStr), TORTERIOTheme)
                Next
                Return Nothing
            End Get
        End Property

        ''' <summary>Field name -> value (case-insensitive).</summary>
        <Browsable(False)>
        Public ReadOnly Property ThemeFieldValColl As Dictionary(Of String, Object)
            Get
                Return pValues
            End Get
        End Property

        ''' <summary>The theme fields with this node's values, for the property grid; shown from a copy (showing them changes no data), edits are written into ThemeFieldValColl.</summary>
        <Browsable(False)>
        Public ReadOnly Property ThemeFieldValues As TORTERIOTypeDescriptor
            Get
                Dim td As New TORTERIOTypeDescriptor(New Dictionary(Of String, Object)(pValues, StringComparer.OrdinalIgnoreCase)) With {.CallerClass = Me, .ChangeValueAutomatic = False}
                AddThemeFields(td, "Themenfelder", TORTERIOTheme.CurrentCategory)
                AddHandler td.PropertyValueChanged, AddressOf OnValueChanged
                OwnerDoc?.OnApplyRightsOnNodeValues(td, pGElement)
                Return td
            End Get
        End Property

        ''' <summary>The theme fields plus the graphic element's name, layer and theme, for reports.</summary>
        <Browsable(False)>
        Public ReadOnly Property ThemeFieldValuesReport As TORTERIOTypeDescriptor
            Get
                Dim td As New TORTERIOTypeDescriptor(New Dictionary(Of String, Object)(pValues, StringComparer.OrdinalIgnoreCase)) With {.CallerClass = Me}
                AddThemeFields(td, "Themenfelder", Nothing)
                td.AddProperty("_Element", "Element", GetType(String), "", pGElement?.Name, "Grafikelement", False, True)
                td.AddProperty("_Ebene", "Ebene", GetType(String), "", pGElement?.LayerName, "Grafikelement", False, True)
                td.AddProperty("_Thema", "Thema", GetType(String), "", pThemeStr, "Grafikelement", False, True)
                Return td
            End Get
        End Property

        ''' <summary>Adds the theme's fields; with a category name of the theme (not "keine") only that category's fields.</summary>
        Private Sub AddThemeFields(td As TORTERIOTypeDescriptor, category As String, onlyCategory As String)
            Dim th As TORTERIOTheme = Theme
            If th Is Nothing Then Return
            Dim cat = TryCast(If(String.IsNullOrEmpty(onlyCategory), Nothing, th.Categories(onlyCategory)), TORTERIOCategory)
            For Each r As DataRow In th.FieldTable.Rows
                Dim name As String = CStr(r(TORTERIOTheme.ThemeFieldCols.Name))
                If cat IsNot Nothing AndAlso cat.ReleatedFields(name) Is Nothing Then Continue For
                Dim typeInt As String = r(TORTERIOTheme.ThemeFieldCols.TypeInt).ToString()
                Dim t As Type = TORTERIOTheme.GetTypeFromThemeType(typeInt)
                Dim editor As Object = Nothing
                If t Is GetType(Boolean) Then editor = New TypeConverters.BooleanConverter
                If typeInt = CInt(TORTERIOTheme.ThemeFieldDataTyp.SuggestionField).ToString() Then editor = r(TORTERIOTheme.ThemeFieldCols.StdValue).ToString().Split(";"c)
                Dim ro As Boolean = Not IsDBNull(r(TORTERIOTheme.ThemeFieldCols.ReadOnlyF)) AndAlso CBool(r(TORTERIOTheme.ThemeFieldCols.ReadOnlyF))
                Dim v As Object = Nothing
                If Not pValues.TryGetValue(name, v) Then v = Nothing
                td.AddProperty(name, name, t, r(TORTERIOTheme.ThemeFieldCols.Description).ToString(), ToFieldType(v, t), category, editor, False, ro)
            Next
        End Sub

        Private Shared Function ToFieldType(v As Object, t As Type) As Object
            If v Is Nothing OrElse t Is GetType(String) OrElse v.GetType() Is t Then Return v
            Try
                Return Convert.ChangeType(v, t, Globalization.CultureInfo.InvariantCulture)
            Catch ex As Exception
                Return v
            End Try
        End Function

        Private Sub OnValueChanged(sender As Object, e As PropertyChangedEventArgs)
            pValues(e.PropertyName) = DirectCast(sender, TORTERIOTypeDescriptor.cTORTERIOProperty).GetValue(Nothing)
            pPropertyValueChanged?.Invoke(Me, EventArgs.Empty)
            OwnerDoc?.OnUpdateElementProperties(pGElement, pValues)
        End Sub

#Region "File links and appointments"
        ''' <summary>The node's links followed by one link per file in AutoLinkDir (the same object for a file on every read).</summary>
        <Browsable(False)>
        Public ReadOnly Property FileLinks As List(Of TORTERIOFileLink)
            Get
                Dim all As New List(Of TORTERIOFileLink)(pLinks)
                If pAutoLinkDir <> "" AndAlso Directory.Exists(pAutoLinkDir) Then
                    For Each f As String In Directory.GetFiles(pAutoLinkDir)
                        If all.Any(Function(l) String.Equals(l.Link, f, StringComparison.OrdinalIgnoreCase)) Then Continue For
                        If Not pAutoLinks.ContainsKey(f) Then pAutoLinks(f) = New TORTERIOFileLink With {.Link = f, .IsAutoLink = True}
                        all.Add(pAutoLinks(f))
                    Next
                End If
                Return all
            End Get
        End Property

        <Category("Element"), DisplayName("AutoLink Verzeichnis")>
        Public Property AutoLinkDir As String
            Get
                Return pAutoLinkDir
            End Get
            Set(value As String)
                pAutoLinkDir = If(value, "")
            End Set
        End Property

        Public Function GetFileLinkP(link As String) As TORTERIOFileLink
            Return FileLinks.FirstOrDefault(Function(l) String.Equals(l.Link, link, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Sub AddFileLink(link As TORTERIOFileLink)
            link.IsAutoLink = False
            pLinks.Add(link)
        End Sub

        Public Sub RemoveFileLink(link As TORTERIOFileLink)
            pLinks.Remove(link)
        End Sub

        ''' <summary>Appointments (TORTERIOTermin) keyed by name.</summary>
        <Browsable(False)>
        Public Property Termine As Collection
            Get
                Return pTermine
            End Get
            Set(value As Collection)
                pTermine = value
            End Set
        End Property
#End Region

        ''' <summary>Offers the theme names of the open documents in the property grid.</summary>
        Private Class ThemeNameConverter : Inherits StringConverter
            Public Overrides Function GetStandardValuesSupported(context As ITypeDescriptorContext) As Boolean
                Return True
            End Function
            Public Overrides Function GetStandardValues(context As ITypeDescriptorContext) As StandardValuesCollection
                Dim names As New List(Of String) From {""}
                For Each d As XMLDocument.XMLDoc In {XMLDocument.XMLDoc.MainXMLDoc, XMLDocument.XMLDoc.CurrentXMLDoc}
                    If d?.Themes Is Nothing Then Continue For
                    For Each t As TORTERIOTheme In d.Themes
                        If Not names.Contains(t.ThemeName) Then names.Add(t.ThemeName)
                    Next
                Next
                Return New StandardValuesCollection(names)
            End Function
        End Class
    End Class

    ''' <summary>A link from a graph node to a file or URL.</summary>
    <Serializable>
    Public Class TORTERIOFileLink
        Private Shared ReadOnly PreviewExtensions As String() = {"pdf", "htm", "html", "txt", "jpg", "jpeg", "png", "bmp", "gif"}

        Public Property Link As String = ""
        Public Property Name As String = ""
        Public Property Comment As String = ""
        Public Property IsForwardLink As Boolean = True
        Public Property Termine As Collection
        Friend Property IsAutoLink As Boolean

        Public ReadOnly Property FileName As String
            Get
                Return If(IsUrl, Link, Path.GetFileName(Link))
            End Get
        End Property

        Public ReadOnly Property FileNameExtLess As String
            Get
                Return If(IsUrl, Link, Path.GetFileNameWithoutExtension(Link))
            End Get
        End Property

        ''' <summary>Lower-case extension without the dot, e.g. "pdf".</summary>
        Public ReadOnly Property FileExtension As String
            Get
                If IsUrl Then Return "url"
                Return Path.GetExtension(Link).TrimStart("."c).ToLowerInvariant()
            End Get
        End Property

        Private ReadOnly Property IsUrl As Boolean
            Get
                Return Link.Contains("://")
            End Get
        End Property

        Public ReadOnly Property IsValid As Boolean
            Get
                Return IsUrl OrElse File.Exists(Link) OrElse Directory.Exists(Link)
            End Get
        End Property

        ''' <summary>Whether the links window shows a preview of this document.</summary>
        Public ReadOnly Property OpenPreview As Boolean
            Get
                Return IsValid AndAlso PreviewExtensions.Contains(FileExtension)
            End Get
        End Property

        Public Sub OpenLink()
            If Not IsValid Then
                LogHandler.ShowError(GetType(TORTERIOFileLink), "Die Datei '" & Link & "' wurde nicht gefunden.")
                Return
            End If
            Try
                Process.Start(New ProcessStartInfo(Link) With {.UseShellExecute = True})
            Catch ex As Exception When TypeOf ex Is ComponentModel.Win32Exception OrElse TypeOf ex Is IO.FileNotFoundException
                LogHandler.ShowError(GetType(TORTERIOFileLink), "Die Datei '" & Link & "' konnte nicht geöffnet werden.", ex)
            End Try
        End Sub

        Public Overrides Function ToString() As String
            Return If(Name <> "", Name, FileName)
        End Function
    End Class

End Namespace
