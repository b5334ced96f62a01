Namespace POS
''' <summary>
''' Both buttons only close the form, and neither sets DialogResult in code.
''' </summary>
Public Class LoginRegFinger


    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Me.Close()
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        Me.Close()
    End Sub

End Class
End Namespace
