' MainWindow adds no members and is frmThemeEntry under another name in THEME.
Namespace THEME
Public Class MainWindow
    Inherits frmThemeEntry

End Class
End Namespace
