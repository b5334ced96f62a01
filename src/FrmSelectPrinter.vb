' Lets the user pick one installed printer; the caller may set PrinterSelected beforehand to
' preselect it, and reads it back after the dialog returns OK.
Imports System.Drawing.Printing
Namespace POS
Public Class FrmSelectPrinter
    Public PrinterSelected As String
    Private Sub FrmSelectPrinter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ix1 As Integer
        Dim myx As String
        Dim tmpx As Integer = -1
        CmbSelectPrinter.Items.Clear()
        For Each myx In PrinterSettings.InstalledPrinters
            CmbSelectPrinter.Items.Add(myx)
            ' The match is an exact string comparison; if no installed name matches, tmpx stays -1
            ' and the list opens with nothing selected.
            If myx = PrinterSelected Then
                tmpx = ix1
            End If
            ix1 = ix1 + 1
        Next
        CmbSelectPrinter.SelectedIndex = tmpx
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If CmbSelectPrinter.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกเครื่องพิมพ์", vbCritical)
            CmbSelectPrinter.Focus()
        Else
            PrinterSelected = CmbSelectPrinter.Text
            ' Setting DialogResult closes a form shown modally; without a selection the form stays
            ' open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If

    End Sub
End Class
End Namespace
