' Stands in for the host's DynaFoundation library. MorePower imports it (Manager.vb) but calls nothing of it;
' this one type only lets the import resolve.
Public NotInheritable Class DynaFoundationLibrary
End Class
