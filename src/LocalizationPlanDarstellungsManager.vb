' Holds three key strings in the "TORTERIO.PlanDarstellungsManager." scope, all in the
' Plandarstellung category: a description, a display text and a clear button.
Imports System.Resources
Public Class LocalizationPlanDarstellungsManager
    Public Const Plandarstellung__tDarstellung_Description = "TORTERIO.PlanDarstellungsManager.Plandarstellung$tDarstellung_Description"
    Public Const Plandarstellung__tDarstellung_DisplayText = "TORTERIO.PlanDarstellungsManager.Plandarstellung$tDarstellung_DisplayText"
    Public Const Plandarstellung__tTsdClearButton = "TORTERIO.PlanDarstellungsManager.Plandarstellung$tTsdClearButton"
End Class
