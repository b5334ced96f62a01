Namespace POS
''' <summary>
''' Shows one news item (AMNewsHD with its AMNewsType) in full. The caller sets NewsID before
''' ShowDialog.
''' </summary>
Public Class FrmNewsDetail

    ''' <summary>
    ''' Must be set before ShowDialog; Load reads it once and does not reload.
    ''' </summary>
    Public NewsID As Long

    Private Sub FrmNewsDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim dt As DataTable
        Dim strSQL As String

        strSQL = "Select AMNewsHD.NewsDate, AMNewsHD.Subject, AMNewsHD.StartDate, AMNewsHD.ToDate, AMNewsType.TypeCode"
        strSQL &= " From AMNewsHD"
        ' Because of the inner join, a news item whose type row is missing is reported as not
        ' found, the same as an unknown ID.
        strSQL &= " INNER JOIN AMNewsType ON AMNewsHD.NewsTypeID=AMNewsType.NewsTypeID"
        strSQL &= " Where AMNewsHD.NewsID=@NewsID"
        Using cmd As New SqlClient.SqlCommand(strSQL, Conn)
            cmd.Parameters.AddWithValue("@NewsID", NewsID)
            dt = GetDataTable(cmd)
        End Using

        ' On not found only the subject box carries the message; the labels keep their designed
        ' text.
        If dt.Rows.Count = 0 Then
            TxtSubject.Text = "ไม่พบข่าว"
            Exit Sub
        End If
        LblNewsDate.Text = Format(dt.Rows(0)("NewsDate"), "dd/MM/yyyy")
        LblType.Text = dt.Rows(0)("TypeCode")
        ' The period shows as "dd/MM/yyyy - dd/MM/yyyy", start date first.
        LblPeriod.Text = Format(dt.Rows(0)("StartDate"), "dd/MM/yyyy") & " - " & Format(dt.Rows(0)("ToDate"), "dd/MM/yyyy")
        TxtSubject.Text = dt.Rows(0)("Subject")
        dt.Dispose()
    End Sub

End Class
End Namespace
