Imports TORTERIO
Namespace Global.Microsoft.VisualBasic
Namespace FileIO


End Namespace
End Namespace
