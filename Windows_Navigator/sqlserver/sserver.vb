' Declares an empty sserver class inside the sqlserver namespace.
Namespace sqlserver
Public Class sserver

End Class
End Namespace
