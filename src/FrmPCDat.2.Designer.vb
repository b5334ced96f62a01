Namespace POS
Partial Class FrmPCDat
    Inherits System.Windows.Forms.Form

End Class
End Namespace
