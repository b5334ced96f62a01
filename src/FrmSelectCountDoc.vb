Namespace POS
''' <summary>
''' Lists stock-count documents (AMStockCountHD). A double-click stores the row's DocuID in DocID
''' and closes the dialog with OK.
''' </summary>
Public Class FrmSelectCountDoc

    ''' <summary>
    ''' 0 until a row is double-clicked; the caller reads it after a DialogResult of OK.
    ''' </summary>
    Public DocID As Long = 0

    ''' <summary>
    ''' ShowCond 0 shows all, 1 only adjusted documents and 2 only those not yet adjusted.
    ''' </summary>
    Private Sub LoadCountDoc(ByVal ShowCond As Integer)
        Dim strSQL As String
        Dim dt As DataTable

        strSQL = "SELECT AMStockCountHD.DocuID, AMStockCountHD.DocuNo, AMStockCountHD.DocuDate, AMStockCountHD.CountDate"
        strSQL &= ", AMStockCountHD.Remark, AMStockCountHD.AdjFlag, EMInve.InveNameEng"
        strSQL &= " FROM AMStockCountHD"
        strSQL &= " INNER JOIN EMInve ON AMStockCountHD.InveID=EMInve.InveID"
        ' The WHERE clause and its parameter are added only when filtering, so ShowCond 0 binds
        ' nothing.
        If ShowCond <> 0 Then
            strSQL &= " WHERE AMStockCountHD.AdjFlag=@AdjFlag"
        End If
        strSQL &= " ORDER BY AMStockCountHD.DocuDate DESC, AMStockCountHD.DocuNo DESC"

        Using cmd As New SqlClient.SqlCommand(strSQL, Conn)
            ' ShowCond = 1 gives True, so 1 matches adjusted documents and 2, or any other nonzero
            ' value, matches not-adjusted ones.
            If ShowCond <> 0 Then cmd.Parameters.AddWithValue("@AdjFlag", ShowCond = 1)
            dt = GetDataTable(cmd)
        End Using

        ' Resetting to the header row first clears the previous list before the new row count is
        ' set.
        fgCountDoc.Rows.Count = 1
        fgCountDoc.Rows.Count = dt.Rows.Count + 1
        For Each dtr As DataRow In dt.Rows
            Dim r As Integer = dt.Rows.IndexOf(dtr) + 1
            fgCountDoc(r, "DocID") = dtr("DocuID")
            fgCountDoc(r, "DocNo") = dtr("DocuNo")
            fgCountDoc(r, "DocDate") = dtr("DocuDate")
            fgCountDoc(r, "CountDate") = dtr("CountDate")
            fgCountDoc(r, "Inve") = dtr("InveNameEng")
            fgCountDoc(r, "Remark") = dtr("Remark")
            ' AdjFlag is read as a Boolean and shown as one of two status texts.
            If dtr("AdjFlag") Then
                fgCountDoc(r, "Status") = "ปรับยอดแล้ว"
            Else
                fgCountDoc(r, "Status") = "ยังไม่ปรับยอด"
            End If
        Next
        fgCountDoc.AutoSizeCols()
        dt.Dispose()
    End Sub

    Private Sub FrmSelectCountDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fgCountDoc.Rows.Count = 1
        fgCountDoc.Cols.Count = 7
        ' With no fixed columns, column 0 is the hidden DocID data column, which the double-click
        ' handler reads.
        fgCountDoc.Cols.Fixed = 0
        fgCountDoc.Cols(0).Name = "DocID"
        fgCountDoc.Cols(1).Name = "DocNo"
        fgCountDoc.Cols(2).Name = "DocDate"
        fgCountDoc.Cols(3).Name = "CountDate"
        fgCountDoc.Cols(4).Name = "Inve"
        fgCountDoc.Cols(5).Name = "Remark"
        fgCountDoc.Cols(6).Name = "Status"
        fgCountDoc.Cols("DocID").Visible = False
        fgCountDoc.Cols("DocNo").Caption = "เลขที่เอกสาร"
        fgCountDoc.Cols("DocDate").Caption = "วันที่เอกสาร"
        fgCountDoc.Cols("CountDate").Caption = "วันที่นับ"
        fgCountDoc.Cols("Inve").Caption = "คลัง"
        fgCountDoc.Cols("Remark").Caption = "หมายเหตุ"
        fgCountDoc.Cols("Status").Caption = "สถานะ"
        fgCountDoc.Cols("DocDate").Format = "dd/MM/yyyy"
        fgCountDoc.Cols("CountDate").Format = "dd/MM/yyyy"
        ' Checking OptAll raises its CheckedChanged handler, which does the first load; Load does
        ' not call LoadCountDoc itself.
        OptAll.Checked = True
    End Sub

    Private Sub fgCountDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgCountDoc.DoubleClick
        ' A double-click on the header row or an empty grid is ignored.
        If fgCountDoc.Rows.Count < 2 Or fgCountDoc.Row < 1 Then Exit Sub
        ' The ID comes from the hidden column of the current row, not from what is displayed.
        DocID = fgCountDoc(fgCountDoc.Row, "DocID")
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub OptAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptAll.CheckedChanged
        ' Switching options raises CheckedChanged on both the option cleared and the one set, so
        ' each handler loads only for the newly checked option, one load per switch.
        If OptAll.Checked Then LoadCountDoc(0)
    End Sub

    Private Sub OptAdjusted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptAdjusted.CheckedChanged
        If OptAdjusted.Checked Then LoadCountDoc(1)
    End Sub

    Private Sub OptNotAdjusted_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNotAdjusted.CheckedChanged
        If OptNotAdjusted.Checked Then LoadCountDoc(2)
    End Sub

End Class
End Namespace
