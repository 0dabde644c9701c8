' Part of the ViewerDoc docking window: two toolbars, a deselect-mode flag whose changes go to the
' error log, and events for opening a theme report form or a start plan.
Imports ISHDB
Imports WeifenLuo.WinFormsUI.Docking
Imports TORTERIOJoborder.Const
Imports TORTERIOJoborder
Imports TORTERIONavigation
Imports System.Xml.Serialization
Imports TORTERIO_Localization.Localization
Imports TORTERIO_Localization
Imports System.Windows.Forms.VisualStyles.VisualStyleElement

Partial Public Class ViewerDoc
    Inherits WeifenLuo.WinFormsUI.Docking.DockContent

#Region "Eigenschaften"
    Private WithEvents toolStandard As System.Windows.Forms.ToolStrip
    Private WithEvents toolNavigation As System.Windows.Forms.ToolStrip
    Private Property pDeselectMode As Boolean
        Get
            Return _pDeselectMode
        End Get
        Set(value As Boolean)
            _pDeselectMode = value
            ' Every set, even to the same value, logs the new value with the current stack trace
            ' so the caller that changed the mode can be found.
            Dim stackTrace As StackTrace = New StackTrace()
            LogHandler.LogError(GetType(ViewerDoc), "pDeselectMode set " & value.ToString() & vbCrLf & stackTrace.ToString(), New Exception("empty"))
        End Set
    End Property

#End Region

    Public Event OpenThemeReportForm As OpenThemeReportFormEventHandler

    Public Event OpenStartPlan As OpenStartPlanEventHandler

End Class
