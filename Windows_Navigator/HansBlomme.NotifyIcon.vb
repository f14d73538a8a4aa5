' Stand-in for a third-party tray icon component the program names but never uses beyond
' creating it (the tray icon it shows is WinForms' nftIco).
Namespace HansBlomme.Windows.Forms

    Public Class NotifyIcon
        Inherits System.ComponentModel.Component
    End Class

End Namespace
