Option Explicit On
Option Strict On


Imports TORTERIO
Imports System.Runtime.InteropServices

Namespace Global.AdCommon
''' <summary>
''' Collection of the viewer's object model. Items can be read by index or key,
''' their names can be read by index, and the collection can be enumerated.
''' This is for OLE2 and scripting compatibility.
''' </summary>
<ComImport()>
<Guid("5375AF9C-C1A8-4D50-83C8-83CB4A0113BA")>
<TypeIdentifier()>
Public Interface IAdCollection
   Inherits System.Collections.IEnumerable

   ''' <summary>
   ''' DispId 0 makes Item the default member, so COM and script clients can write coll(key) or
   ''' coll(index).
   ''' </summary>
   <DispId(0)>
   ReadOnly Default Property Item(<[In]> <MarshalAs(UnmanagedType.Struct)> vIndex As Object) As <MarshalAs(UnmanagedType.Struct)> Object

   ''' <summary>
   ''' Returns just the Name of the stored item instead of returning the stored item itself.
   ''' </summary>   
   <DispId(2)>
   ReadOnly Property ItemName(<[In]> nIndex As Integer) As <MarshalAs(UnmanagedType.BStr)> String

   ''' <summary>
   ''' DispId -4 marks the enumerator member, and the marshaler exposes it as IEnumVARIANT so For
   ''' Each works from COM clients.
   ''' </summary>
   <DispId(-4)>
   Shadows Function GetEnumerator() As <MarshalAs(UnmanagedType.CustomMarshaler, MarshalCookie:="", MarshalTypeRef:=GetType(System.Runtime.InteropServices.CustomMarshalers.EnumeratorToEnumVariantMarshaler))> System.Collections.IEnumerator

End Interface

End Namespace
