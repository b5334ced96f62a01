' Declares an empty options form class in the POS namespace.
Namespace POS
Public Class FrmPOSOption

End Class
End Namespace
