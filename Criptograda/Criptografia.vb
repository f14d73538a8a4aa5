Namespace Criptograda

    ''' <summary>The base of the program's crip class; the program calls none of its members.</summary>
    Public Class Criptografia
    End Class

End Namespace
