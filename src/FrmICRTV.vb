Namespace POS
''' <summary>
''' The branch's transfer-out (RTV) documents: ค้นหา picks one through FrmSelectRTVDoc, the form
''' shows its header and goods, and พิมพ์ opens it in FrmShowReport ("TrfDoc").
''' </summary>
Public Class FrmICRTV

    Dim DocuID As Long = 0

    Private Function GetTable(ByVal Sql As String) As DataTable
        Using cmd As New SqlClient.SqlCommand(Sql, Conn)
            cmd.Parameters.AddWithValue("@DocuID", DocuID)
            Return GetDataTable(cmd)
        End Using
    End Function

    Private Sub ShowRTVDoc()
        Dim dt As DataTable
        Dim strSQL As String

        ' The inner joins give one row per transfer line, each with the same header and
        ' destination values, hence TOP 1; a document with no transfer lines or no matching
        ' destination branch returns no row and is reported as not found.
        strSQL = "SELECT TOP 1 ICStockHD.DocuNo, ICStockHD.DocuDate, ICStockHD.RTVNo, ICStockHD.Remark2, ICStockHD.TransferFlag, ICStockHD.CNFlag, EMBrch.BrchCode AS DestBrch"
        strSQL &= " FROM ICStockHD"
        strSQL &= " INNER JOIN ICStockTransfer ON ICStockHD.DocuID=ICStockTransfer.DocuID"
        strSQL &= " INNER JOIN EMBrch ON ICStockTransfer.DestBrchID=EMBrch.BrchID"
        strSQL &= " WHERE ICStockHD.DocuID=@DocuID"
        dt = GetTable(strSQL)
        ' On not found the labels and grid keep what they showed before.
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่พบเอกสาร", MsgBoxStyle.Critical)
            Exit Sub
        End If
        LblDocNo.Text = dt.Rows(0)("DocuNo")
        LblDocDate.Text = Format(dt.Rows(0)("DocuDate"), "dd/MM/yyyy")
        LblRTVNo.Text = dt.Rows(0)("RTVNo") & ""
        LblDestBrch.Text = dt.Rows(0)("DestBrch")
        LblRemark.Text = dt.Rows(0)("Remark2") & ""
        ' Same order as FrmSelectRTVDoc: received first, then credit note, else pending.
        If dt.Rows(0)("TransferFlag") = "Y" Then
            LblStatus.Text = "คลังรับของแล้ว"
        ElseIf Not IsDBNull(dt.Rows(0)("CNFlag")) Then
            LblStatus.Text = "บัญชีเปิดบิลแล้ว"
        Else
            LblStatus.Text = "รอรับของ"
        End If

        ' Quantities are summed per good and unit, so a good on two lines of 3 and 2 in the same
        ' unit shows once as 5, while the same good in two units gives two rows.
        strSQL = "SELECT EMGood.GoodCode, EMGood.GoodName1, EMGoodUnit.GoodUnitCode, SUM(ICStockTransfer.GoodQty2) AS Qty"
        strSQL &= " FROM ICStockTransfer"
        strSQL &= " INNER JOIN EMGood ON ICStockTransfer.GoodID=EMGood.GoodID"
        strSQL &= " INNER JOIN EMGoodUnit ON ICStockTransfer.GoodUnitID2=EMGoodUnit.GoodUnitID"
        strSQL &= " WHERE ICStockTransfer.DocuID=@DocuID"
        strSQL &= " GROUP BY EMGood.GoodCode, EMGood.GoodName1, EMGoodUnit.GoodUnitCode"
        strSQL &= " ORDER BY EMGood.GoodCode"
        dt = GetTable(strSQL)
        ' Resetting to the header row first clears the previous document's goods.
        fgRTVItem.Rows.Count = 1
        fgRTVItem.Rows.Count = dt.Rows.Count + 1
        For Each dtr As DataRow In dt.Rows
            Dim r As Integer = dt.Rows.IndexOf(dtr) + 1
            ' The No column is the grid row number, 1 for the first good in GoodCode order.
            fgRTVItem(r, "No") = r
            fgRTVItem(r, "GoodCode") = dtr("GoodCode")
            fgRTVItem(r, "GoodName") = dtr("GoodName1")
            fgRTVItem(r, "GoodQty") = dtr("Qty")
            fgRTVItem(r, "GoodUnit") = dtr("GoodUnitCode")
        Next
        fgRTVItem.AutoSizeCols()
        ' Printing becomes possible only after a document has been shown.
        CmdPrint.Enabled = True
    End Sub

    Private Sub FrmICRTV_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fgRTVItem.Rows.Count = 1
        ' ShowRTVDoc fills these five columns by name, so a renamed column here must be renamed
        ' there as well; the captions are display only.
        fgRTVItem.Cols.Count = 5
        fgRTVItem.Cols(0).Name = "No"
        fgRTVItem.Cols(1).Name = "GoodCode"
        fgRTVItem.Cols(2).Name = "GoodName"
        fgRTVItem.Cols(3).Name = "GoodQty"
        fgRTVItem.Cols(4).Name = "GoodUnit"
        fgRTVItem.Cols("No").Caption = "No"
        fgRTVItem.Cols("GoodCode").Caption = "รหัสสินค้า"
        fgRTVItem.Cols("GoodName").Caption = "ชื่อสินค้า"
        fgRTVItem.Cols("GoodQty").Caption = "จำนวน"
        fgRTVItem.Cols("GoodUnit").Caption = "หน่วย"
        fgRTVItem.Cols("GoodQty").Format = "n0"
    End Sub

    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim frm As New FrmSelectRTVDoc
        ' The picker is given the current branch as the source branch to list documents for.
        frm.SrceBrchID = CurBranch
        ' Cancelling the picker leaves the shown document and DocuID unchanged.
        If frm.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        DocuID = frm.DocID
        ShowRTVDoc()
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        Dim FrmShow As New FrmShowReport
        ' FrmShowReport gets the report name, the document and the branch before it is shown
        ' modally.
        FrmShow.RptName = "TrfDoc"
        FrmShow.DocuID = DocuID
        FrmShow.RptBrchID = CurBranch
        FrmShow.StartPosition = FormStartPosition.CenterScreen
        FrmShow.ShowDialog(Me)
    End Sub

End Class
End Namespace
