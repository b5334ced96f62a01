' Lets a branch look up an outgoing stock-transfer document by its numeric ID, confirm it is
' addressed to the current branch, show its header, receipt state and item lines in a grid, and
' then confirm or cancel receipt through a remote JSON API. SearchTrfOutDoc fills the fields
' DocuID, DocuDate and dt_StockHD, which TransferAPI, the button handlers and AssignShelf read
' later, so a successful search must come before any receive or cancel action. TransferAPI builds
' the headers and a one-element JSON array, and WebClientREST_API posts it and turns any exception
' into a JSON-shaped failure text. The click handlers parse the reply and rerun the search so that
' labels, buttons and grid show the new state.
Imports C1.Win.C1FlexGrid
Imports System.Net
Imports Newtonsoft
Imports System.Runtime.Remoting
Imports Newtonsoft.Json
Imports System.Net.Mail
Imports MySql
Imports MySql.Data.MySqlClient


Namespace POS
Public Class FrmICRecvGoods

    ''' <summary>
    ''' ID and date of the last document that passed both checks in SearchTrfOutDoc; early exits
    ''' leave the previous values in place.
    ''' </summary>
    Dim DocuID As Long
    Dim DocuDate As Date
    Dim dt_StockHD As DataTable = New DataTable

    ''' <summary>
    ''' Running total of the raw item quantities loaded into the grid, reset on every successful
    ''' item load.
    ''' </summary>
    Dim SumBoxQty As Integer = 0

    ''' <summary>
    ''' Runs three queries in order: the transfer header, the document with any documents that
    ''' reference it, and the grouped item lines. Any empty result shows a message and stops,
    ''' leaving the remaining controls as they were.
    ''' </summary>
    Private Sub SearchTrfOutDoc(ByVal FindDocuID As String, ByVal Brchid As Long, ByVal fg As C1FlexGrid)


        Dim dt As DataTable = New DataTable
        Dim strSql As String

        Dim FindID As Long
        ' Input that is not a whole number, such as blank text or letters, stops here before any
        ' query runs.
        If Not Long.TryParse(FindDocuID.Trim, FindID) Then
            MsgBox("ไม่พบเอกสาร", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Joins the branch table twice, once for the source and once for the destination branch
        ' code. TOP 1 with ORDER BY ListNo takes the destination values from the first transfer
        ' line, a NULL ACCDocRefNo becomes an empty string, and GETDATE supplies the server's
        ' current date.
        strSql = "Select TOP 1 ICStockHD.*,ICStockTransfer.SrceBrchID AS SrcBrchID,ICStockTransfer.DestBrchID,EMBrch.BrchCode AS SrcBrch,EMBrch_1.BrchCode AS DestBrch"
        strSql &= ",ICStockTransfer.DestInveID,ICStockTransfer.DestLocaID,AMICTrfDoc.ShipDate,GETDATE() AS CurDate "
        strSql &= ", ISNULL(ICStockHD.ACCDocRefNo,'') AS InvNo"
        strSql &= " From ICStockHD"
        strSql &= " LEFT JOIN AMICTrfDoc ON ICStockHD.DocRefID=AMICTrfDoc.TrfDocuID"
        strSql &= " INNER JOIN ICStockTransfer ON ICStockHD.DocuID=ICStockTransfer.DocuID"
        strSql &= " INNER JOIN EMBrch ON ICStockTransfer.SrceBrchID=EMBrch.BrchID "
        strSql &= " INNER JOIN EMBrch AS EMBrch_1 ON ICStockTransfer.DestBrchID=EMBrch_1.BrchID "
        strSql &= " Where ICStockHD.DocuID = " & FindID
        strSql &= " AND ICStockHD.DocuType=710"
        strSql &= " AND ICStockHD.DocuTypeCode=2"
        strSql &= " ORDER BY ICStockTransfer.ListNo"

        dt_StockHD = GetDataTable(strSql, Conn)

        If dt_StockHD.Rows.Count = 0 Then
            MsgBox("ไม่พบเอกสาร", MsgBoxStyle.Critical)
            dt_StockHD.Dispose()
            Exit Sub

        ElseIf dt_StockHD.Rows(0).Item("DestBrchID") <> CurBranch Then
            MsgBox("เอกสารนี้ไม่ตรงกับสาขาที่ระบุ <" & dt_StockHD.Rows(0).Item("DestBrch") & ">", MsgBoxStyle.Critical)
            dt_StockHD.Dispose()
            Exit Sub

        End If

        ' InvNo holds comma-separated numbers, so "A,B" adds two list entries and keeps the button
        ' enabled. An empty InvNo splits into one blank element, and when CurBranchInvIssue is
        ' set, that case disables receiving and shows the no-invoice label.
        Dim invNumbers() As String = Split(dt_StockHD.Rows(0).Item("InvNo"), ",")
        LstInvNo.Items.Clear()
        For Each invNo As String In invNumbers
            LstInvNo.Items.Add(invNo)
        Next
        If invNumbers.Count = 1 And invNumbers(0) = "" And CurBranchInvIssue Then
            CmdTrfIn.Enabled = False
            LblNoInv.Visible = True
        Else
            CmdTrfIn.Enabled = True
            LblNoInv.Visible = False
        End If

        DocuID = dt_StockHD.Rows(0).Item("DocuID")
        DocuDate = dt_StockHD.Rows(0).Item("DocuDate")

        ' Returns the document itself plus every header whose RefDocuID points to it, sorted by
        ' DocuTypeCode descending so the code-2 outgoing header is row 0. For each row, QtyIn sums
        ' the code-1 detail quantities of that row's own DocuID.
        strSql = "Select ICStockHD.*"
        strSql &= ",ISNULL((SELECT SUM(ICStockDetail.GoodQty2) FROM ICStockDetail"
        strSql &= " WHERE DocuID=ICStockHD.DocuID AND DocuType=710 AND DocuTypeCode=1"
        strSql &= "),0) AS QtyIn"
        strSql &= " From ICStockHD"
        strSql &= " Where ICStockHD.DocuID=" & DocuID
        strSql &= " OR ICStockHD.RefDocuID=" & DocuID
        strSql &= " Order By ICStockHD.DocuTypeCode DESC"

        dt = GetDataTable(strSql, Conn)

        If dt.Rows.Count = 0 Then
            MsgBox("ไม่พบข้อมูลเอกสารที่ถูกรับไปแล้ว", MsgBoxStyle.Critical)
            Exit Sub

        End If

        LblDocNo.Text = dt.Rows(0).Item("DocuNo")
        LblTrfOutDate.Text = dt.Rows(0).Item("DocuDate")

        LblQtyIn.Text = ""

        OptQtyCorrect.Checked = False
        OptQtyMissed.Checked = False

        '------------------------------------ เอกสารโอนสินค้าเข้าหน้าร้านแล้ว -----------------------------
        If dt.Rows(0).Item("DocuStatus") = "Y" Then
            LblDocStatus.Text = "โอนของแล้ว"
            LblDocStatus.ForeColor = Color.Blue

            LblTrfInDate.Text = dt.Rows(1).Item("PermitDate")
            LblQtyIn.Text = Format(dt.Rows(1).Item("QtyIn"), "n0")

            CmdTrfIn.Enabled = False
            CmdCancelTrfIn.Enabled = True

            TxtTrfInDate.Enabled = False
            TxtTrfInDate.Value = dt.Rows(1).Item("PermitDate")

            If Not IsDBNull(dt.Rows(0).Item("QtyCorrect")) Then
                If dt.Rows(0).Item("QtyCorrect") Then
                    OptQtyCorrect.Checked = True

                Else
                    OptQtyMissed.Checked = True

                End If

            End If
            OptQtyCorrect.Enabled = False
            OptQtyMissed.Enabled = False

            '------------------------------------- เอกสารโอนสินค้ารอยืนยัน ------------------------------
        Else
            LblDocStatus.Text = "รอโอน"
            LblDocStatus.ForeColor = Color.Red

            LblTrfInDate.Text = ""

            ' Follows the no-invoice label set above, so a missing invoice still blocks receiving
            ' while the document is pending.
            CmdTrfIn.Enabled = Not LblNoInv.Visible
            CmdCancelTrfIn.Enabled = False

            OptQtyCorrect.Enabled = True
            OptQtyMissed.Enabled = True

            Dim CurDate As Date = dt_StockHD.Rows(0).Item("CurDate")
            ' Last day of the document's month, built from its year, its month and DaysInMonth; a
            ' document dated in a 30-day month gives day 30 of that month.
            Dim LockDay As Date = DateSerial(Year(dt_StockHD.Rows(0).Item("DocuDate")), Month(dt_StockHD.Rows(0).Item("DocuDate")), DateTime.DaysInMonth(Year(dt_StockHD.Rows(0).Item("DocuDate")), Month(dt_StockHD.Rows(0).Item("DocuDate"))))

            TxtTrfInDate.Enabled = True
            ' A pending document defaults the receive date to the server date read in the header
            ' query.
            TxtTrfInDate.Value = CurDate
            LblLockday.Visible = False

        End If

        ' Groups transfer lines by good, unit and the descriptive columns, so repeated lines for
        ' the same good and unit add into SumGoodQty2. Because of the inner join to
        ' EMGoodMultiPrice, a good with no price row is left out, and a good with several distinct
        ' GoodPrice1 values appears once per price.
        strSql = "Select EMGood.GoodID,EMGood.GoodCode,EMGoodUnit.GoodUnitCode,ICStockTransfer.GoodUnitID2,Sum(ICStockTransfer.GoodQty2) AS SumGoodQty2"
        strSql &= ",EMGoodGrade.GoodGradeCode,EMGoodGrade.DiscPer,EMGoodClass.GoodClassCode,EMGoodType.GoodTypeName,EMGoodMultiPrice.GoodPrice1 From ICStockHD"
        strSql &= " INNER JOIN ICStockTransfer ON ICStockHD.DocuID=ICStockTransfer.DocuID"
        strSql &= " INNER JOIN EMGood ON ICStockTransfer.GoodID=EMGood.GoodID"
        strSql &= " INNER JOIN EMGoodUnit ON ICStockTransfer.GoodUnitID2=EMGoodUnit.GoodUnitID"
        strSql &= " INNER JOIN EMGoodClass ON EMGood.GoodClassID=EMGoodClass.GoodClassID"
        strSql &= " INNER JOIN EMGoodGrade ON EMGood.GoodGradeID=EMGoodGrade.GoodGradeID"
        strSql &= " INNER JOIN EMGoodType ON EMGood.GoodTypeID=EMGoodType.GoodTypeID"
        strSql &= " INNER JOIN EMGoodMultiPrice ON EMGood.GoodID=EMGoodMultiPrice.GoodID"
        strSql &= " Where ICStockHD.DocuID=" & DocuID
        strSql &= " Group By EMGood.GoodID,EMGood.GoodCode,ICStockTransfer.GoodUnitID2,EMGoodUnit.GoodUnitCode,EMGoodGrade.GoodGradeCode"
        strSql &= ",EMGoodGrade.DiscPer,EMGoodClass.GoodClassCode,EMGoodType.GoodTypeName,EMGoodMultiPrice.GoodPrice1"
        strSql &= " Order By EMGoodClass.GoodClassCode,EMGood.GoodCode"

        dt = GetDataTable(strSql, Conn)
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่พบรายการสินค้า", MsgBoxStyle.Critical)
            Exit Sub

        End If

        ' Shrinking to the header row first clears the previous document's rows and any subtotal
        ' rows before the grid is resized to one row per item.
        fg.Rows.Count = 1
        fg.Rows.Count = dt.Rows.Count + 1

        fg.SubtotalPosition = SubtotalPositionEnum.BelowData

        SumBoxQty = 0
        For Each dt1 As DataRow In dt.Rows

            ' Grid row index is the data-row position plus one, because row 0 is the column
            ' header.
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "No") = dt.Rows.IndexOf(dt1) + 1
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "GoodID") = dt1.Item("GoodID")
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "GoodCode") = "(" & dt1.Item("GoodClassCode") & ") " & dt1.Item("GoodCode") & " (" & dt1.Item("GoodTypeName") & ") (" & dt1.Item("GoodGradeCode") & ")"
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "GoodQty") = Format(dt1.Item("SumGoodQty2"), "#,##0")
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "GoodUnit") = dt1.Item("GoodUnitCode")
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "GoodUnitID") = dt1.Item("GoodUnitID2")
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "GoodPrice") = Format(dt1.Item("GoodPrice1"), "#,##0.00")
            ' DiscPer is a fraction: 0.15 shows as "15 %". With price 200, quantity 3 and DiscPer
            ' 0.15, the amount is 200 × 3 × 0.85 = 510.00.
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "Disc") = Format(dt1.Item("DiscPer") * 100, "n0") & " %"
            fg.Item(dt.Rows.IndexOf(dt1) + 1, "GoodAmnt") = Format(dt1.Item("GoodPrice1") * dt1.Item("SumGoodQty2") * (1 - dt1.Item("DiscPer")), "#,##0.00")

            'ใส่จำนวนชิ้นในกล่อง เพื่อนับยอดตามTotal
            SumBoxQty += dt1.Item("SumGoodQty2")

        Next

        ' Group level -1 makes a grand-total row labelled "Total" below the data, summing the
        ' quantity and amount columns.
        fg.Subtotal(AggregateEnum.Sum, -1, "", "GoodQty", "Total")
        fg.Subtotal(AggregateEnum.Sum, -1, "", "GoodAmnt", "Total")
        fg.AutoSizeCols()

    End Sub

    ''' <summary>
    ''' Posts a fixed JSON body, with a fixed query string appended to api_url, and shows the raw
    ''' reply in a message box.
    ''' </summary>
    Public Function SaveTrfIn_API(ByVal TrfOutDocuID As Long, ByVal TrfInDate As Date) As Integer

        Dim client As New WebClient()

        ' Define the HTTP headers
        client.Headers("Content-Type") = "application/json"

        ' Define the JSON data
        Dim jsonData As String = "{""name"":""John"",""age"":35}"

        ' Define the POST parameters
        Dim params As String = "id=123&role=admin"

        ' Combine the URL and parameters
        Dim url As String = api_url & "?"

        ' Make the POST request and get the response
        url = url + params

        Dim response As String = client.UploadString(url, "POST", jsonData)
        MsgBox(response, MsgBoxStyle.Information)


    End Function

    Private Sub TxtSearchDocNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearchDocNo.KeyPress

        ' Only the Enter key starts a search. The text box is cleared afterwards, whether or not
        ' the document was found.
        If e.KeyChar <> Chr(13) Then Exit Sub

        SearchTrfOutDoc(TxtSearchDocNo.Text, CurBranch, fgTrfItem)
        TxtSearchDocNo.Text = ""

    End Sub

    ''' <summary>
    ''' Creates the nine named columns that SearchTrfOutDoc writes to by name, so this must run
    ''' before any search. The good and unit ID columns are hidden and only carry keys.
    ''' </summary>
    Private Sub FrmICRecvGoods_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.fgTrfItem.Rows.Count = 1
        Me.fgTrfItem.Cols.Count = 9

        Me.fgTrfItem.Cols(0).Name = "No"
        Me.fgTrfItem.Cols(1).Name = "GoodID"
        Me.fgTrfItem.Cols(2).Name = "GoodCode"
        Me.fgTrfItem.Cols(3).Name = "GoodQty"
        Me.fgTrfItem.Cols(4).Name = "GoodUnit"
        Me.fgTrfItem.Cols(5).Name = "GoodUnitID"
        Me.fgTrfItem.Cols(6).Name = "GoodPrice"
        Me.fgTrfItem.Cols(7).Name = "Disc"
        Me.fgTrfItem.Cols(8).Name = "GoodAmnt"

        Me.fgTrfItem.Cols("GoodID").Visible = False
        Me.fgTrfItem.Cols("GoodUnitID").Visible = False

        Me.fgTrfItem.Cols("No").Caption = "No"
        Me.fgTrfItem.Cols("GoodCode").Caption = "รหัสสินค้า"
        Me.fgTrfItem.Cols("GoodQty").Caption = "จำนวน"
        Me.fgTrfItem.Cols("GoodUnit").Caption = "หน่วย"
        Me.fgTrfItem.Cols("GoodPrice").Caption = "@"
        Me.fgTrfItem.Cols("Disc").Caption = "ส่วนลด"
        Me.fgTrfItem.Cols("GoodAmnt").Caption = "เป็นเงิน"

        Me.fgTrfItem.Cols("GoodAmnt").Format = "n2"

    End Sub

    Private Sub FrmICRecvGoods_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Keeps the grid 5 pixels below GroupBox1, aligned to its left edge and width, and
        ' stretches it down to 50 pixels above the form's bottom edge.
        Me.fgTrfItem.Top = GroupBox1.Top + GroupBox1.Height + 5
        Me.fgTrfItem.Left = GroupBox1.Left
        Me.fgTrfItem.Width = GroupBox1.Width
        Me.fgTrfItem.Height = Me.Height - Me.fgTrfItem.Top - 50

    End Sub

    Private Sub CmdTrfIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTrfIn.Click

        ' One of the two quantity options must be chosen, because TransferAPI sends its value as
        ' qtycorrect.
        If OptQtyCorrect.Checked = False And OptQtyMissed.Checked = False Then
            MsgBox("ยังไม่ได้เลือกความถูกต้องของจำนวนสินค้า", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' A receive date earlier than the outgoing document's date is refused.
        If DocuDate > TxtTrfInDate.Value Then
            MsgBox("วันที่โอนเข้ามาก่อนวันที่ยิงออก ไม่สามารถบันทึกได้", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MsgBox("ต้องการโอนสินค้าเข้าหน้าร้าน", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        ' Disabled before the call to block repeat clicks. Only a later search turns it back on,
        ' so after a failed reply it stays off until the document is searched again.
        CmdTrfIn.Enabled = False

        Dim Res As String = ""
        Res = TransferAPI("TRANSFERIN")
        Try
            ' Attempt to deserialize the JSON
            Dim output = JsonConvert.DeserializeObject(Of List(Of Dictionary(Of String, Object)))(Res)

            If output(0).Item("status") = "OK" Then
                ' Refreshes first, so labels and buttons show the received state before the
                ' success message appears.
                SearchTrfOutDoc(DocuID, CurBranch, fgTrfItem)
                MsgBox("รับสินค้าสำเร็จ", MsgBoxStyle.Information)
            Else
                MsgBox("รับสินค้าไม่สำเร็จ" & vbCrLf & output(0).Item("description"), MsgBoxStyle.Critical)
            End If

        Catch jsonEx As JsonException
            ' Handle the JsonException
            MsgBox("เกิดปัญหาการเชื่อมต่อ" & vbCrLf & Res, MsgBoxStyle.Critical)
        End Try

    End Sub

    ''' <summary>
    ''' For each detail line of documents that reference DocuID, asks FindShelfOnline for a shelf
    ''' and writes the result back by stockdetailid. A line with no fitting shelf gets ShelfID 0.
    ''' The update runs through Conn, which must already be open.
    ''' </summary>
    Private Sub AssignShelf()

        Dim strSQL As String = ""

        Dim dt As DataTable = New DataTable
        strSQL = "SELECT ICStockDetail.*, EMGoodDesign.ShelfZoneID, EMGood.GoodGroupID, EMGood.GoodBrandID"
        strSQL &= " FROM ICStockHD"
        strSQL &= " INNER JOIN ICStockDetail ON ICStockHD.DocuID=ICStockDetail.DocuID AND ICStockHD.DocuType=ICStockDetail.DocuType AND ICStockHD.DocuTypeCode=ICStockDetail.DocuTypeCode"
        strSQL &= " INNER JOIN EMGood ON ICStockDetail.GoodID=EMGood.GoodID"
        strSQL &= " INNER JOIN EMGOodDesign ON EMGood.GoodDesignID=EMGoodDesign.GoodDesignID"
        strSQL &= " WHERE ICStockHD.RefDocuID=" & DocuID
        strSQL &= " ORDER BY ICStockDetail.ListNo"

        dt = GetDataTable(strSQL, Conn)

        Dim ShelfID As Long = 0
        Dim Cmd As SqlClient.SqlCommand = New SqlClient.SqlCommand
        Cmd.Connection = Conn

        For Each dr As DataRow In dt.Rows

            ShelfID = FindShelfOnline(dr.Item("GoodBrandID"), dr.Item("GoodGroupID"), dr.Item("goodqty2"))

            Cmd.CommandText = "UPDATE ICStockDetail SET ShelfID=" & ShelfID _
                & " WHERE stockdetailid=" & dr.Item("stockdetailid")
            Cmd.ExecuteNonQuery()

        Next

    End Sub

    ''' <summary>
    ''' BoxQty is the total remaining quantity on a shelf across all goods, and the query lists only
    ''' shelves where this brand and group still have stock. Shelves come in ascending BoxQty order,
    ''' and the loop keeps overwriting, so the fullest shelf that still fits is returned. With
    ''' BoxQty 5, 12 and 20 and qty 8, the totals are 13 and 20 (both kept) and 28 (rejected),
    ''' giving the shelf at 12. The function returns 0 when no shelf fits.
    ''' </summary>
    Public Function FindShelfOnline(ByVal brand_id As Long, ByVal group_id As Long, ByVal qty As Long) As Long

        Dim strSQL As String = ""
        Dim bf_dt As DataTable = New DataTable

        strSql = "SELECT ICStockDetail.ShelfID, SUM(ICStockDetail.RemaQty) AS SumQty"
        strSql &= " ,(SELECT SUM(ICStockDetail_1.RemaQty) FROM ICStockDetail AS ICStockDetail_1 WHERE ICStockDetail_1.ShelfID=ICStockDetail.ShelfID) AS BoxQty"

        strSql &= " FROM ICStockDetail"
        strSql &= " INNER JOIN EMGood ON ICStockDetail.GoodID=EMGood.GoodID"
        strSql &= " INNER JOIN EMShelf ON ICStockDetail.ShelfID=EMShelf.ShelfID"
        strSql &= " WHERE ICStockDetail.BrchID=4017"
        strSql &= " AND EMGood.GoodBrandID=" & brand_id
        strSql &= " AND EMGood.GoodGroupID=" & group_id
        strSql &= " AND ICStockDetail.ShelfID IS NOT NULL"
        strSql &= " AND EMShelf.Floor='3OL'"

        strSql &= " GROUP BY ICStockDetail.ShelfID"
        strSql &= " HAVING SUM(ICStockDetail.RemaQty)>0"
        strSql &= " ORDER BY BoxQty"

        bf_dt = GetDataTable(strSql, Conn)

        Dim Limit As Integer = 25
        Dim ShelfID As Long = 0
        For Each dr As DataRow In bf_dt.Rows

            If dr.Item("BoxQty") + qty <= Limit Then
                ShelfID = dr.Item("ShelfID")
            End If
        Next

        bf_dt.Dispose()
        Return ShelfID

    End Function

    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click

        ' The finder dialog is modal. Cancel stops here, and any other result searches by the ID
        ' the dialog exposes.
        FrmICFindDocIn.ShowDialog()
        If FrmICFindDocIn.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If

        SearchTrfOutDoc(FrmICFindDocIn.FindTrfDocID, CurBranch, fgTrfItem)

    End Sub

    Private Sub CmdCancelTrfIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancelTrfIn.Click

        If MsgBox("ต้องการยกเลิกโอนสินค้าเข้าหน้าร้าน", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then Exit Sub

        CmdCancelTrfIn.Enabled = False

        Dim Res As String = ""
        ' Uses the same request and reply handling as receiving, but shows the message before
        ' refreshing. The cancel button stays disabled unless the refresh turns it back on.
        Res = TransferAPI("CANCELTRANSFERIN")
        Try
            ' Attempt to deserialize the JSON
            Dim output = JsonConvert.DeserializeObject(Of List(Of Dictionary(Of String, Object)))(Res)

            If output(0).Item("status") = "OK" Then
                MsgBox("ยกเลิกเรียบร้อย", MsgBoxStyle.Information)
                SearchTrfOutDoc(DocuID, CurBranch, fgTrfItem)
            Else
                MsgBox("ยกเลิกไม่สำเร็จ" & vbCrLf & output(0).Item("description"), MsgBoxStyle.Critical)
            End If

        Catch jsonEx As JsonException
            ' Handle the JsonException
            MsgBox("เกิดปัญหาการเชื่อมต่อ" & vbCrLf & Res, MsgBoxStyle.Critical)
        End Try
    End Sub

    Function WebClientREST_API(ByVal Endpoint As String, ByVal Headers As Dictionary(Of String, String), ByVal Parameters As String, ByVal JSONPayload As String)
        ' A blank endpoint returns a failure object without making any request.
        If Endpoint.Trim = "" Then Return "{""status"":""Failed"",""description"":""Endpoint is null.""}"

        Dim client As New WebClient
        Dim response As String

        ' Define the HTTP headers
        For Each kv In Headers
            client.Headers(kv.Key) = kv.Value
        Next
        ' Set after the caller's headers, so it always replaces any Content-Type passed in.
        client.Headers("Content-Type") = "application/json;charset=UTF-8"

        ' Combine the URL and parameters
        Endpoint = Endpoint & IIf(Parameters.Trim.Length > 0, "?" & Parameters.Trim, "")

        ' Make the POST request and get the response
        Try
            ' Any exception, including an HTTP error status, becomes a JSON failure object.
            ' JsonConvert.ToString quotes and escapes the message so the text stays valid JSON.
            response = client.UploadString(Endpoint, "POST", JSONPayload)
        Catch ex As Exception
            response = "{""status"":""Failed"",""description"":" & Newtonsoft.Json.JsonConvert.ToString(ex.Message) & "}"
        End Try

        Return response

    End Function

    Function TransferAPI(ByVal MethodName As String) As String
        Dim Endpoint As String = api_url
        Dim Headers As Dictionary(Of String, String) = New Dictionary(Of String, String)

        'send as a HTTP headers
        Headers.Add("username", CurUser.GetUserData("name"))
        Headers.Add("apikey", CurUser.GetUserData("bcrypt_hash"))
        Headers.Add("methodname", MethodName)

        ' CInt of True is -1 in Visual Basic, so Abs gives 1 when quantities are marked correct
        ' and 0 otherwise.
        Dim QtyCorrect As Integer = Math.Abs(CInt(OptQtyCorrect.Checked))

        '=================For loop
        Dim items() As Long = {DocuID}
        Dim FormItem As Dictionary(Of String, String) = New Dictionary(Of String, String)
        Dim jsonItems As List(Of Dictionary(Of String, String)) = New List(Of Dictionary(Of String, String))
        ' Runs once for the single DocuID. recvdate is not zero-padded, so month 3, day 7 is sent
        ' as year-3-7.
        For Each DocuItemID In items
            FormItem.Add("trfoutdocuid", DocuItemID.ToString)
            FormItem.Add("recvdate", TxtTrfInDate.Value.Year & "-" & Month(TxtTrfInDate.Value) & "-" & TxtTrfInDate.Value.Day)
            FormItem.Add("qtycorrect", QtyCorrect.ToString)
            FormItem.Add("posversion", POS_Version)
        Next
        jsonItems.Add(FormItem)
        '=================
        Dim Parameters As String = ""
        ' This array holds one Nothing element, so Join returns an empty string and no query
        ' string is added to the endpoint.
        Dim [ParamArray](0) As String 'Must be defined on its own for no parameters passed
        If [ParamArray] IsNot Nothing Then Parameters = Join([ParamArray], "&")

        ' The payload is a JSON array holding one object.
        Dim payload As String = Newtonsoft.Json.JsonConvert.SerializeObject(jsonItems)

        TransferAPI = WebClientREST_API(Endpoint, Headers, Parameters, payload)

    End Function

    ''' <summary>
    ''' Sends the receive call with no option or date checks and no confirmation, shows only the
    ''' status or the raw invalid reply, and then refreshes whatever the outcome.
    ''' </summary>
    Private Sub CmdTrfInAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTrfInAPI.Click

        Dim Res As String = ""
        Res = TransferAPI("TRANSFERIN")
        Try
            ' Attempt to deserialize the JSON
            Dim output = JsonConvert.DeserializeObject(Of List(Of Dictionary(Of String, Object)))(Res)

            MsgBox(output(0).Item("status"))
        Catch jsonEx As JsonException
            ' Handle the JsonException
            MsgBox("Invalid JSON" & vbCrLf & Res)
        End Try

        SearchTrfOutDoc(DocuID, CurBranch, fgTrfItem)

    End Sub

    ''' <summary>
    ''' Cancel counterpart of the handler above: no confirmation, shows the status or the raw reply,
    ''' and always refreshes.
    ''' </summary>
    Private Sub CmdCancelTrfInAPI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancelTrfInAPI.Click

        Dim Res As String = ""
        Res = TransferAPI("CANCELTRANSFERIN")
        Try
            ' Attempt to deserialize the JSON
            Dim output = JsonConvert.DeserializeObject(Of List(Of Dictionary(Of String, Object)))(Res)

            MsgBox(output(0).Item("status"))
        Catch jsonEx As JsonException
            ' Handle the JsonException
            MsgBox("Invalid JSON" & vbCrLf & Res)
        End Try

        SearchTrfOutDoc(DocuID, CurBranch, fgTrfItem)
    End Sub

    ''' <summary>
    ''' StockInfo, StoreInfo and CompanyInfo give the nested shape that Newtonsoft fills by matching
    ''' property names to JSON keys.
    ''' </summary>
    Public Class StockInfo
        Public Property sku As String
        Public Property stock As Integer
        Public Property cost As Decimal
    End Class

    Public Class StoreInfo
        Public Property storeName As String
        Public Property stocks As List(Of StockInfo)
    End Class

    Public Class CompanyInfo
        Public Property companyName As String
        Public Property stores As List(Of StoreInfo)
    End Class


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The first stock value is a quoted string; Newtonsoft converts it to Integer during
        ' deserialization.
        Dim jsonData As String = "{ ""companyName"": ""ACME Corp"", ""stores"": [{ ""storeName"": ""Main Store"", ""stocks"": [{ ""sku"": ""P0001"", ""stock"": ""10"", ""cost"": 100 }, { ""sku"": ""P0002"", ""stock"": 20, ""cost"": 200 }] }, { ""storeName"": ""Branch Store"", ""stocks"": [{ ""sku"": ""P0003"", ""stock"": 30, ""cost"": 300 }, { ""sku"": ""P0004"", ""stock"": 40, ""cost"": 400 }] }] }"
        Dim company As CompanyInfo = Newtonsoft.Json.JsonConvert.DeserializeObject(Of CompanyInfo)(jsonData)

        Console.WriteLine("Company Name: " & company.companyName)

        ' Writes the company, then each store, then each of that store's stock lines to the
        ' console, in the order they appear in the JSON.
        For Each store As StoreInfo In company.stores
            Console.WriteLine("Store Name: " & store.storeName)

            For Each stock As StockInfo In store.stocks
                Console.WriteLine("SKU: " & stock.sku & ", Stock: " & stock.stock & ", Cost: " & stock.cost)
            Next
        Next


    End Sub


End Class
End Namespace
