Imports TORTERIO.XMLStructure
Imports TORTERIO.XMLStructure.XMLDocument

Namespace PlugInLib

    ''' <summary>An open theme report window, kept in PlugInManager.ThemeReports.</summary>
    Public Interface IThemeReport
        Event ThemeReportValueChanged(sender As Object, e As ThemeReportValueChangedEventArgs)
        Event PropertiesValueChanged(sender As Object, e As ThemeReportPropertiesValueChangedEventArgs)
        Property PlugInManager As PlugInManager
        Property ElementDataProviders As Dictionary(Of String, IElementsDataProvider)
        Property DataSource As Object
        Property IsReadOnly As Boolean
        Property StartSel As Object
        Sub DrawingChanged(doc As XMLDoc)
        Sub SelectionChanged()
        Sub OnThemeReportValueChanged(sender As Object, e As ThemeReportValueChangedEventArgs)
        Sub OnPropertiesValueChanged(sender As Object, e As ThemeReportPropertiesValueChangedEventArgs)
    End Interface

    ''' <summary>
    ''' The open reports. Adding one hands it the manager and the data providers; a value changed
    ''' in one report is passed on to the others and raised as PlugInManager.ThemeReportValueChanged.
    ''' </summary>
    Public Class ThemeReportCollection
        Inherits ObjectModel.Collection(Of IThemeReport)

        Private ReadOnly m_Manager As PlugInManager

        Public Sub New(manager As PlugInManager)
            m_Manager = manager
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As IThemeReport)
            MyBase.InsertItem(index, item)
            item.PlugInManager = m_Manager
            item.ElementDataProviders = m_Manager.ElementsDataProviders
            AddHandler item.ThemeReportValueChanged, AddressOf OnValueChanged
            AddHandler item.PropertiesValueChanged, AddressOf OnPropertiesChanged
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            RemoveHandler Me(index).ThemeReportValueChanged, AddressOf OnValueChanged
            RemoveHandler Me(index).PropertiesValueChanged, AddressOf OnPropertiesChanged
            MyBase.RemoveItem(index)
        End Sub

        Private Sub OnValueChanged(sender As Object, e As ThemeReportValueChangedEventArgs)
            For Each r In Me.ToList()
                If r IsNot sender Then r.OnThemeReportValueChanged(sender, e)
            Next
            m_Manager.OnThemeReportValueChanged(sender, e)
        End Sub

        Private Sub OnPropertiesChanged(sender As Object, e As ThemeReportPropertiesValueChangedEventArgs)
            For Each r In Me.ToList()
                If r IsNot sender Then r.OnPropertiesValueChanged(sender, e)
            Next
        End Sub
    End Class

End Namespace
