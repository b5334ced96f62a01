' Lets the user pick an inbound stock-transfer document for the current branch and hands its ID
' back through FindTrfDocID with DialogResult OK. Load builds the grid columns and two status
' styles, then checks OptAll, whose handler fills the grid; each of the three option buttons
' reloads the grid through LoadTrfDoc with its own filter code. LoadTrfDoc reads type 710, code 2
' headers whose transfer destination is CurBranch and writes one grid row per result. A
' double-click checks the chosen row's hidden flag columns before returning its DocID.
Namespace POS
Public Class FrmICFindDocIn
    ''' <summary>
    ''' Stays 0 until a row is accepted by double-click, so callers should read it only after
    ''' DialogResult OK.
    ''' </summary>
    Public FindTrfDocID As Long = 0

    ''' <summary>
    ''' ShowCond 1 adds a DocuStatus 'Y' filter, 2 adds a DocuStatus 'N' filter, and any other value
    ''' adds no status filter.
    ''' </summary>
    Private Sub LoadTrfDoc(ByVal BrchID As Long, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, Optional ByVal ShowCond As Integer = 0)
        Dim ctl As Object
        ' Every top-level control is disabled during the query and grid refill, and re-enabled by
        ' the matching loop after AutoSizeCols.
        For Each ctl In Me.Controls
            ctl.enabled = False
            Me.Cursor = Cursors.WaitCursor
        Next

        Dim dt As New DataTable, strSQL As String
        strSQL = "SELECT ICStockHD.DocuID, ICStockHD.DocuDate, ICStockHD.DocuNo, ICStockHD.Remark1, ICStockHD.DocuStatus, AMICTrfDoc.Shipdate, AMICTrfDoc.TrfDocuNo"
        strSQL += ", ISNULL(ICStockHD.AccDocRefNo,'') AS InvNo"
        strSQL += ", ISNULL(ICStockHD_Book.DocuNo,'') AS BookDocuNo"
        strSQL += ", EMBrch.BrchCode AS SrceBrchCode"
        ' DocuNoRecv is the AppvDocuNo of the first header whose RefDocuID points back to this
        ' document, or an empty string when no such header exists.
        strSQL += ", ISNULL((SELECT TOP 1 AppvDocuNo FROM ICStockHD AS ICStockHD_1 WHERE RefDocuID=ICStockHD.DocuID),'') AS DocuNoRecv"
        strSQL += ", ICStockHD.TransitFlag, ICStockHD.CNFlag, EMBrchGroup.InvIssue"
        strSQL += " FROM ICStockHD"
        strSQL += " LEFT JOIN AMICTrfDoc ON ICStockHD.DocRefID=AMICTrfDoc.TrfDocuID"
        strSQL += " INNER JOIN ICStockTransfer ON ICStockHD.DocuID=ICStockTransfer.DocuID"
        strSQL += " INNER JOIN EMBrch ON ICStockTransfer.SrceBrchID=EMBrch.BrchID"
        strSQL += " INNER JOIN EMBrchGroup ON EMBrch.BrchGroupID=EMBrchGroup.BrchGroupID"
        strSQL += " LEFT JOIN ICStockHD AS ICStockHD_Book ON ICStockHD.RefBookDocuID=ICStockHD_Book.DocuID"
        strSQL += " WHERE ICStockTransfer.DestBrchID=" & CurBranch
        strSQL += " AND ICStockHD.DocuType=710"
        strSQL += " AND ICStockHD.DocuTypeCode=2"
        Select Case ShowCond
            Case 1
                strSQL += " AND ICStockHD.DocuStatus='Y'"
            Case 2
                strSQL += " AND ICStockHD.DocuStatus='N'"
        End Select

        ' Every selected non-aggregate column, including AccDocRefNo behind InvNo, is listed here,
        ' so a column added to the SELECT must also be added to this GROUP BY; grouping also
        ' merges duplicate rows the joins could yield.
        strSQL += " GROUP BY ICStockHD.DocuID, ICStockHD.DocuDate, ICStockHD.DocuNo, ICStockHD.Remark1, ICStockHD.DocuStatus, AMICTrfDoc.Shipdate, AMICTrfDoc.TrfDocuNo"
        strSQL += ", ICStockHD_Book.DocuNo"
        strSQL += ", EMBrch.BrchCode"
        strSQL += ", ICStockHD.TransitFlag, ICStockHD.CNFlag, EMBrchGroup.InvIssue"
        strSQL += ", ICStockHD.AccDocRefNo"
        strSQL += " ORDER BY ICStockHD.DocuDate, ICStockHD.DocuNo"

        dt = GetDataTable(strSQL, Conn)

        ' Dropping to 1 row clears old data but keeps header row 0, so table row i lands at grid
        ' row i+1; three results give Rows.Count 4 with No values 1, 2 and 3.
        fg.Rows.Count = 1
        fg.Rows.Count = dt.Rows.Count + 1
        For Each dtr As DataRow In dt.Rows
            fg(dt.Rows.IndexOf(dtr) + 1, "No") = dt.Rows.IndexOf(dtr) + 1

            fg(dt.Rows.IndexOf(dtr) + 1, "DocID") = dtr("DocuID")
            fg(dt.Rows.IndexOf(dtr) + 1, "DocDate") = dtr("DocuDate")
            fg(dt.Rows.IndexOf(dtr) + 1, "ShipDate") = dtr("Shipdate")
            fg(dt.Rows.IndexOf(dtr) + 1, "FromBrch") = dtr("SrceBrchCode")
            fg(dt.Rows.IndexOf(dtr) + 1, "ShipDocNo") = dtr("TrfDocuNo")
            fg(dt.Rows.IndexOf(dtr) + 1, "DocNo") = dtr("DocuNo")
            fg(dt.Rows.IndexOf(dtr) + 1, "DocNoIn") = dtr("DocuNoRecv")
            fg(dt.Rows.IndexOf(dtr) + 1, "InvNo") = dtr("InvNo")
            fg(dt.Rows.IndexOf(dtr) + 1, "Remark1") = dtr("Remark1")
            ' Any status other than 'N', including 'Y', gets the second text and the TrfOK style.
            If dtr("DocuStatus") = "N" Then
                fg(dt.Rows.IndexOf(dtr) + 1, "Status") = "รอโอน"
                fg.SetCellStyle(dt.Rows.IndexOf(dtr) + 1, fg.Cols("Status").Index, "NotTrf")
            Else
                fg(dt.Rows.IndexOf(dtr) + 1, "Status") = "รับสินค้าแล้ว"
                fg.SetCellStyle(dt.Rows.IndexOf(dtr) + 1, fg.Cols("Status").Index, "TrfOK")
            End If
            fg(dt.Rows.IndexOf(dtr) + 1, "BookDocuNo") = dtr("BookDocuNo")
            ' Null TransitFlag becomes False and null CNFlag becomes "N", so the double-click
            ' check compares plain values instead of DBNull.
            fg(dt.Rows.IndexOf(dtr) + 1, "TransitFlag") = IIf(IsDBNull(dtr("TransitFlag")) = True, False, dtr("TransitFlag"))
            fg(dt.Rows.IndexOf(dtr) + 1, "CNFlag") = IIf(IsDBNull(dtr("CNFlag")) = True, "N", dtr("CNFlag"))
            fg(dt.Rows.IndexOf(dtr) + 1, "InvIssue") = dtr("InvIssue")
        Next

        fg.AutoSizeCols()

        For Each ctl In Me.Controls
            ctl.enabled = True
            Me.Cursor = Cursors.Default
        Next
    End Sub

    Private Sub FrmICFindDocIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cs As C1.Win.C1FlexGrid.CellStyle
        ' These style names must match the names LoadTrfDoc passes to SetCellStyle.
        cs = fgFincDoc.Styles.Add("TrfOK")
        cs.ForeColor = Color.Blue
        cs.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        cs = fgFincDoc.Styles.Add("NotTrf")
        cs.ForeColor = Color.Red
        cs.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        fgFincDoc.Rows.Count = 1
        ' LoadTrfDoc and the double-click handler address cells by these column names, so the
        ' index order here only decides display position.
        fgFincDoc.Cols.Count = 15
        '------------------------------------------------------------
        fgFincDoc.Cols(0).Name = "No"
        fgFincDoc.Cols(1).Name = "DocID"
        fgFincDoc.Cols(2).Name = "DocDate"
        fgFincDoc.Cols(3).Name = "ShipDate"
        fgFincDoc.Cols(4).Name = "ShipDocNo"
        fgFincDoc.Cols(5).Name = "DocNo"
        fgFincDoc.Cols(6).Name = "FromBrch"
        fgFincDoc.Cols(7).Name = "DocNoIn"
        fgFincDoc.Cols(8).Name = "Remark1"
        fgFincDoc.Cols(9).Name = "Status"
        fgFincDoc.Cols(10).Name = "BookDocuNo"
        fgFincDoc.Cols(11).Name = "TransitFlag"
        fgFincDoc.Cols(12).Name = "CNFlag"
        fgFincDoc.Cols(13).Name = "InvIssue"
        fgFincDoc.Cols(14).Name = "InvNo"
        '------------------------------------------------------------
        fgFincDoc.Cols("DocID").Visible = False
        fgFincDoc.Cols("TransitFlag").Visible = False
        fgFincDoc.Cols("CNFlag").Visible = False
        fgFincDoc.Cols("InvIssue").Visible = False

        fgFincDoc.Cols("DocDate").Caption = "วันที่เอกสาร"
        fgFincDoc.Cols("ShipDate").Caption = "กำหนดส่ง"
        fgFincDoc.Cols("ShipDocNo").Caption = "เอกสารกำหนดส่ง"
        fgFincDoc.Cols("DocNo").Caption = "เอกสารกล่อง"
        fgFincDoc.Cols("FromBrch").Caption = "จากสาขา"
        fgFincDoc.Cols("DocNoIn").Caption = "เลขที่เอกสารรับ"
        fgFincDoc.Cols("Remark1").Caption = "หมายเหตุ"
        fgFincDoc.Cols("Status").Caption = "สถานะ"
        fgFincDoc.Cols("BookDocuNo").Caption = "เอกสารจอง"
        fgFincDoc.Cols("InvNo").Caption = "ใบกำกับ"
        '------------------------------------------------------------
        OptAll.Checked = True
    End Sub

    Private Sub fgFincDoc_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgFincDoc.DoubleClick
        ' With only the header row there is no document to select.
        If fgFincDoc.Rows.Count = 1 Then
            Exit Sub
        End If

        ' Return is refused when the row is in transit, CNFlag is still "N" and the source branch
        ' group's InvIssue is true; TransitFlag True, CNFlag "N", InvIssue True shows the message,
        ' while CNFlag "Y" lets it pass.
        If fgFincDoc(fgFincDoc.Row, "TransitFlag") And fgFincDoc(fgFincDoc.Row, "CNFlag") = "N" And fgFincDoc(fgFincDoc.Row, "InvIssue") Then
            MsgBox("เอกสารใบนี้ยังไม่ถูกเปิดลดหนี้ ไม่สามารถกดรับสินค้าได้", vbCritical)
            Exit Sub
        End If

        FindTrfDocID = fgFincDoc(fgFincDoc.Row, "DocID")
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub OptTrfOK_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptTrfOK.CheckedChanged
        ' CheckedChanged also fires on the button losing its check, so exiting here keeps each
        ' switch to a single reload.
        If OptTrfOK.Checked = False Then Exit Sub
        LoadTrfDoc(CurBranch, fgFincDoc, 1)
    End Sub

    Private Sub OptNotTrf_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptNotTrf.CheckedChanged
        If OptNotTrf.Checked = False Then Exit Sub
        LoadTrfDoc(CurBranch, fgFincDoc, 2)
    End Sub

    Private Sub OptAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptAll.CheckedChanged
        If OptAll.Checked = False Then Exit Sub
        LoadTrfDoc(CurBranch, fgFincDoc, 0)
    End Sub
End Class
End Namespace
