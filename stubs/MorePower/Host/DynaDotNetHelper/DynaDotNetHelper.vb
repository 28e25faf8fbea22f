' Stands in for the host's DynaDotNetHelper library. MorePower imports it (Features.vb) but calls nothing of
' it; this one type only lets the import resolve.
Public NotInheritable Class DynaDotNetHelperLibrary
End Class
