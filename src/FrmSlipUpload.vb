Namespace POS
''' <summary>
''' Stores a bill's payment-slip image in SOInvHD.PaymentSlip. The caller sets SOInvID; without
''' it the bill is found by its number (DocuNo) in the current branch. An existing slip is shown.
''' </summary>
Public Class FrmSlipUpload

    ''' <summary>
    ''' The bill whose slip is shown and saved; 0 means none is chosen, and CmdSave refuses to save.
    ''' </summary>
    Public SOInvID As Long = 0
    ''' <summary>
    ''' Bytes of an image picked with Browse; only these are saved, so a slip already stored and
    ''' merely shown is never written again.
    ''' </summary>
    Dim ImgBytes As Byte() = Nothing

    ''' <summary>
    ''' Reads the bill's number and stored slip; the picked image is cleared first so a picture
    ''' chosen for another bill cannot be saved to this one.
    ''' </summary>
    Private Sub ShowSlip()
        Dim dt As DataTable
        Using cmd As New SqlClient.SqlCommand("Select DocuNo,PaymentSlip From SOInvHD Where SOInvID=@SOInvID", Conn)
            cmd.Parameters.AddWithValue("@SOInvID", SOInvID)
            dt = GetDataTable(cmd)
        End Using
        ImgBytes = Nothing
        PictureBox1.Image = Nothing
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่พบเลขที่ใบเสร็จ", MsgBoxStyle.Critical)
            ' Resetting to 0 makes CmdSave refuse until a bill is found.
            SOInvID = 0
            Exit Sub
        End If
        TxtDocuNo.Text = dt.Rows(0)("DocuNo")
        If Not IsDBNull(dt.Rows(0)("PaymentSlip")) Then
            ' The stored bytes are decoded into the picture box; ImgBytes stays Nothing, so a new
            ' image must be picked before saving.
            PictureBox1.Image = Image.FromStream(New IO.MemoryStream(CType(dt.Rows(0)("PaymentSlip"), Byte())))
        End If
    End Sub

    Private Sub FrmSlipUpload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' With SOInvID set by the caller, the number box is locked so the bill cannot be changed;
        ' otherwise the user types a number and presses Enter.
        If SOInvID <> 0 Then
            TxtDocuNo.ReadOnly = True
            ShowSlip()
        End If
    End Sub

    Private Sub TxtDocuNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDocuNo.KeyPress
        ' Acts only on Enter and only when the number box is not locked.
        If e.KeyChar <> Chr(Keys.Enter) Or TxtDocuNo.ReadOnly Then Exit Sub
        Using cmd As New SqlClient.SqlCommand("Select SOInvID From SOInvHD Where DocuNo=@DocuNo AND BrchID=@BrchID", Conn)
            cmd.Parameters.AddWithValue("@DocuNo", TxtDocuNo.Text.Trim)
            cmd.Parameters.AddWithValue("@BrchID", CurBranch)
            Dim id As Object = cmd.ExecuteScalar()
            ' ExecuteScalar gives Nothing when no bill matches; both that and NULL become 0, and
            ' when several bills match, the first row's ID is taken.
            SOInvID = If(id Is Nothing OrElse IsDBNull(id), 0, CLng(id))
        End Using
        If SOInvID = 0 Then
            ImgBytes = Nothing
            PictureBox1.Image = Nothing
            MsgBox("ไม่พบเลขที่ใบเสร็จ", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ShowSlip()
    End Sub

    Private Sub CmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click
        Dim obj As New OpenFileDialog
        obj.Title = "Select your Image."
        obj.Filter = "Image Files|*.gif;*.jpg;*.png;*.bmp;"
        If obj.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ' The file's bytes are kept as read and saved unchanged; the picture box shows an image
        ' decoded from them.
        ImgBytes = IO.File.ReadAllBytes(obj.FileName)
        PictureBox1.Image = Image.FromStream(New IO.MemoryStream(ImgBytes))
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        If SOInvID = 0 Then
            MsgBox("ยังไม่ได้เลือกใบเสร็จ", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If ImgBytes Is Nothing Then
            MsgBox("ยังไม่ได้เลือกรูปภาพ", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Using cmd As New SqlClient.SqlCommand("UPDATE SOInvHD SET PaymentSlip=@Picture WHERE SOInvID=@SOInvID", Conn)
            ' Size -1 sends the parameter as varbinary(max), so an image of any length is passed
            ' whole.
            cmd.Parameters.Add("@Picture", SqlDbType.VarBinary, -1).Value = ImgBytes
            cmd.Parameters.AddWithValue("@SOInvID", SOInvID)
            cmd.ExecuteNonQuery()
        End Using
        MsgBox("บันทึกเรียบร้อย", MsgBoxStyle.Information)
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
