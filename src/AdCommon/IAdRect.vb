' Read-only COM rectangle whose four edge coordinates are Doubles, each bound to a fixed dispatch
' ID that late-bound callers resolve by number.
Option Explicit On
Option Strict On


Imports TORTERIO
Imports System.Runtime.InteropServices

Namespace Global.AdCommon
<ComImport()>
<Guid("60C40EF0-AAAE-4D82-945F-9B41F514B650")>
<TypeIdentifier()>
Public Interface IAdRect
   <DispId(1)> ReadOnly Property Left() As Double
   <DispId(2)> ReadOnly Property Bottom() As Double
   <DispId(3)> ReadOnly Property Right() As Double
   <DispId(4)> ReadOnly Property Top() As Double
End Interface

End Namespace
