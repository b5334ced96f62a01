' Dialog that lists return-to-vendor stock documents (DocuType 710, DocuTypeCode 2) sent from one
' source branch in a chosen month and year, filtered by status, and hands back the picked
' document's ID. The caller sets SrceBrchID before the form loads. On load the grid, its colour
' styles and the month/year pickers are set up, and then a search runs at once. A search maps the
' selected option to a status code and passes it to LoadRTVDoc, which queries the database and
' refills the grid. Double-clicking a row stores its DocID and closes the dialog with OK.
Imports C1.Win.C1FlexGrid
Namespace POS
Public Class FrmSelectRTVDoc
    ''' <summary>
    ''' Filled on double-click. The caller should read it only after the dialog returns OK.
    ''' </summary>
    Public DocID As Long
    ''' <summary>
    ''' Used by every query, including the first one run from Load, so it must be set before the
    ''' form is shown.
    ''' </summary>
    Public SrceBrchID As Long

    ''' <summary>
    ''' Month runs 1 to 12. Status "N" or "Y" is matched directly against TransferFlag. "CN" instead
    ''' means not yet transferred but with a CNFlag present.
    ''' </summary>
    Private Sub LoadRTVDoc(ByVal Month As Integer, ByVal Year As Integer, ByVal Status As String)
        Dim SQL As String
        Dim DT As DataTable

        SQL = "SELECT ICStockHD.DocuID,ICStockHD.DocuNo,ICStockHD.DocuDate,ICStockHD.RTVNo,ICStockHD.Remark2,ICStockHD.TransferFlag,ICStockHD.CNFlag,ICStockHD.DeliveryDate"
        SQL &= " FROM ICStockHD"
        SQL &= " INNER JOIN ICStockTransfer ON ICStockHD.DocuID=ICStockTransfer.DocuID"
        SQL &= " WHERE ICStockTransfer.SrceBrchID=" & SrceBrchID
        SQL &= " AND Year(ICStockHD.DocuDate)=" & Year
        SQL &= " AND Month(ICStockHD.DocuDate)=" & Month
        SQL &= " AND ICStockHD.DocuType=710"
        SQL &= " AND ICStockHD.DocuTypeCode=2"
        If Status = "CN" Then
            SQL &= " AND ICStockHD.CNFlag IS NOT NULL"
            SQL &= " AND ICStockHD.TransferFlag='N'"
        Else
            SQL &= " AND ICStockHD.TransferFlag='" & Status & "'"
        End If
        ' Grouping on every selected column leaves one row per header, even when a document joins
        ' to several ICStockTransfer rows.
        SQL &= " GROUP BY ICStockHD.DocuID,ICStockHD.DocuNo,ICStockHD.DocuDate,ICStockHD.RTVNo,ICStockHD.Remark2,ICStockHD.TransferFlag,ICStockHD.CNFlag,ICStockHD.DeliveryDate"
        SQL &= " ORDER BY ICStockHD.DocuDate,ICStockHD.DocuNo"

        DT = GetDataTable(SQL, Conn)

        ' Dropping to 1 first clears old data rows but keeps header row 0. Each data row then
        ' lands one grid row lower, so DataTable row 0 fills grid row 1.
        fgRTVDoc.Rows.Count = 1
        fgRTVDoc.Rows.Count = DT.Rows.Count + 1

        For Each DR As DataRow In DT.Rows
            fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "DocID") = DR("DocuID")
            fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "DocDate") = DR("DocuDate")
            fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "ShipDate") = DR("DeliveryDate")
            fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "DocNo") = DR("DocuNo")
            fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "RTVNo") = DR("RTVNo")
            fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "Remark") = DR("Remark2")
            ' TransferFlag 'Y' is checked first, so a transferred row that also has a CNFlag still
            ' gets the "Yes" style. Style names must match those added in Load.
            If DR("TransferFlag") = "Y" Then
                fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "Status") = "คลังรับของแล้ว"
                fgRTVDoc.SetCellStyle((DT.Rows.IndexOf(DR) + 1), fgRTVDoc.Cols("Status").Index, "Yes")
            ElseIf IsDBNull(DR("CNFlag")) = False Then
                fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "Status") = "บัญชีเปิดบิลแล้ว"
                fgRTVDoc.SetCellStyle((DT.Rows.IndexOf(DR) + 1), fgRTVDoc.Cols("Status").Index, "ACC")
            Else
                fgRTVDoc((DT.Rows.IndexOf(DR) + 1), "Status") = "รอรับของ"
                fgRTVDoc.SetCellStyle((DT.Rows.IndexOf(DR) + 1), fgRTVDoc.Cols("Status").Index, "Pending")
            End If
        Next

        fgRTVDoc.AutoSizeCols()
        DT.Dispose()
    End Sub

    Private Sub FrmSelectRTVDoc_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Style As CellStyle
        Dim i As Integer

        fgRTVDoc.Rows.Count = 1
        fgRTVDoc.Cols.Count = 7
        ' Column 0 holds the hidden DocID, so it is not a fixed column.
        fgRTVDoc.Cols.Fixed = 0

        fgRTVDoc.Cols(0).Name = "DocID"
        fgRTVDoc.Cols(1).Name = "DocNo"
        fgRTVDoc.Cols(2).Name = "DocDate"
        fgRTVDoc.Cols(3).Name = "ShipDate"
        fgRTVDoc.Cols(4).Name = "RTVNo"
        fgRTVDoc.Cols(5).Name = "Remark"
        fgRTVDoc.Cols(6).Name = "Status"

        fgRTVDoc.Cols("DocDate").Caption = "วันที่เอกสาร"
        fgRTVDoc.Cols("ShipDate").Caption = "กำหนดส่ง"
        fgRTVDoc.Cols("DocNo").Caption = "เลขที่เอกสาร"
        fgRTVDoc.Cols("RTVNo").Caption = "เลขที่ RTV"
        fgRTVDoc.Cols("Remark").Caption = "หมายเหตุ"
        fgRTVDoc.Cols("Status").Caption = "สถานะ"
        fgRTVDoc.Cols("Status").TextAlign = TextAlignEnum.CenterCenter

        fgRTVDoc.Cols("DocID").Visible = False

        Style = fgRTVDoc.Styles.Add("Pending")
        Style.ForeColor = Color.Red

        Style = fgRTVDoc.Styles.Add("Yes")
        Style.ForeColor = Color.ForestGreen

        Style = fgRTVDoc.Styles.Add("ACC")
        Style.ForeColor = Color.DarkGoldenrod

        ' Offers the previous, current and next year.
        For i = -1 To 1
            CmbYear.Items.Add(Today.Year + i)
        Next
        CmbYear.Text = Today.Year
        For i = 1 To 12
            CmbMonth.Items.Add(MonthName(i))
        Next
        ' The index is zero-based, so month 3 selects index 2. CmdSearch adds the 1 back.
        CmbMonth.SelectedIndex = Today.Month - 1

        CmdSearch_Click(sender, e)
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        Dim Status As String

        If CmbYear.SelectedIndex = -1 Or CmbMonth.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกเดือน/ปี", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Status = ""
        ' Any state other than these two options falls through to "Y", the transferred documents.
        If OptPending.Checked = True Then
            Status = "N"
        ElseIf OptCNIssued.Checked = True Then
            Status = "CN"
        Else
            Status = "Y"
        End If

        LoadRTVDoc(CmbMonth.SelectedIndex + 1, Int(CmbYear.SelectedItem), Status)
    End Sub

    Private Sub fgRTVDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgRTVDoc.DoubleClick
        ' A count of 1 means only the header row is present, so there is nothing to pick.
        If fgRTVDoc.Rows.Count < 2 Then
            Exit Sub
        End If

        DocID = fgRTVDoc(sender.row, "DocID")

        ' Setting OK tells the caller that DocID is valid.
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
End Namespace
