Namespace POS
''' <summary>
''' Customer-facing display; its large net amount label is laid out in the designer file.
''' </summary>
Public Class FrmPOS_Ext

End Class
End Namespace
