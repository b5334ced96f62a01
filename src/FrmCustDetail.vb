' Lets a user find a sales invoice header in the current branch by its ID, view its buyer details
' and line items, correct the buyer's billing and tax details, and print the invoice slip. A
' successful search stores the header in dt_bill, and both saving and printing read row 0 of it,
' so a search must come first. Address entry cascades: a postcode loads provinces, a province
' loads amphurs and an amphur loads districts. Code that restores stored values calls these
' handlers in that same order. CustDetail carries pipe-separated buyer details into the form on
' load, and the clear link resets it for the caller to read back.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace POS
Public Class FrmCustDetail
    ''' <summary>
    ''' Report logon and document objects are kept at form level. CmdPrint_Click reloads the report
    ''' file and reapplies the logon to the report's tables on each print.
    ''' </summary>
    Dim crConnectionInfo As New ConnectionInfo, crtableLogoninfos As New TableLogOnInfos, crtableLogoninfo As New TableLogOnInfo
    Dim cryRpt As New ReportDocument, CrTables As Tables, CrTable As Table
    ''' <summary>
    ''' Pipe-separated buyer details that the caller sets before Load, in the order name, tel,
    ''' address, district, amphur, province, postcode at indices 0 to 6. Load needs at least seven
    ''' fields and skips index 5, because provinces come from the postcode lookup.
    ''' </summary>
    Public CustDetail As String
    ''' <summary>
    ''' Nothing until the first successful search. CmdPrint_Click checks for this, but UpdateBill
    ''' does not.
    ''' </summary>
    Dim dt_bill As DataTable
    Dim dt_items As DataTable

    ''' <summary>
    ''' Matches the bill either as a number (Val, so "00123" finds 123, and non-numeric text gives
    ''' 0) or as literal text against the ID written out, only within CurBranch. Single quotes
    ''' are doubled so the text stays one SQL string literal.
    ''' </summary>
    Function SearchBill(ByVal search_key As String) As DataTable
        Dim SQL As String
        SQL = "SELECT * FROM SOInvHD"
        SQL &= " WHERE (SOInvID=" & Val(search_key)
        SQL &= " OR CONVERT(nvarchar(20),SOInvID)='" & search_key.Trim.Replace("'", "''") & "')"
        SQL &= " AND BrchID=" & CurBranch
        Return GetDataTable(SQL, Conn)
    End Function

    ''' <summary>
    ''' Returns the bill's lines in ListNo order, with GoodCode added from EMGood. The inner join
    ''' leaves out any line whose GoodID has no EMGood row.
    ''' </summary>
    Function BillItems(ByVal soinvid As Long) As DataTable
        Dim SQL As String
        SQL = "SELECT EMGood.GoodCode,SOInvDT.* FROM SOInvDT"
        SQL &= " INNER JOIN EMGood ON SOInvDT.GoodID=EMGood.GoodID"
        SQL &= " WHERE SOInvDT.SOInvID=" & soinvid
        SQL &= " ORDER BY ListNo"
        Return GetDataTable(SQL, Conn)
    End Function

    ''' <summary>
    ''' Writes the form's buyer fields into the header of dt_bill's row 0 through parameters. An
    ''' unselected Amphur or District becomes an empty string through &amp; "", while Province
    ''' stores the combo's display text and not its Province_ID. Returns True once ExecuteNonQuery
    ''' finishes, and a database error comes back as an exception, not as False.
    ''' </summary>
    Function UpdateBill() As Boolean
        Dim cmd = New SqlClient.SqlCommand
        Dim SQL As String
        SQL = "UPDATE SOInvHD SET"
        SQL &= " BillTAXID=@BillTAXID"
        SQL &= ",BillBrchTxt=@BillBrchTxt"
        SQL &= ",ContactName=@ContactName"
        SQL &= ",BillAddr1=@BillAddr1"
        SQL &= ",District=@District"
        SQL &= ",Amphur=@Amphur"
        SQL &= ",Province=@Province"
        SQL &= ",PostCode=@PostCode"
        SQL &= ",Tel=@Tel"
        SQL &= " WHERE SOInvID=" & dt_bill.Rows(0)("SOInvID")
        With cmd
            .Connection = Conn
            .CommandText = SQL
            .Parameters.AddWithValue("@BillTAXID", TxtTaxID.Text.Trim)
            .Parameters.AddWithValue("@BillBrchTxt", TxtBranch.Text.Trim)
            .Parameters.AddWithValue("@ContactName", TxtFullName.Text.Trim)
            .Parameters.AddWithValue("@BillAddr1", TxtAddr1.Text.Trim)
            .Parameters.AddWithValue("@District", CmbDistrict.SelectedValue & "")
            .Parameters.AddWithValue("@Amphur", CmbAmphur.SelectedValue & "")
            .Parameters.AddWithValue("@Province", CmbProvince.Text)
            .Parameters.AddWithValue("@PostCode", TxtPostcode.Text.Trim)
            .Parameters.AddWithValue("@Tel", TxtTel.Text.Trim)
            .ExecuteNonQuery()
        End With
        Return True
    End Function

    Private Sub FrmInvDetail_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Dim dt As DataTable
        Dim sp() As String
        Dim dtProvince As DataTable

        '----ช่องทาง Online----
        dt = LoadBaseData("BrchOnline")
        CmbOnlineChannel.DataSource = dt
        CmbOnlineChannel.ValueMember = "Val"
        CmbOnlineChannel.DisplayMember = "Txt"
        CmbOnlineChannel.SelectedIndex = -1

        'ข้อมูลผู้ซื้อ
        If Not CustDetail = "" Then
            sp = Split(CustDetail, "|")
            TxtFullName.Text = sp(0)                ' ชื่อ
            TxtTel.Text = sp(1)                     ' โทร
            TxtAddr1.Text = sp(2)                   ' ที่อยู่
            TxtPostcode.Text = sp(6)                ' รหัสไปรษณย์
            dtProvince = LoadProvince(TxtPostcode.Text)
            If dtProvince.Rows.Count = 0 Then
                MsgBox("รหัสไปรษณีย์ไม่ถูกต้อง", MsgBoxStyle.Critical)
                dtProvince.Dispose()
            Else
                CmbProvince.DataSource = dtProvince
                CmbProvince.ValueMember = "Province_ID"
                CmbProvince.DisplayMember = "Province_Name"
                ' Binding a DataSource in code does not raise SelectionChangeCommitted, so the
                ' handler is called directly. It fills the amphur list for the province the
                ' binding selected, and only then can the stored amphur value be matched.
                CmbProvince_SelectionChangeCommitted(sender, e)

                ' If sp(4) matches no amphur, SelectedIndex stays at the -1 the province handler
                ' set. The amphur handler then exits early and the district list is not reloaded.
                CmbAmphur.SelectedValue = sp(4)         ' เขต/อำเภอ
                CmbAmphur_SelectionChangeCommitted(sender, e)
                CmbDistrict.SelectedValue = sp(3)       ' แขวง/ตำบล
            End If

        End If

        TxtFullName.Focus()
        TxtFullName.SelectAll()

        '----รายการสินค้า----
        fgGoodsList.Rows.Count = 1
        fgGoodsList.Cols.Count = 7

        fgGoodsList.Cols(0).Name = "No"
        fgGoodsList.Cols(1).Name = "Code"
        fgGoodsList.Cols(2).Name = "Desc"
        fgGoodsList.Cols(3).Name = "Qty"
        fgGoodsList.Cols(4).Name = "Price"
        fgGoodsList.Cols(5).Name = "Disc"
        fgGoodsList.Cols(6).Name = "Amount"

        ' Qty shows as a whole number and the money columns show two decimals.
        fgGoodsList.Cols(3).Format = "n0"
        fgGoodsList.Cols(4).Format = "n2"
        fgGoodsList.Cols(5).Format = "n2"
        fgGoodsList.Cols(6).Format = "n2"

        fgGoodsList(0, "No") = "No"
        fgGoodsList(0, "Code") = "Code"
        fgGoodsList(0, "Desc") = "Description"
        fgGoodsList(0, "Qty") = "Qty"
        fgGoodsList(0, "Price") = "Price"
        fgGoodsList(0, "Disc") = "Discount"
        fgGoodsList(0, "Amount") = "Amount"

        fgGoodsList.AutoSizeCols()
    End Sub

    Private Sub CmbProvince_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CmbProvince.SelectionChangeCommitted
        Dim dt As DataTable
        ' With no province chosen there is nothing to load, and the amphur list keeps its earlier
        ' contents.
        If CmbProvince.SelectedIndex = -1 Then Exit Sub
        dt = LoadAmphur(CmbProvince.SelectedValue)
        CmbAmphur.DataSource = dt
        CmbAmphur.ValueMember = "Amphur"
        CmbAmphur.DisplayMember = "Amphur"
        ' Cleared so the user must pick an amphur, which in turn loads the districts.
        CmbAmphur.SelectedIndex = -1
    End Sub

    Private Sub TxtPostcode_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtPostcode.KeyPress
        Dim dt As DataTable
        ' Only Enter starts the lookup, and other keys type normally.
        If e.KeyChar = Chr(13) Then
            dt = LoadProvince(TxtPostcode.Text.Trim)
            ' An unknown postcode leaves the province list as it was.
            If dt.Rows.Count = 0 Then
                MsgBox("รหัสไปรษณีย์ไม่ถูกต้อง", MsgBoxStyle.Critical)
                dt.Dispose()
                Exit Sub
            End If
            CmbProvince.DataSource = dt
            CmbProvince.ValueMember = "Province_ID"
            CmbProvince.DisplayMember = "Province_Name"
            CmbProvince_SelectionChangeCommitted(sender, e)
        End If
    End Sub

    Private Sub CmbAmphur_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles CmbAmphur.SelectionChangeCommitted
        Dim dt As DataTable
        If CmbAmphur.SelectedIndex = -1 Then Exit Sub
        dt = LoadDistrict(CmbAmphur.SelectedValue)
        CmbDistrict.DataSource = dt
        CmbDistrict.ValueMember = "District"
        CmbDistrict.DisplayMember = "District"
        CmbDistrict.SelectedIndex = -1
    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdSave.Click
        ' Name, phone and address are required, and a district must be chosen as well.
        If TxtFullName.Text.Trim = "" Or TxtTel.Text.Trim = "" Or TxtAddr1.Text.Trim = "" Then
            MsgBox("ชื่อหรือที่อยู่ไม่สมบูรณ์", MsgBoxStyle.Critical)
            Exit Sub
        End If
        If CmbDistrict.SelectedIndex = -1 Then
            MsgBox("ที่อยู่ไม่สมบูรณ์", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' UpdateBill reads row 0 of dt_bill, and CmdSave is switched on after a successful search.
        If UpdateBill() = True Then
            MsgBox("บันทึกสำเร็จ", MsgBoxStyle.Information)
        Else
            MsgBox("ไม่สามารถบันทึกได้", MsgBoxStyle.Critical)
        End If

    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdCancel.Click
        ' When the form is shown with ShowDialog, setting DialogResult closes it, and CustDetail
        ' is left as it came in.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub LinkLblClear_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLblClear.LinkClicked
        If MsgBox("ต้องการล้างข้อมูลลูกค้าของบิลนี้?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Seven separators give eight empty fields, which is enough for the caller's indices 0 to
        ' 6. Nothing is written to the database here: the caller gets OK and reads CustDetail.
        CustDetail = ""
        CustDetail &= "|"   ' ชื่อ
        CustDetail &= "|"   ' โทร
        CustDetail &= "|"   ' ที่อยู่
        CustDetail &= "|"   ' แขวง/ตำบล
        CustDetail &= "|"   ' เขต/อำเภอ
        CustDetail &= "|"   ' จังหวัด
        CustDetail &= "|"   ' รหัสไปรษณีย์
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TxtBillSearch_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TxtBillSearch.KeyPress
        If e.KeyChar = Chr(13) Then

            ' An unknown number leaves the bill found before (and shown) as the one to save.
            Dim found As DataTable = SearchBill(TxtBillSearch.Text.Trim)

            If found.Rows.Count = 0 Then
                MsgBox("ไม่พบเลขที่ใบเสร็จ", MsgBoxStyle.Critical)
                found.Dispose()
                Exit Sub
            End If
            dt_bill = found

            '------ Found -------------------------------------------------------------------------------------

            'แสดงลูกค้า
            TxtFullName.Text = dt_bill.Rows(0)("ContactName") & ""              ' ชื่อ
            TxtTaxID.Text = dt_bill.Rows(0)("BillTAXID") & ""
            TxtBranch.Text = dt_bill.Rows(0)("BillBrchTxt") & ""
            TxtTel.Text = dt_bill.Rows(0)("Tel") & ""                     ' โทร
            TxtAddr1.Text = dt_bill.Rows(0)("BillAddr1") & ""                   ' ที่อยู่
            TxtPostcode.Text = dt_bill.Rows(0)("PostCode") & ""                ' รหัสไปรษณย์
            ' Reuses the postcode handler so the province and amphur lists exist before the stored
            ' Amphur and District are selected. The order matters. A bill with no postcode yet
            ' has no address to show.
            If TxtPostcode.Text <> "" Then
                ' e already holds Enter at this point, and the same args go to the postcode
                ' handler, whose Enter check must pass for the lists to load. An unknown stored
                ' postcode shows the error and leaves the earlier lists in place.
                e.KeyChar = Chr(13)
                TxtPostcode_KeyPress(sender, e)

                CmbAmphur.SelectedValue = dt_bill.Rows(0)("Amphur")         ' เขต/อำเภอ
                CmbAmphur_SelectionChangeCommitted(sender, e)

                CmbDistrict.SelectedValue = dt_bill.Rows(0)("District")       ' แขวง/ตำบล
            End If

            '----- แสดงรายการ -----
            dt_items = BillItems(dt_bill.Rows(0)("SOInvID"))
            ' One grid row per item plus the header row, and any old rows beyond this are dropped.
            fgGoodsList.Rows.Count = dt_items.Rows.Count + 1
            For Each r As DataRow In dt_items.Rows
                ' IndexOf(r) + 1 skips the header row, so the first item goes to grid row 1.
                fgGoodsList(dt_items.Rows.IndexOf(r) + 1, "No") = r("ListNo")
                fgGoodsList(dt_items.Rows.IndexOf(r) + 1, "Code") = r("GoodCode")
                fgGoodsList(dt_items.Rows.IndexOf(r) + 1, "Desc") = r("GoodName")
                fgGoodsList(dt_items.Rows.IndexOf(r) + 1, "Qty") = r("GoodQty2")
                fgGoodsList(dt_items.Rows.IndexOf(r) + 1, "Price") = r("GoodPrice2")
                fgGoodsList(dt_items.Rows.IndexOf(r) + 1, "Disc") = r("GoodDiscAmnt")
                ' Amount is computed, not read. For example, a quantity of 3 at a price of 25.00
                ' with a discount of 5.00 gives 3 * 25.00 - 5.00 = 70.00.
                fgGoodsList(dt_items.Rows.IndexOf(r) + 1, "Amount") = r("GoodQty2") * r("GoodPrice2") - r("GoodDiscAmnt")
            Next
            fgGoodsList.AutoSizeCols()

            '-----
            CmdSave.Enabled = True
            ' Clearing the box lets the next number be typed straight away, while the bill on
            ' screen stays in dt_bill.
            TxtBillSearch.Clear()
        End If
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdPrint.Click
        If dt_bill Is Nothing Then
            MsgBox("ไม่พบเลขที่ใบเสร็จ", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim prdg As New PrintDialog
        ' Cancelling the printer dialog stops before anything is loaded, printed or counted.
        If prdg.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        cryRpt.Load(Application.StartupPath + "\Report\POS_Slip.rpt")
        With crConnectionInfo
            .ServerName = dbServer
            .DatabaseName = dbName
            .UserID = dbUser
            .Password = dbPass
        End With

        CrTables = cryRpt.Database.Tables
        ' Every report table gets the same server, database and credentials, so the report reads
        ' from the database the application is using.
        For Each CrTable As Table In CrTables
            crtableLogoninfo = CrTable.LogOnInfo
            crtableLogoninfo.ConnectionInfo = crConnectionInfo
            CrTable.ApplyLogOnInfo(crtableLogoninfo)
        Next

        cryRpt.PrintOptions.PrinterName = prdg.PrinterSettings.PrinterName

        ' dt_bill holds the searched bill (checked at the top).
        cryRpt.SetParameterValue("SOInvID", dt_bill.Rows(0)("SOInvID"))
        ' Prints one copy, uncollated, with start and end page 0, which prints all pages.
        cryRpt.PrintToPrinter(1, False, 0, 0)

        'Save PrintHist
        Dim cmd As SqlClient.SqlCommand

        Dim SQL As String
        ' The count is raised after the print call returns. If PrintTime is NULL in the row, NULL
        ' + 1 stays NULL in SQL.
        SQL = "UPDATE SOInvHD SET PrintTime=PrintTime+1 WHERE SOInvID=" & dt_bill.Rows(0)("SOInvID")
        cmd = New SqlClient.SqlCommand
        cmd.CommandText = SQL
        cmd.Connection = Conn
        cmd.ExecuteNonQuery()
        cmd.Dispose()
    End Sub

End Class
End Namespace
