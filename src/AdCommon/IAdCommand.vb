Option Explicit On
Option Strict On


Imports TORTERIO
Imports System.Runtime.InteropServices

Namespace Global.AdCommon
''' <summary>
''' A command whose enabled, toggled and visible state can be read and set.
''' </summary>
<ComImport()>
<Guid("A15A152A-3F26-4C90-BC0F-EEFCD5869652")>
<TypeIdentifier()>
Public Interface IAdCommand

  '.......................................................................................... Enabled
  ''' <summary>
  ''' Set/Get the Enabled status of the control.
  ''' </summary>
  <DispId(1)>
  Property Enabled() As Boolean

  '.......................................................................................... Toggled
  ''' <summary>
  ''' Is the command toggled?
  ''' </summary>
  <DispId(2)>
  Property Toggled() As Boolean

  '.......................................................................................... Visible
  ''' <summary>
  ''' Set/Get the Visible state of the control.
  ''' </summary>
  <DispId(4)>
  Property Visible() As Boolean

End Interface

End Namespace
