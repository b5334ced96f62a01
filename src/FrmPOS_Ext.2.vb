Namespace POS
Partial Public Class FrmPOS_Ext
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' InitializeComponent must run first so that LblNetSale exists before its text is set.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
End Namespace
