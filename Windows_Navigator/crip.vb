' Declares crip as a subclass of Criptografia with no members of its own.
Imports Criptograda

Public Class crip

    Inherits Criptografia

End Class
