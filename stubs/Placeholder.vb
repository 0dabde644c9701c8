' Stand-ins for outside code that can't be had here; each file names what it stands in for.
Namespace Global.TORTERIOStubs
  Friend Module StubsInfo
  End Module
End Namespace
