''' <summary>
''' Program-wide state: a stored dialog result and one shared cript_File instance.
''' </summary>
Module Module1

    Public LoginResult As System.Windows.Forms.DialogResult
    Public cripto_f As New Sec_BCK.cript_File()

End Module
