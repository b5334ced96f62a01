' Shows a form filled with one fixed background colour, set on load, and closes it as soon as any
' mouse button is released over it.
Namespace POS
Public Class FrmScreenSaver

    Private Sub FrmScreenSaver_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        BackColor = Color.FromArgb(195, 181, 155)
    End Sub

    Private Sub FrmScreenSaver_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        Close()
    End Sub
End Class
End Namespace
