Imports System.Reflection

' Gelesen über My.Application.Info: Splash (Version, Copyright), Info-Fenster und Registrierung
' (Version), Statusleiste (Description).
<Assembly: AssemblyDescription("1.0.0")>
<Assembly: AssemblyCopyright("Copyright © 2005 Example Software Ltd.")>
<Assembly: AssemblyVersion("1.0.0.0")>
