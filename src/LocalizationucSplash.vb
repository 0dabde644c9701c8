Imports System.Resources
''' <summary>
''' These keys use the "Forms." scope rather than "TORTERIO." like the other key classes.
''' </summary>
Public Class LocalizationucSplash
    Public Const TextBlock__NewsModuleText1 = "Forms.ucSplash.TextBlock$NewsModuleText1"
    Public Const TextBlock__NewsModuleText2 = "Forms.ucSplash.TextBlock$NewsModuleText2"
    Public Const TextBlock__NewsModuleText3 = "Forms.ucSplash.TextBlock$NewsModuleText3"
    Public Const TextBlock__NewsModuleTitle = "Forms.ucSplash.TextBlock$NewsModuleTitle"
End Class
