' Fills the point-of-sale screen's side panels and wires its load, keyboard and grid events. On
' load it can prepare the slip report with database logon details and a slip printer name kept in
' config.ini. It then builds the sale grid, clears the screen, fills the news and branch-sale
' grids through RefreshInfo, and starts Timer1. ShowBrchSale writes a hidden ratio in column 6
' that fgBranchSale_OwnerDrawCell reads back to draw a bar in column 5, so both must agree on
' column positions. Function keys on key-up and Ctrl shortcuts on key-down route to the toolbar
' click handlers.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.IO

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks one coupon at random from the POSCoupon rows whose SOInvID is NULL, and returns an
    ''' empty string when there are none. With 5 such rows, r.Next(0, 5) yields an index from 0 to
    ''' 4, because the upper bound is exclusive.
    ''' </summary>
    Public Function GetCouponCode() As String
        Dim dt As DataTable
        Dim Str As String
        Dim ret As String
        Dim r As New Random
        Dim Counter As Long = 0

        ret = ""
        Str = "SELECT * FROM POSCoupon"
        Str = Str + " WHERE SOInvID IS NULL"
        dt = GetDataTable(Str, Conn)

        If dt.Rows.Count > 0 Then
            ret = dt.Rows(r.Next(0, dt.Rows.Count))("CouponCode")
        End If

        dt.Dispose()
        Return ret
    End Function

    ''' <summary>
    ''' Fills fg with one row per active inventory of branch type 1000 or 1001, ordered by the day's
    ''' net sale descending, and then appends a Total footer row. Net sale is the sum of GoodAmnt
    ''' times the header's Sign, so rows with a negative Sign subtract from the total.
    ''' </summary>
    Private Sub ShowBrchSale(SaleDate As Date, fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Str As String
        Dim i As Integer
        Dim dt As DataTable
        ' VB starts these Singles at 0, and they build up over the loop to feed the footer.
        Dim ToTalNetSale, TotalSumNetsale, TotalNetsaleValue As Single
        Dim BrchTarget As Single
        Dim ProgressPC As Single
        Dim cs1 As C1.Win.C1FlexGrid.CellStyle

        ' The outer EMInve rows join three subqueries. tbl holds the day's sales per inventory
        ' name, tblSum the month's sales per InveID (0 when there are none), and tblTarget the
        ' IncenStep1_PC value for that year and month. ISNULL turns missing sales or targets into
        ' 0 and a missing grade into '0'.
        Str = "SELECT     ISNULL(EMBrch.BrchGrade,'0') AS BrchGrade,EMInve.InveNameEng, ISNULL(tbl.NetSale, 0) AS NetSale, tblSum.SumNetSale,ISNULL(tblTarget.IncenStep1,0) AS IncenStep1"
        Str += " FROM            EMInve LEFT OUTER JOIN"
        Str += "  (SELECT        EMInve_1.InveNameEng, SUM(SOInvDT.GoodAmnt*SOInvHD.Sign) AS NetSale"
        Str += "  FROM            SOInvDT INNER JOIN"
        Str += "  SOInvHD ON SOInvDT.SOInvID = SOInvHD.SOInvID RIGHT OUTER JOIN"
        Str += " EMInve AS EMInve_1 ON SOInvDT.InveID = EMInve_1.InveID"
        ' The date literal is built as month/day/year. For example, day 7 of month 3 becomes
        ' '3/7/' followed by the year.
        Str += " WHERE        (SOInvHD.DocuDate = '" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "')"
        Str += " GROUP BY EMInve_1.InveNameEng) AS tbl ON EMInve.InveNameEng = tbl.InveNameEng INNER JOIN"
        Str += " EMBrch ON EMInve.BrchID = EMBrch.BrchID INNER JOIN"
        Str += " (SELECT        EMInve_2.InveID, ISNULL(tblSumNetSale.SumNetSale, 0) AS SumNetSale"
        Str += " FROM            EMInve AS EMInve_2 LEFT OUTER JOIN"
        Str += " (SELECT        SOInvDT_1.InveID, SUM(SOInvDT_1.GoodAmnt*SOInvHD_1.Sign) AS SumNetSale"
        Str += " FROM            SOInvHD AS SOInvHD_1 INNER JOIN"
        Str += " SOInvDT AS SOInvDT_1 ON SOInvHD_1.SOInvID = SOInvDT_1.SOInvID"
        ' The month figure filters on YEAR and MONTH of DocuDate, so it covers the whole calendar
        ' month of SaleDate, including days after SaleDate.
        Str += " WHERE        (YEAR(SOInvHD_1.DocuDate) = " & SaleDate.Year & ") AND (MONTH(SOInvHD_1.DocuDate) = " & SaleDate.Month & ")"
        Str += " GROUP BY SOInvDT_1.InveID) AS tblSumNetSale ON EMInve_2.InveID = tblSumNetSale.InveID INNER JOIN"
        Str += "                                                 EMBrch AS EMBrch_1 ON EMInve_2.BrchID = EMBrch_1.BrchID"
        ' The inner join to tblSum limits the result to active inventories of the listed branch
        ' types, and the final WHERE applies the same filter to the outer branch.
        Str += "                       WHERE        (EMBrch_1.BrchTypeID IN(1000,1001)) AND EMBrch_1.Active=1) AS tblSum ON EMInve.InveID = tblSum.InveID"
        Str += " LEFT JOIN (Select BrchID,ISNULL(IncenStep1_PC,0) AS IncenStep1 From EMBrchTarget Where TargetYear=" & SaleDate.Year & " AND TargetMonth=" & SaleDate.Month & " ) AS tblTarget ON EMBrch.BrchID=tblTarget.BrchID"
        Str += " WHERE        (EMBrch.BrchTypeID IN(1000,1001)) AND EMBrch.Active=1"
        Str += " ORDER BY NetSale DESC, EMInve.InveNameEng"

        dt = GetDataTable(Str, Conn)

        ' Setting the count to 1 first drops the old data rows but keeps the header. The count is
        ' then set to one header row plus one row per result.
        fg.Rows.Count = 1
        fg.Rows.Count = dt.Rows.Count + 1
        fg.Cols.Count = 8
        ' Branch name and grade are fixed columns, so they stay in view when the grid scrolls.
        fg.Cols.Fixed = 2

        fg(0, 0) = "สาขา"
        fg(0, 1) = "Grade"
        fg(0, 2) = "Net Sale"
        fg(0, 3) = "สะสมเดือน " & SaleDate.Month & "/" & SaleDate.Year

        fg(0, 4) = "เป้าขาย"
        fg(0, 5) = "Progress"
        fg(0, 6) = "Value"
        fg(0, 7) = "AccuNetsale"

        fg.Cols(2).Format = "#,##0.00"
        fg.Cols(3).Format = "#,##0.00"
        fg.Cols(4).Format = "#,##0.00"
        ' Columns 4, 6 and 7 are hidden. Column 6 carries the raw ratio that the owner-draw
        ' handler reads, and column 7 the amount expected to date.
        fg.Cols(4).Visible = False
        fg.Cols(6).Visible = False
        fg.Cols(7).Visible = False
        fg.Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        ' The per-row styles added below start from an empty style set on each refresh.
        fg.Styles.Clear()

        For i = 1 To dt.Rows.Count
            ' BrchTarget spreads the monthly target evenly over the days of the month, and
            ' ProgressPC is that daily share times today's day number. A target of 310,000 in a
            ' 31-day month, on day 10, gives 10,000 per day and 100,000 expected. ProgressPC uses
            ' the workstation's date, not SaleDate.
            BrchTarget = CSng(dt.Rows(i - 1)("IncenStep1")) / Date.DaysInMonth(SaleDate.Year, SaleDate.Month)
            ProgressPC = DateTime.Today.Day * BrchTarget
            fg(i, 0) = dt.Rows(i - 1)("InveNameEng")
            fg(i, 1) = dt.Rows(i - 1)("BrchGrade")
            fg(i, 2) = dt.Rows(i - 1)("NetSale")
            fg(i, 3) = dt.Rows(i - 1)("SumNetSale")
            fg(i, 4) = dt.Rows(i - 1)("IncenStep1")
            ' A zero target would divide by zero, so that case shows 0% with a ratio of 0.
            ' Otherwise the ratio is month sale divided by target: 80,000 against 100,000 gives
            ' 0.8, shown as 80%.
            If CSng(dt.Rows(i - 1)("IncenStep1")) <> 0 Then
                fg(i, 5) = Format(CSng(dt.Rows(i - 1)("SumNetSale")) / CSng(dt.Rows(i - 1)("IncenStep1")), "0%")
                fg(i, 6) = CSng(dt.Rows(i - 1)("SumNetSale")) / CSng(dt.Rows(i - 1)("IncenStep1"))
            Else
                fg(i, 5) = "0%"
                fg(i, 6) = 0
            End If
            fg(i, 7) = ProgressPC
            ' Each row gets its own named style so its text colour can differ from other rows. The
            ' colour is red when the month sale is below the amount expected to date, and black
            ' otherwise.
            cs1 = fg.Styles.Add("ForeColor" & i)

            If ProgressPC > CSng(dt.Rows(i - 1)("SumNetSale")) Then
                cs1.ForeColor = Color.Red
            Else
                cs1.ForeColor = Color.Black
            End If
            fg.Rows(i).Style = cs1
            ToTalNetSale = ToTalNetSale + CSng(dt.Rows(i - 1)("NetSale"))
            TotalSumNetsale = TotalSumNetsale + CSng(dt.Rows(i - 1)("SumNetSale"))
        Next

        'Add Footer
        fg.Rows.Count = fg.Rows.Count + 1
        ' The footer uses the row just appended. Only the day and month sale columns get totals.
        fg(fg.Rows.Count - 1, 0) = "Total"
        fg(fg.Rows.Count - 1, 2) = ToTalNetSale
        fg(fg.Rows.Count - 1, 3) = TotalSumNetsale


        fg.AutoSizeCols()
        dt.Clear()

        ' OwnerDraw mode makes the grid raise OwnerDrawCell, which fgBranchSale_OwnerDrawCell
        ' handles for fgBranchSale.
        fg.DrawMode = C1.Win.C1FlexGrid.DrawModeEnum.OwnerDraw
    End Sub


    ''' <summary>
    ''' Draws a bar behind the Progress text in column 5. Its width comes from the hidden ratio in
    ''' column 6, capped at the full column width, so 0.6 in a 100-pixel column gives a 60-pixel
    ''' bar. A ratio of 0.8 or more draws green, below 0.5 draws red, and anything in between draws
    ''' khaki.
    ''' </summary>
    Private Sub fgBranchSale_OwnerDrawCell(sender As Object, e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles fgBranchSale.OwnerDrawCell

        ' Only data rows of column 5 are painted here; every other cell keeps the grid's default
        ' drawing.
        If fgBranchSale.Cols(e.Col).Index = 5 And e.Row > 0 Then
            Dim fillBrush As Brush
            Dim borderBrush As Brush
            Dim rcIcon As Rectangle = fgBranchSale.GetCellRect(e.Row, 5)
            If CDec(fgBranchSale(e.Row, 6)) >= 1 Then
                rcIcon.Width = fgBranchSale.Cols(e.Col).WidthDisplay
            Else
                rcIcon.Width = fgBranchSale.Cols(e.Col).WidthDisplay * CDec(fgBranchSale(e.Row, 6))
            End If

            If CDec(fgBranchSale(e.Row, 6)) >= 0.8D Then
                fillBrush = Brushes.PaleGreen
                borderBrush = Brushes.LimeGreen
            ElseIf CDec(fgBranchSale(e.Row, 6)) < 0.5D Then
                fillBrush = Brushes.LightCoral
                borderBrush = Brushes.Maroon
            Else
                fillBrush = Brushes.Khaki
                borderBrush = Brushes.Goldenrod
            End If

            ' Background and border are painted first. The bar is then inset 2 pixels for its
            ' border colour and 1 more pixel for its fill, and the content comes last so the
            ' percentage text lies on top.
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Background Or C1.Win.C1FlexGrid.DrawCellFlags.Border)

            rcIcon.Inflate(-2, -2)
            e.Graphics.FillRectangle(borderBrush, rcIcon)
            rcIcon.Inflate(-1, -1)
            e.Graphics.FillRectangle(fillBrush, rcIcon)

            'now draw text
            e.DrawCell(C1.Win.C1FlexGrid.DrawCellFlags.Content)
        End If

    End Sub

    ''' <summary>
    ''' Lists the news that is current for CurBranchGroupID. Each news header is joined to its type
    ''' and branch-group links, filtered to Active=1 and to a StartDate–ToDate window checked
    ''' against the server clock, then ordered by news date and priority.
    ''' </summary>
    Private Sub ShowNewsFeed(fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim Str As String
        Dim dt As DataTable
        Dim i As Integer

        Str = "Select * From AMNewsHD"
        Str = Str + " INNER JOIN AMNewsType ON AMNewsHD.NewsTypeID=AMNewsType.NewsTypeID"
        Str = Str + " INNER JOIN AMNewsBrchGroup ON AMNewsHD.NewsID=AMNewsBrchGroup.NewsID"
        Str = Str + " WHERE BrchGroupID=" & CurBranchGroupID

        Str = Str + " AND Active=1"
        Str = Str + " AND  (GETDATE() >= StartDate) AND (GETDATE() <= ToDate)"
        Str = Str + " Order By NewsDate,Priority"

        dt = GetDataTable(Str, Conn)
        ' Clear empties old cells before the grid is resized. Hidden column 3 keeps each row's
        ' NewsID out of view.
        fg.Clear()


        fg.Rows.Count = dt.Rows.Count + 1
        fg.Cols.Count = 4
        fg(0, 0) = "วันที่"
        fg(0, 1) = "ประเภท"
        fg(0, 2) = "เรื่อง"

        'Type
        fg.Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        fg.Cols(2).Width = 150
        fg.Cols(3).Visible = False

        For i = 1 To dt.Rows.Count
            fg(i, 0) = dt.Rows(i - 1)("NewsDate")
            fg(i, 1) = dt.Rows(i - 1)("TypeCode")
            fg(i, 2) = dt.Rows(i - 1)("Subject")
            fg(i, 3) = dt.Rows(i - 1)("NewsID")
        Next

        fg.AutoSizeCols()
        dt.Dispose()

    End Sub


    ''' <summary>
    ''' ServerTime is read from the server once, and its date becomes SaleDate for the branch-sale
    ''' figures.
    ''' </summary>
    Private Sub RefreshInfo()
        ServerTime = GetServerTime()
        ShowNewsFeed(fgNewsFeed)

        ShowBrchSale(ServerTime, fgBranchSale)
    End Sub

    ''' <summary>
    ''' Ctrl+L locks the screen and Ctrl+P picks the slip printer. Ctrl+K runs the same save handler
    ''' that F2 runs on key-up. Modifiers must equal Control exactly, so a combination such as
    ''' Ctrl+Shift+P is ignored.
    ''' </summary>
    Private Sub FrmPOS_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        'Lock Screen
        If e.KeyCode = Keys.L AndAlso e.Modifiers = Keys.Control Then
            Lockscreen()
        End If

        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim f As String
            Dim ConfigFile As IniFile
            Dim MyFile As System.IO.StreamWriter

            f = Application.StartupPath & "\config.ini"
            ConfigFile = New IniFile

            'สร้างไฟล์ Config ใหม่
            If Dir(f) = "" Then
                MyFile = New System.IO.StreamWriter(f, True)

                Using MyFile
                End Using
                ConfigFile.Load(f, False)
                ConfigFile.AddSection(PublicVar.ConfigProfile)
                ConfigFile.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", "")
                ConfigFile.Save(f)
            End If

            ConfigFile.Load(f, False)
            Printer_Slip_Name = ConfigFile.GetKeyValue(PublicVar.ConfigProfile, "print_slip_name")

            ' The picker opens on the stored name, and only OK writes the new choice back to the
            ' file.
            FrmSelectPrinter.PrinterSelected = Printer_Slip_Name
            FrmSelectPrinter.ShowDialog()
            If FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
                Printer_Slip_Name = FrmSelectPrinter.PrinterSelected
                ConfigFile.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", Printer_Slip_Name)
                ConfigFile.Save(f)
            End If
            ConfigFile = Nothing

        End If

        If e.KeyCode = Keys.K AndAlso e.Modifiers = Keys.Control Then
            Call ToolStripSave_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Timer1 stays off while the chosen handler runs, after ResetTimer has been called.
    ''' </summary>
    Private Sub FrmPOS_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp
        Timer1.Enabled = False
        Call ResetTimer()

        Select Case e.KeyCode
            Case Keys.F2
                Call ToolStripSave_Click(sender, e)
                Exit Select
            Case Keys.F3
                Call ToolStripMember_Click(sender, e)
                Exit Select
            Case Keys.F4 '"ลบรายการ"
                Call ToolStripDelRow_Click(sender, e)
                Exit Select
            Case Keys.F5 ' "To TOP"
                Call ToolStripOnTop_Click(sender, e)
                Exit Select
            Case Keys.F6 ' ล้างรายการ
                Call ToolStripCancel_Click(sender, e)
                Exit Select
            Case Keys.F7 ' รายการ Return
                Call ToolStripReturn_Click(sender, e)
                Exit Select
            Case Keys.F9
                Call ToolStripBillVoid_Click(sender, e)
                Exit Select
            Case Keys.F10
                Call ToolStripExit_Click(sender, e)
                Exit Select
        End Select

        ' F10 has closed the screen: its timer stays stopped.
        Timer1.Enabled = Not IsDisposed


    End Sub

    ''' <summary>
    ''' The slip branch runs only when slip printing is on. It loads the slip report, points each
    ''' report table's logon at the configured server and database, and makes sure a slip printer
    ''' name is set.
    ''' </summary>
    Private Sub FrmPOS_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim rptName As String
        Dim myTable As Table
        Dim rptVer As String

        If POSOpt.Print_Slip = True Then
            rptVer = POSOpt.Print_Slip_Brand.Trim()
            rptName = Application.StartupPath & "\Report\POS_Slip" & rptVer & ".rpt"
            ' The brand text is trimmed and put into the file name, so a brand of A loads
            ' Report\POS_SlipA.rpt.
            cryRpt.Load(rptName)

            'My Report Connection
            With crConnectionInfo
                .ServerName = dbServer
                .DatabaseName = dbName
                .UserID = dbUser
                .Password = dbPass
            End With

            ' Every table in the report gets the same connection info, so the report reads from
            ' the database this POS uses.
            CrTables = cryRpt.Database.Tables

            For Each myTable In CrTables
                crtableLogoninfo = myTable.LogOnInfo
                crtableLogoninfo.ConnectionInfo = crConnectionInfo
                myTable.ApplyLogOnInfo(crtableLogoninfo)
            Next

            Dim f As String
            Dim ConfigFile As IniFile
            Dim MyFile As System.IO.StreamWriter

            f = Application.StartupPath & "\config.ini"
            ConfigFile = New IniFile

            'สร้างไฟล์ Config ใหม่
            If Dir(f) = "" Then
                MyFile = New System.IO.StreamWriter(f, True)

                Using MyFile
                End Using
                ConfigFile.Load(f, False)
                ConfigFile.AddSection(PublicVar.ConfigProfile)
                ConfigFile.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", "")
                ConfigFile.Save(f)
            End If

            ConfigFile.Load(f, False)
            Printer_Slip_Name = ConfigFile.GetKeyValue(PublicVar.ConfigProfile, "print_slip_name")
            ' When no printer is stored, the user is asked to pick one. Cancelling leaves
            ' Printer_Slip_Name empty and saves nothing.
            If Printer_Slip_Name = "" And POSOpt.Print_Slip = True Then
                MsgBox("ระบบไม่พบการตั้งค่าเครื่องพิมพ์ กด OK เพื่อเลือกเครื่องพิมพ์", vbInformation)
                FrmSelectPrinter.ShowDialog()
                If FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
                    Printer_Slip_Name = FrmSelectPrinter.PrinterSelected
                    ConfigFile.SetKeyValue(PublicVar.ConfigProfile, "print_slip_name", Printer_Slip_Name)
                    ConfigFile.Save(f)
                End If
            End If

            ConfigFile = Nothing

            ' The credit save button is enabled only inside this slip-printing branch.
            ToolStripSaveCredit.Enabled = True
        End If

        If POSOpt.INVIssue = True Then
            ToolStripInvIssue.Visible = False
        Else
            ToolStripInvIssue.Visible = False
        End If

        ' The customer display shows this screen's net amount.
        Dim frmExt = New FrmPOS_Ext
        frmExt.WindowState = FormWindowState.Maximized
        frmExt.Follow(LblNetSale, Me)

        Call Setgrid()
        Call ClearScreen()
        RefreshInfo()
        TimerDelay = 300 'Glb TimerDelay
        Call ResetTimer()
        Timer1.Enabled = True
        DTSaleDate.Value = Date.Today

        ' Only branches with target type 1005 show the online channel list. It starts with no
        ' channel selected.
        If CurBranchTargetTypeID = 1005 Then
            CmbOnlineChannel.DataSource = dt_brch_online
            CmbOnlineChannel.ValueMember = "BrchOnlineID"
            CmbOnlineChannel.DisplayMember = "BrchOnlineCode"
            CmbOnlineChannel.SelectedIndex = -1
            LblOnline.Visible = True
            CmbOnlineChannel.Visible = True
        Else
            LblOnline.Visible = False
            CmbOnlineChannel.Visible = False
        End If

        ' dt_goods_items is recreated empty on each load. It has one column per sale-line
        ' attribute: line number, goods and unit IDs, quantity, price, amount, and the goods
        ' classification IDs.
        dt_goods_items = New DataTable()
        dt_goods_items.Columns.Add("LineNo", GetType(Integer))
        dt_goods_items.Columns.Add("GoodID", GetType(Integer))
        dt_goods_items.Columns.Add("UnitID", GetType(Integer))
        dt_goods_items.Columns.Add("Qty", GetType(Double))
        dt_goods_items.Columns.Add("Price", GetType(Double))
        dt_goods_items.Columns.Add("Amount", GetType(Double))
        dt_goods_items.Columns.Add("GoodGroupID", GetType(Integer))
        dt_goods_items.Columns.Add("GoodTypeID", GetType(Integer))
        dt_goods_items.Columns.Add("GoodSeriesID", GetType(Integer))
        dt_goods_items.Columns.Add("GoodGradeID", GetType(Integer))
        dt_goods_items.Columns.Add("GoodDesignID", GetType(Integer))

    End Sub

    ''' <summary>
    ''' Any key other than Enter returns early, so the text types normally. On Enter the scanned
    ''' text is trimmed and added to fgSaleRow by InsertToGrid, CalUpdate recalculates, and the box
    ''' is cleared for the next scan.
    ''' </summary>
    Private Sub TxtBarcodeScan_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TxtBarcodeScan.KeyPress
        If Not (e.KeyChar = Chr(13)) Then
            Exit Sub
        End If

        InsertToGrid(TxtBarcodeScan.Text.Trim(), fgSaleRow)
        CalUpdate()
        TxtBarcodeScan.Clear()
    End Sub

    Private Sub CmdPay_Click(sender As Object, e As EventArgs) Handles CmdPay.Click
        ' A count below 2 means only the header row is present, so there is nothing to pay.
        If fgSaleRow.Rows.Count < 2 Then
            MsgBox("No Record")
            Exit Sub
        End If

        ' A new dialog each time, so that its Load shows this bill's amount due after the bill
        ' discount and the rounding.
        Dim Paid As New FrmPOSPaid
        Paid.NetAmnt = SO.NetBill
        Paid.RoundAmnt = SO.RoundingAmnt
        Paid.ShowDialog()
    End Sub

    ''' <summary>
    ''' The member dialog is disposed whatever the result. On OK, the chosen MemID goes to
    ''' SetMemberAndBenefit with 0 as the second argument.
    ''' </summary>
    Private Sub CmdMember_Click(sender As Object, e As EventArgs) Handles CmdMember.Click
        Dim frm = New FrmSelectMember
        If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
            SetMemberAndBenefit(frm.MemID, 0)
        End If
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Changes in the column named Discount are passed to fgSaleRow_AfterEdit, and the header row
    ''' is ignored. The column is looked up by name, so fgSaleRow must have a column with that name.
    ''' </summary>
    Private Sub fgSaleRow_CellChanged(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaleRow.CellChanged
        If e.Row < 1 Then
            Exit Sub
        End If

        Select Case e.Col
            Case fgSaleRow.Cols("Discount").Index
                fgSaleRow_AfterEdit(sender, e)
        End Select
    End Sub

End Class
End Namespace
