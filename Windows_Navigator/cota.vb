''' <summary>
''' The quota window MenuItem37_Click opens; no control starts that handler.
''' </summary>
Public Class cota
    Inherits System.Windows.Forms.Form
End Class
