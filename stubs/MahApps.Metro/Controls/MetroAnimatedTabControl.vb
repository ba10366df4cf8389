' A small working replacement for MahApps.Metro: MetroAnimatedTabControl, here a plain TabControl.
Namespace MahApps.Metro.Controls

    Public Class MetroAnimatedTabControl
        Inherits TabControl
    End Class

End Namespace
