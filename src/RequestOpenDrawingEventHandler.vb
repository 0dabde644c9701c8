Imports AdCommon

''' <summary>
''' Signature for handlers that receive a request to open a drawing.
''' </summary>
Public Delegate Sub RequestOpenDrawingEventHandler(sender As Object, e As OpenDrawingEventArgs)
