Namespace POS
Partial Public Class FrmPOSOption
    Inherits System.Windows.Forms.Form

    Public Sub New()
        ' InitializeComponent must run first to build the Option tab before use.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

End Class
End Namespace
