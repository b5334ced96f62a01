' Drives a point-of-sale screen. Loading sets up the slip report and the slip printer, builds the
' grids, fills the news feed and branch sales dashboard, starts the idle timer and prepares an
' in-memory table of goods lines. Key handlers turn function keys and Ctrl shortcuts into toolbar
' actions, screen locking and printer reselection, and each key release restarts the timer.
' ShowBrchSale fills fgBranchSale, and its hidden columns 6 and 7 feed the row colouring and the
' progress bars drawn by fgBranchSale_OwnerDrawCell. The slip printer name is kept under
' ConfigProfile in config.ini in the startup folder, and the file is created with an empty value
' on first use.
Option Explicit On
Imports System.IO
Imports C1.Win.C1FlexGrid
Imports SmartCard
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing
Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Picks one coupon code at random from the POSCoupon rows that have no SOInvID yet.
    ''' </summary>
    Public Function GetCouponCode() As String
        Dim dtC As DataTable
        Dim strSQL As String
        Dim rndm As Random
        Dim runningNo As Long = 0
        ' Callers get an empty string when no unassigned coupon is left.
        GetCouponCode = ""
        rndm = New Random()
        strSQL = "SELECT * FROM POSCoupon"
        strSQL = strSQL & " WHERE SOInvID IS NULL"
        dtC = GetDataTable(strSQL, Conn)
        If dtC.Rows.Count > 0 Then
            ' The upper bound of Random.Next is exclusive, so with 3 free rows the index is 0, 1
            ' or 2 and never runs past the table.
            GetCouponCode = CType(dtC.Rows(rndm.Next(0, dtC.Rows.Count))!CouponCode, String)
        End If
        dtC.Dispose()
    End Function

    ''' <summary>
    ''' Fills the grid with one row per inventory of an active branch of type 1000 or 1001. Each row
    ''' shows the day's net sale, the month-to-date net sale and progress against the month's
    ''' IncenStep1_PC target, and a Total row is added last. Rows are ordered by the day's net sale,
    ''' highest first.
    ''' </summary>
    Private Sub ShowBrchSale(ByVal SaleDate As Date, ByVal fg As C1FlexGrid)
        Dim strSQL As String
        Dim dt As DataTable
        Dim NetSale, SumNetSale As Single
        Dim NS_Dividen As Single
        Dim Acc1 As Single
        Dim i As Integer
        Dim NewStyle As CellStyle
        ' tbl sums GoodAmnt*Sign per inventory name for SaleDate, so rows with a negative Sign
        ' subtract. tblSum does the same per InveID for SaleDate's month, and tblTarget gives that
        ' month's target. ISNULL turns a missing sale or target into 0 and a missing grade into
        ' '0'. The day's sale joins on InveNameEng, while the monthly sum joins on InveID.
        strSQL = "SELECT     ISNULL(EMBrch.BrchGrade,'0') AS BrchGrade,EMInve.InveNameEng, ISNULL(tbl.NetSale, 0) AS NetSale, tblSum.SumNetSale,ISNULL(tblTarget.IncenStep1,0) AS IncenStep1"
        strSQL = strSQL & " FROM            EMInve LEFT OUTER JOIN"
        strSQL = strSQL & "  (SELECT        EMInve_1.InveNameEng, SUM(SOInvDT.GoodAmnt*SOInvHD.Sign) AS NetSale"
        strSQL = strSQL & "  FROM            SOInvDT INNER JOIN"
        strSQL = strSQL & "  SOInvHD ON SOInvDT.SOInvID = SOInvHD.SOInvID RIGHT OUTER JOIN"
        strSQL = strSQL & " EMInve AS EMInve_1 ON SOInvDT.InveID = EMInve_1.InveID"
        ' The date literal is written month/day/year with no zero padding, so the server has to
        ' read it month first.
        strSQL = strSQL & " WHERE        (SOInvHD.DocuDate = '" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "')"
        strSQL = strSQL & " GROUP BY EMInve_1.InveNameEng) AS tbl ON EMInve.InveNameEng = tbl.InveNameEng INNER JOIN"
        strSQL = strSQL & " EMBrch ON EMInve.BrchID = EMBrch.BrchID INNER JOIN"
        strSQL = strSQL & " (SELECT        EMInve_2.InveID, ISNULL(tblSumNetSale.SumNetSale, 0) AS SumNetSale"
        strSQL = strSQL & " FROM            EMInve AS EMInve_2 LEFT OUTER JOIN"
        strSQL = strSQL & " (SELECT        SOInvDT_1.InveID, SUM(SOInvDT_1.GoodAmnt*SOInvHD_1.Sign) AS SumNetSale"
        strSQL = strSQL & " FROM            SOInvHD AS SOInvHD_1 INNER JOIN"
        strSQL = strSQL & " SOInvDT AS SOInvDT_1 ON SOInvHD_1.SOInvID = SOInvDT_1.SOInvID"
        strSQL = strSQL & " WHERE        (YEAR(SOInvHD_1.DocuDate) = " & SaleDate.Year & ") AND (MONTH(SOInvHD_1.DocuDate) = " & SaleDate.Month & ")"
        strSQL = strSQL & " GROUP BY SOInvDT_1.InveID) AS tblSumNetSale ON EMInve_2.InveID = tblSumNetSale.InveID INNER JOIN"
        strSQL = strSQL & "                                                 EMBrch AS EMBrch_1 ON EMInve_2.BrchID = EMBrch_1.BrchID"
        strSQL = strSQL & "                       WHERE        (EMBrch_1.BrchTypeID IN(1000,1001)) AND EMBrch_1.Active=1) AS tblSum ON EMInve.InveID = tblSum.InveID"
        strSQL = strSQL & " LEFT JOIN (Select BrchID,ISNULL(IncenStep1_PC,0) AS IncenStep1 From EMBrchTarget Where TargetYear=" & SaleDate.Year & " AND TargetMonth=" & SaleDate.Month & " ) AS tblTarget ON EMBrch.BrchID=tblTarget.BrchID"
        strSQL = strSQL & " WHERE        (EMBrch.BrchTypeID IN(1000,1001)) AND EMBrch.Active=1"
        strSQL = strSQL & " ORDER BY NetSale DESC, EMInve.InveNameEng"
        dt = GetDataTable(strSQL, Conn)
        'Fill Value to fggrid
        fg.Rows.Count = 1
        fg.Rows.Count = dt.Rows.Count + 1
        fg.Cols.Count = 8
        ' Branch name and grade stay fixed while the other columns scroll.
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
        ' Column 4 (target), column 6 (progress ratio) and column 7 (pro-rated target) are hidden.
        ' Column 6 drives the bar drawing, and column 7 holds the value used for the row colour.
        fg.Cols(4).Visible = False
        fg.Cols(6).Visible = False
        fg.Cols(7).Visible = False
        fg.Cols(1).TextAlign = TextAlignEnum.CenterCenter
        ' Clearing the styles lets the ForeColor1, ForeColor2 and following names be created fresh
        ' on each refresh.
        fg.Styles.Clear()
        For i = 1 To dt.Rows.Count
            'Get TargetMonth
            Acc1 = dt.Rows(i - 1)!IncenStep1 / Date.DaysInMonth(SaleDate.Year, SaleDate.Month)
            ' Multiplying by today's day of month gives the sales expected so far. On day 10 that
            ' is 1000 × 10 = 10000.
            NS_Dividen = Acc1 * Date.Today.Day
            fg(i, 0) = dt.Rows(i - 1)!InveNameEng
            fg(i, 1) = dt.Rows(i - 1)!BrchGrade
            fg(i, 2) = dt.Rows(i - 1)!NetSale
            fg(i, 3) = dt.Rows(i - 1)!SumNetSale
            fg(i, 4) = dt.Rows(i - 1)!IncenStep1
            ' A zero target would divide by zero, so the row shows 0% with a ratio of 0.
            If dt.Rows(i - 1)!IncenStep1 <> 0 Then
                ' A month-to-date of 7500 against a 10000 target gives 0.75, shown as "75%", and
                ' column 6 keeps the raw 0.75.
                fg(i, 5) = Format(dt.Rows(i - 1)!SumNetSale / dt.Rows(i - 1)!IncenStep1, "0%")
                fg(i, 6) = dt.Rows(i - 1)!SumNetSale / dt.Rows(i - 1)!IncenStep1
            Else
                fg(i, 5) = "0%"
                fg(i, 6) = 0
            End If
            fg(i, 7) = NS_Dividen
            NewStyle = fg.Styles.Add("ForeColor" & i)
            ' A row turns red when its month-to-date is below the pro-rated target, for example
            ' 9000 against an expected 10000.
            If NS_Dividen > dt.Rows(i - 1)!SumNetSale Then
                NewStyle.ForeColor = System.Drawing.Color.Red
            Else
                NewStyle.ForeColor = System.Drawing.Color.Black
            End If
            fg.Rows(i).Style = NewStyle
            ' These Single accumulators feed only the Total row.
            NetSale += dt.Rows(i - 1)!NetSale
            SumNetSale += dt.Rows(i - 1)!SumNetSale
        Next
        'Total Row
        With fg.Rows
            ' The Total row fills only the name and the two sale columns, and leaves grade, target
            ' and progress blank.
            .Count = .Count + 1
            fg(fg.Rows.Count - 1, 0) = "Total"
            fg(fg.Rows.Count - 1, 2) = NetSale
            fg(fg.Rows.Count - 1, 3) = SumNetSale
        End With

        fg.AutoSizeCols()
        dt.Clear()
        ' Owner draw makes the grid raise OwnerDrawCell, which paints the progress bars.
        fg.DrawMode = DrawModeEnum.OwnerDraw
    End Sub

    ''' <summary>
    ''' In column 5 of each data row, paints a bar whose width follows the ratio in hidden column 6.
    ''' For example, 0.6 in a 100-pixel column gives a 60-pixel bar, and a ratio of 1 or more fills
    ''' the cell. The bar is green from 0.8 up, red below 0.5 and yellow between. All other cells
    ''' keep the default drawing.
    ''' </summary>
    Private Sub fgBranchSale_OwnerDrawCell(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.OwnerDrawCellEventArgs) Handles fgBranchSale.OwnerDrawCell
        ' Row 0 is the header and gets no bar.
        If Me.fgBranchSale.Cols(e.Col).Index = 5 And e.Row > 0 Then
            Dim b, r As Brush
            Dim rect As Rectangle = fgBranchSale.GetCellRect(e.Row, 5)
            ' Capping at the full display width keeps a bar above 100% inside its cell.
            If fgBranchSale(e.Row, 6) >= 1 Then
                rect.Width = fgBranchSale.Cols(e.Col).WidthDisplay
            Else
                rect.Width = fgBranchSale.Cols(e.Col).WidthDisplay * fgBranchSale(e.Row, 6)
            End If
            ' The bands are checked from the top. 0.8 and above is green, below 0.5 is red, and
            ' 0.5 up to but not including 0.8 falls through to khaki and goldenrod.
            If fgBranchSale(e.Row, 6) >= 0.8 Then
                ''//GREEN
                b = Brushes.PaleGreen
                r = Brushes.LimeGreen
            Else
                If fgBranchSale(e.Row, 6) < 0.5 Then
                    ''//RED
                    b = Brushes.LightCoral
                    r = Brushes.Maroon
                Else
                    b = Brushes.Khaki
                    r = Brushes.Goldenrod
                End If
            End If
            ''//The next line draws the background and the border
            e.DrawCell(DrawCellFlags.Background Or DrawCellFlags.Border)
            ''//This line shrinks the rectangle inside the cell border
            rect.Inflate(-2, -2)
            ''//This line draws the darker shadow rectangle
            e.Graphics.FillRectangle(r, rect)
            ''//These lines create a slightly smaller rectangle to draw over the shadow
            rect.Inflate(-1, -1)
            ''//This line draws the lighter color on top of the darker shadow
            e.Graphics.FillRectangle(b, rect)
            ''//The next line draws the cell content
            e.DrawCell(DrawCellFlags.Content)
        End If
    End Sub

    ''' <summary>
    ''' Lists active news for the current branch group whose StartDate to ToDate window contains the
    ''' database server's current time, ordered by NewsDate then Priority.
    ''' </summary>
    Private Sub ShowNewsFeed(ByVal fg As C1FlexGrid)
        Dim strSQL As String
        Dim i As Integer
        Dim dt As DataTable
        strSQL = "Select * From AMNewsHD"
        strSQL = strSQL & " INNER JOIN AMNewsType ON AMNewsHD.NewsTypeID=AMNewsType.NewsTypeID"
        strSQL = strSQL & " INNER JOIN AMNewsBrchGroup ON AMNewsHD.NewsID=AMNewsBrchGroup.NewsID"
        strSQL = strSQL & " WHERE BrchGroupID=" & CurBranchGroupID
        strSQL = strSQL & " AND Active=1"
        strSQL = strSQL & " AND  (GETDATE() >= StartDate) AND (GETDATE() <= ToDate)"
        strSQL = strSQL & " Order By NewsDate,Priority"
        dt = GetDataTable(strSQL, Conn)
        ' Clear empties the grid before it is resized to the header plus one row per news item.
        fg.Clear()
        fg.Rows.Count = dt.Rows.Count + 1
        fg.Cols.Count = 4
        fg(0, 0) = "วันที่"
        fg(0, 1) = "ประเภท"
        fg(0, 2) = "เรื่อง"

        fg.Cols(1).TextAlign = TextAlignEnum.CenterCenter
        fg.Cols(2).Width = 150
        ' Column 3 keeps each row's NewsID without showing it.
        fg.Cols(3).Visible = False
        For i = 1 To dt.Rows.Count
            fg(i, 0) = dt.Rows(i - 1)!NewsDate
            fg(i, 1) = dt.Rows(i - 1)!TypeCode
            fg(i, 2) = dt.Rows(i - 1)!Subject
            fg(i, 3) = dt.Rows(i - 1)!NewsID
        Next
        fg.AutoSizeCols()
        dt.Dispose()
    End Sub

    ''' <summary>
    ''' Server time is read first, so the branch sales use the server's date rather than the local
    ''' clock.
    ''' </summary>
    Private Sub RefreshInfo()
        ServerTime = GetServerTime()
        Call ShowNewsFeed(fgNewsFeed)
        ShowBrchSale(ServerTime, fgBranchSale)
    End Sub

    ''' <summary>
    ''' Ctrl+L locks the screen, Ctrl+P reselects the slip printer and Ctrl+K runs the save action.
    ''' Only Ctrl on its own counts as the modifier.
    ''' </summary>
    Private Sub FrmPOS_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.L AndAlso e.Modifiers = Keys.Control Then
            Lockscreen()
        End If

        'Reset Printer
        If e.KeyCode = Keys.P AndAlso e.Modifiers = Keys.Control Then
            Dim configFile As String = Application.StartupPath & "\config.ini"
            Dim objFile As IniFile = New IniFile()
            ' Dir returns an empty string when the file is missing. An empty file is then created
            ' so IniFile can load it, and it is seeded with the profile section and a blank
            ' printer name.
            If Dir(configFile, FileAttribute.Normal) = "" Then
                Using sw As StreamWriter = New StreamWriter(configFile, True)
                End Using

                objFile.Load(configFile, False)
                objFile.AddSection(ConfigProfile)
                objFile.SetKeyValue(ConfigProfile, "print_slip_name", "")
                objFile.Save(configFile)
            End If
            ' The stored name is reloaded and preselected in the printer dialog.
            objFile.Load(configFile, False)
            Printer_Slip_Name = objFile.GetKeyValue(ConfigProfile, "print_slip_name")
            FrmSelectPrinter.PrinterSelected = Printer_Slip_Name
            FrmSelectPrinter.ShowDialog()
            ' Only OK writes the new choice. Cancel keeps the name read from the file.
            If FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
                Printer_Slip_Name = FrmSelectPrinter.PrinterSelected
                objFile.SetKeyValue(ConfigProfile, "print_slip_name", Printer_Slip_Name)
                objFile.Save(configFile)
            End If
            objFile = Nothing
        End If
        If e.KeyCode = Keys.K AndAlso e.Modifiers = Keys.Control Then
            ToolStripSave_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The timer is stopped and reset before the key is handled and restarted after, so every key
    ''' release restarts the idle countdown. Keys other than F2–F7, F9 and F10 only restart it.
    ''' </summary>
    Private Sub FrmPOS_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Timer1.Enabled = False
        Call ResetTimer()
        Select Case e.KeyCode
            Case Keys.F2
                Call ToolStripSave_Click(sender, e)
            Case Keys.F3
                Call ToolStripMember_Click(sender, e)
            Case Keys.F4
                Call ToolStripDelRow_Click(sender, e)
            Case Keys.F5
                Call ToolStripOnTop_Click(sender, e)
            Case Keys.F6
                Call ToolStripCancel_Click(sender, e)
            Case Keys.F7
                Call ToolStripReturn_Click(sender, e)
            Case Keys.F9
                Call ToolStripBillVoid_Click(sender, e)
            Case Keys.F10
                Call ToolStripExit_Click(sender, e)
        End Select
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' When slips are enabled, loading sets up the slip report and printer first. It then builds
    ''' and clears the grids, refreshes the dashboards, starts the timer, sets up the online channel
    ''' picker and creates the goods line table.
    ''' </summary>
    Private Sub FrmPOS_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strC As String
        Dim objFile As IniFile
        Dim CrTable As Table
        If POSOpt.Print_Slip Then
            ' The report file name ends with the trimmed brand value, so a brand of " X " loads
            ' POS_SlipX.rpt.
            cryRpt.Load(Application.StartupPath & "\Report\POS_Slip" & POSOpt.Print_Slip_Brand.Trim & ".rpt")
            'Setting Report
            With crConnectionInfo
                .ServerName = dbServer
                .DatabaseName = dbName
                .UserID = dbUser
                .Password = dbPass
            End With

            ' Each table in the report gets the application's server, database and credentials, so
            ' the slip reads from the same database.
            CrTables = cryRpt.Database.Tables
            For Each CrTable In CrTables
                crtableLogoninfo = CrTable.LogOnInfo
                crtableLogoninfo.ConnectionInfo = crConnectionInfo
                CrTable.ApplyLogOnInfo(crtableLogoninfo)
            Next

            strC = Application.StartupPath & "\config.ini"
            objFile = New IniFile()
            If Dir(strC, FileAttribute.Normal) = "" Then
                Using sw As StreamWriter = New StreamWriter(strC, True)
                End Using

                objFile.Load(strC, False)
                objFile.AddSection(ConfigProfile)
                objFile.SetKeyValue(ConfigProfile, "print_slip_name", "")
                objFile.Save(strC)
            End If
            objFile.Load(strC, False)
            Printer_Slip_Name = objFile.GetKeyValue(ConfigProfile, "print_slip_name")
            ' When no slip printer is configured, the user is asked to pick one. A chosen printer
            ' is saved to config.ini.
            If Printer_Slip_Name = "" And POSOpt.Print_Slip Then
                MsgBox("ระบบไม่พบการตั้งค่าเครื่องพิมพ์ กด OK เพื่อเลือกเครื่องพิมพ์", MsgBoxStyle.Information)
                FrmSelectPrinter.ShowDialog()
                If FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
                    Printer_Slip_Name = FrmSelectPrinter.PrinterSelected
                    objFile.SetKeyValue(ConfigProfile, "print_slip_name", Printer_Slip_Name)
                    objFile.Save(strC)

                End If
                Dim F As New POS.FrmPOS_Ext
                F.WindowState = FormWindowState.Maximized
            End If
            objFile = Nothing
        End If

        If POSOpt.INVIssue Then
            ToolStripInvIssue.Visible = False
        Else
            ToolStripInvIssue.Visible = False
        End If

        Call Setgrid()
        ClearScreen()
        Call RefreshInfo()

        ' TimerDelay is set before ResetTimer runs.
        TimerDelay = 300
        Call ResetTimer()
        Timer1.Enabled = True
        DTSaleDate.Value = Date.Today

        'Online Channel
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

        ' dt_goods_items holds the sale lines with typed columns, so numeric values are stored as
        ' Integer or Double rather than text.
        dt_goods_items = New DataTable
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

    Private Sub TxtBarcodeScan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Enter (character 13) ends a scan. The trimmed code is added to the sale grid, totals are
        ' recalculated and the box is cleared for the next scan.
        If e.KeyChar = Chr(13) Then
            InsertToGrid(TxtBarcodeScan.Text.Trim, fgSaleRow)
            CalUpdate()
            TxtBarcodeScan.Clear()
        End If
    End Sub

    Private Sub CmdPay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Row 0 is the header, so fewer than two rows means there are no sale lines to pay.
        If fgSaleRow.Rows.Count < 2 Then
            MsgBox("No Record")
            Exit Sub
        End If
        FrmPOSPaid.NetAmnt = SO.Netsale
        FrmPOSPaid.ShowDialog()
    End Sub

    Private Sub CmdMember_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The member's first name is shown as the buyer only when the dialog closes with OK.
        If FrmSelectMember.ShowDialog = Windows.Forms.DialogResult.OK Then
            LblBuyer.Text = FrmSelectMember.MemFirstName
        End If
    End Sub

    ''' <summary>
    ''' Header-row changes are ignored. A change in the Discount column goes to the AfterEdit
    ''' handler, so the line is handled the same way as a manual edit.
    ''' </summary>
    Private Sub fgSaleRow_CellChanged(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs)
        Dim colIndex As Integer
        If e.Row < 1 Then Exit Sub
        colIndex = e.Col
        ''update amount
        If colIndex = fgSaleRow.Cols("Discount").Index Then
            fgSaleRow_AfterEdit(sender, e)

        End If
    End Sub


End Class
End Namespace
