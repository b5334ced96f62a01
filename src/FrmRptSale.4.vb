' Shows a store's sales for one day or one month and prints them. On load it lays out four grids
' (bill headers, bill lines, payments, monthly totals) and fills the header grid for today. When
' slip printing is on, it also loads the daily and monthly Crystal reports, points their tables at
' the database, and reads or asks for the slip printer name kept in config.ini. The date picker
' reloads the header grid, and clicking a header row loads that bill's lines by its hidden InvID.
' Later print handlers reuse crConnectionInfo and Printer_Slip_Name as filled here.
Imports System.IO

Namespace POS
Partial Public Class FrmRptSale
    Inherits System.Windows.Forms.Form


    Private Sub FrmRptSale_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Adds three named cell styles to the header grid: light grey background, red text and
        ' black text. Rows filled later can then use them by name.
        Dim BorderStyle As C1.Win.C1FlexGrid.CellStyle
        BorderStyle = Me.fgShowBillHD.Styles.Add("ChkTime")
        BorderStyle.BackColor = Color.LightGray

        BorderStyle = Me.fgShowBillHD.Styles.Add("Return")
        BorderStyle.ForeColor = Color.Red

        BorderStyle = Me.fgShowBillHD.Styles.Add("Normal")
        BorderStyle.ForeColor = Color.Black

        ' Column names are set before any header text or format, because every later line
        ' addresses columns by these names rather than by index.
        With Me.fgShowBillHD
            .Cols.Count = 10
            .Rows.Count = 1

            .Cols(0).Name = "No"
            .Cols(1).Name = "InvID"
            .Cols(2).Name = "DocuTypeName"
            .Cols(3).Name = "DocNo"
            .Cols(4).Name = "SumAmnt"
            .Cols(5).Name = "OnTop"
            .Cols(6).Name = "Rounding"
            .Cols(7).Name = "NetAmnt"
            .Cols(8).Name = "RefNo"
            .Cols(9).Name = "DocuType"

            ' InvID and DocuType stay in the grid, hidden, because the click, mouse-up and menu
            ' handlers read them from the selected row.
            .Cols("InvID").Visible = False
            .Cols("DocuType").Visible = False

            .Item(0, "No") = "No"
            .Item(0, "DocuTypeName") = "ประเภท"
            .Item(0, "DocNo") = "เลขที่ใบเสร็จ"
            .Item(0, "SumAmnt") = "ยอดรวม"
            .Item(0, "OnTop") = "OnTop"
            .Item(0, "Rounding") = "ปัดเศษ"
            .Item(0, "NetAmnt") = "ยอดสุทธิ"
            .Item(0, "NetAmnt") = "ยอดสุทธิ"
            .Item(0, "RefNo") = "อ้างอิงจาก"

            ' "n2" shows two decimals with group separators, so 1234.5 displays as 1,234.50.
            .Cols("SumAmnt").Format = "n2"
            .Cols("OnTop").Format = "n2"
            .Cols("Rounding").Format = "n2"
            .Cols("NetAmnt").Format = "n2"

            .Cols("DocuTypeName").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

            .AutoSizeCols()

        End With

        ' The line grid starts with only its header row; ShowBillDT fills it when a header row is
        ' clicked.
        With Me.fgShowBillDT

            .Cols.Count = 7
            .Rows.Count = 1

            .Cols(0).Name = "No"
            .Cols(1).Name = "GoodCode"
            .Cols(2).Name = "Qty"
            .Cols(3).Name = "Retail"
            .Cols(4).Name = "Discount"
            .Cols(5).Name = "NetSale"
            .Cols(6).Name = "O2O"

            .Item(0, "No") = "No"
            .Item(0, "GoodCode") = "รหัสสินค้า"
            .Item(0, "Qty") = "จำนวนตัว"
            .Item(0, "Retail") = "ราคาขาย"
            .Item(0, "Discount") = "ส่วนลด"
            .Item(0, "NetSale") = "สุทธิ"
            .Item(0, "O2O") = "O2O"

            .Cols("Qty").Format = "n0"
            .Cols("Retail").Format = "n2"
            .Cols("NetSale").Format = "n2"

            .Cols("O2O").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
            ' A Boolean data type makes the grid draw O2O as a check box rather than as text.
            .Cols("O2O").DataType = GetType(System.Boolean)

            .AutoSizeCols()

        End With

        ' Only columns 1 to 3 are named here; column 0 is left unnamed.
        With Me.fgPayment
            .Rows.Count = 1         '1 rows for display grid
            .Cols.Count = 4         '3 column for display grid
            .Cols(1).Name = "PaymentName"
            .Cols(2).Name = "PaidAmnt"
            .Cols(3).Name = "PaymentRefNo"

            .Cols("PaidAmnt").Format = "n2"

            .Cols("PaymentName").Caption = "ช่องทาง"
            .Cols("PaidAmnt").Caption = "จำนวนเงิน"
            .Cols("PaymentRefNo").Caption = "TRACE"
            .AutoSizeCols()

        End With

        ' Runs after the three grids are laid out, so ShowBillHD finds the named columns it fills.
        Call ShowBillHD(Date.Today, CurBranch, Me.fgShowBillHD)

        ' Adds the same three named styles to the monthly grid, so its rows can be styled like the
        ' header grid.
        BorderStyle = Me.fgShowSaleMonthly.Styles.Add("ChkTime")
        BorderStyle.BackColor = Color.LightGray

        BorderStyle = Me.fgShowSaleMonthly.Styles.Add("Return")
        BorderStyle.ForeColor = Color.Red

        BorderStyle = Me.fgShowSaleMonthly.Styles.Add("Normal")
        BorderStyle.ForeColor = Color.Black

        With Me.fgShowSaleMonthly

            .Cols.Count = 9
            .Rows.Count = 1

            .Cols(1).Name = "Date"
            .Cols(2).Name = "DocuTypeName"
            .Cols(3).Name = "Qty"
            .Cols(4).Name = "Retail"
            .Cols(5).Name = "GoodDisc"
            .Cols(6).Name = "BillDisc"
            .Cols(7).Name = "Rounding"
            .Cols(8).Name = "NetSale"

            .Item(0, "Date") = "วันที่"
            .Item(0, "DocuTypeName") = "ประเภท"
            .Item(0, "Qty") = "Qty"
            .Item(0, "Retail") = "Retail"
            .Item(0, "GoodDisc") = "ส่วนลด"
            .Item(0, "BillDisc") = "On Top"
            .Item(0, "Rounding") = "ปัดเศษ"
            .Item(0, "NetSale") = "NetSale"

            .Cols("Qty").Format = "n0"
            .Cols("Retail").Format = "n2"
            .Cols("GoodDisc").Format = "n2"
            .Cols("BillDisc").Format = "n2"
            .Cols("Rounding").Format = "n2"
            .Cols("NetSale").Format = "n2"

            .AutoSizeCols()

        End With

        ' The loop counts down from 0 to -1, so it adds two entries: this year, then last year. In
        ' 2024 the list is 2024, 2023.
        For I As Integer = 0 To -1 Step -1
            Me.CmbYear.Items.Add(Date.Today.Year + I)
        Next

        ' Months are added in order 1 to 12, so SelectedIndex + 1 gives the month number used by
        ' the monthly handlers.
        For I As Integer = 1 To 12
            Me.CmbMonth.Items.Add(MonthName(I))
        Next

        'เงื่อนไขไว้พิมพ์สลิป
        If PosOpt.Print_Slip Then
            Me.CmdPrintDaily.Visible = True
            Me.CmdPrintMonthly.Visible = True

            cryRptDaily.Load(Application.StartupPath + "\Report\POS_SaleReportDaily.rpt")
            ' The connection info comes from the program's database settings. The same object is
            ' applied to every table of both reports and later to the slip report.
            With crConnectionInfo
                .ServerName = dbServer
                .DatabaseName = dbName
                .UserID = dbUser
                .Password = dbPass
            End With

            ' Each table's logon info is copied, given the connection, and applied back. Without
            ' this step the report would use the connection stored in the .rpt file.
            CrTables = cryRptDaily.Database.Tables
            For Each CrTable As CrystalDecisions.CrystalReports.Engine.Table In CrTables
                crtableLogoninfo = CrTable.LogOnInfo
                crtableLogoninfo.ConnectionInfo = crConnectionInfo
                CrTable.ApplyLogOnInfo(crtableLogoninfo)
            Next

            cryRptMonthly.Load(Application.StartupPath + "\Report\POS_SaleReportMonthly.rpt")
            With crConnectionInfo
                .ServerName = dbServer
                .DatabaseName = dbName
                .UserID = dbUser
                .Password = dbPass
            End With

            CrTables = cryRptMonthly.Database.Tables
            For Each CrTable As CrystalDecisions.CrystalReports.Engine.Table In CrTables
                crtableLogoninfo = CrTable.LogOnInfo
                crtableLogoninfo.ConnectionInfo = crConnectionInfo
                CrTable.ApplyLogOnInfo(crtableLogoninfo)
            Next

            Dim ConfigFile As String = Application.StartupPath + "\config.ini"
            Dim ini As New IniFile()

            ' Dir returns an empty string when the file is missing. In that case an empty file is
            ' created, then given the profile section with an empty print_slip_name key. The read
            ' that follows then always has a file to load.
            If Dir(ConfigFile) = "" Then
                Using oWrite As StreamWriter = New StreamWriter(ConfigFile, True)
                End Using

                ini.Load(ConfigFile, False)

                ini.AddSection(ConfigProfile)
                ini.SetKeyValue(ConfigProfile, "print_slip_name", "")

                ini.Save(ConfigFile)
            End If

            ini.Load(ConfigFile, False)
            Printer_Slip_Name = ini.GetKeyValue(ConfigProfile, "print_slip_name")

            ' An empty name means no printer was saved yet. The user is asked once, and only an OK
            ' result is saved. On cancel the name stays empty, and the print buttons call
            ' SelectPrinter again.
            If Printer_Slip_Name = "" Then
                My.Forms.FrmSelectPrinter.ShowDialog()
                If My.Forms.FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
                    Printer_Slip_Name = My.Forms.FrmSelectPrinter.PrinterSelected

                    ini.SetKeyValue(ConfigProfile, "print_slip_name", Printer_Slip_Name)
                    ini.Save(ConfigFile)
                End If
            End If
            ini = Nothing
        End If

        Me.TabPage3.Show()
    End Sub

    ''' <summary>
    ''' Every date change reloads the header grid for the chosen date and the current branch.
    ''' </summary>
    Private Sub DTSaleDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTSaleDate.ValueChanged
        Call ShowBillHD(Me.DTSaleDate.Value, CurBranch, Me.fgShowBillHD)
    End Sub

    Private Sub fgShowBillHD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgShowBillHD.Click
        ' A count below 2 means only the header row exists, so there is no bill to open.
        If Me.fgShowBillHD.Rows.Count < 2 Then
            Exit Sub
        End If
        ' The row is read late-bound from sender, the grid itself. The hidden InvID of that row
        ' picks which bill's lines ShowBillDT loads.
        Call ShowBillDT(Me.fgShowBillHD(sender.row, "InvID"), Me.fgShowBillDT)
    End Sub

    Private Sub CmdShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShow.Click
        ' Both combos must have a selection, because the month number is derived from
        ' SelectedIndex and the year from the combo text.
        If Me.CmbYear.SelectedIndex = -1 Or Me.CmbMonth.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือกปี/เดือน", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Call ShowSaleMonth(Me.CmbYear.Text, Me.CmbMonth.SelectedIndex + 1, CurBranch, Me.fgShowSaleMonthly)
    End Sub

    ''' <summary>
    ''' Works like the printer setup in Load, except the dialog always opens, pre-set to the saved
    ''' name, so the user can change it. Only an OK result changes the variable and the file.
    ''' </summary>
    Private Sub SelectPrinter()
        Dim ConfigFile As String = Application.StartupPath + "\config.ini"
        Dim ini As New IniFile()

        If Dir(ConfigFile) = "" Then
            Using oWrite As StreamWriter = New StreamWriter(ConfigFile, True)
            End Using

            ini.Load(ConfigFile, False)

            ini.AddSection(ConfigProfile)
            ini.SetKeyValue(ConfigProfile, "print_slip_name", "")

            ini.Save(ConfigFile)

        End If

        ini.Load(ConfigFile, False)
        Printer_Slip_Name = ini.GetKeyValue(ConfigProfile, "print_slip_name")
        My.Forms.FrmSelectPrinter.PrinterSelected = Printer_Slip_Name

        My.Forms.FrmSelectPrinter.ShowDialog()
        If My.Forms.FrmSelectPrinter.DialogResult = Windows.Forms.DialogResult.OK Then
            Printer_Slip_Name = My.Forms.FrmSelectPrinter.PrinterSelected

            ini.SetKeyValue(ConfigProfile, "print_slip_name", Printer_Slip_Name)
            ini.Save(ConfigFile)

        End If
        ini = Nothing
    End Sub
    Private Sub CmdPrintDaily_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrintDaily.Click
        ' With preview checked, FrmShowReport builds the report from the name, branch and date,
        ' and nothing is sent to the slip printer.
        If Me.ChkDailyPreview.Checked = True Then
            Dim FrmShow As New FrmShowReport
            FrmShow.RptName = "RptSaleDaily"
            FrmShow.RptBrchID = CurBranch
            FrmShow.StartDate = Me.DTSaleDate.Value
            FrmShow.StartPosition = FormStartPosition.CenterScreen
            FrmShow.ShowDialog(Me)

            Exit Sub
        End If

        If Printer_Slip_Name = "" Then SelectPrinter()
        ' Printer choice and parameters go on the report object loaded at form load. This path
        ' needs Print_Slip to have been on then; the button is shown only in that case.
        cryRptDaily.PrintOptions.PrinterName = Printer_Slip_Name

        cryRptDaily.SetParameterValue("BrchID", CurBranch)
        cryRptDaily.SetParameterValue("SaleDate", Me.DTSaleDate.Value)

        ' Prints one uncollated copy; start and end page 0 ask the engine for all pages.
        cryRptDaily.PrintToPrinter(1, False, 0, 0)
        MsgBox("สั่งพิมพ์เรียบร้อยแล้ว", MsgBoxStyle.Information)
    End Sub

    Private Sub CmdPrintMonthly_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdPrintMonthly.Click
        If Me.CmbYear.SelectedIndex = -1 Or Me.CmbMonth.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้เลือก ปี/เดือน", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The range runs from the first to the last day of the chosen month. For example, year
        ' 2024 with February (index 1) gives 1 Feb 2024 to 29 Feb 2024, since DaysInMonth returns
        ' 29.
        Dim StartDate As Date = DateSerial(Me.CmbYear.Text, Me.CmbMonth.SelectedIndex + 1, 1)
        Dim StopDate As Date = DateSerial(Me.CmbYear.Text, Me.CmbMonth.SelectedIndex + 1, Date.DaysInMonth(Me.CmbYear.Text, Me.CmbMonth.SelectedIndex + 1))

        If Me.ChkMonthlyPreview.Checked = True Then
            Dim FrmShow As New FrmShowReport
            FrmShow.RptName = "RptSaleMonthly"
            FrmShow.RptBrchID = CurBranch
            FrmShow.StartDate = StartDate
            FrmShow.StopDate = StopDate
            FrmShow.StartPosition = FormStartPosition.CenterScreen
            FrmShow.ShowDialog(Me)

            Exit Sub
        End If

        ' Same printer rule as the daily print: ask only when no name is known yet, then print
        ' with branch, start and stop date.
        If Printer_Slip_Name = "" Then SelectPrinter()
        cryRptMonthly.PrintOptions.PrinterName = Printer_Slip_Name

        cryRptMonthly.SetParameterValue("BrchID", CurBranch)
        cryRptMonthly.SetParameterValue("StartDate", StartDate)
        cryRptMonthly.SetParameterValue("StopDate", StopDate)

        cryRptMonthly.PrintToPrinter(1, False, 0, 0)
        MsgBox("สั่งพิมพ์เรียบร้อยแล้ว", MsgBoxStyle.Information)
    End Sub

    Private Sub fgShowBillHD_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgShowBillHD.MouseUp
        If Me.fgShowBillHD.Rows.Count < 2 Then
            Exit Sub
        End If

        ' Row is below 1 when the header row or no row is current; no bill type can be read then.
        If Me.fgShowBillHD.Row < 1 Then
            Exit Sub
        End If

        Dim DocuType As Integer = CInt(Me.fgShowBillHD.Item(Me.fgShowBillHD.Row, "DocuType"))
        'select case by DocuType
        Me.MnuPrintInvDup.Visible = False
        Me.MnuPrintCNDup.Visible = False

        Select Case DocuType
            Case 107    'ใบกำกับภาษี
                Me.MnuPrintInvDup.Visible = True

            Case 109    'ใบลดหนี้
                Me.MnuPrintCNDup.Visible = True

        End Select

        ' Visibility updates on any button, but the menu opens only on a right click, at the mouse
        ' point relative to the grid.
        If e.Button = MouseButtons.Right Then
            Me.MnuRCSalesHD.Show(Me.fgShowBillHD, New Point(e.X, e.Y))
        End If

    End Sub

    Private Sub MnuPrintInvDup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPrintInvDup.Click
        Dim FrmShow As New FrmShowReport
        FrmShow.RptName = "Invoice"
        FrmShow.StrVal = "ต้นฉบับ"
        ' Uses the grid's current row, which the mouse-up handler checked before opening the menu.
        FrmShow.DocuID = Me.fgShowBillHD.Item(Me.fgShowBillHD.Row, "InvID")
        FrmShow.StartPosition = FormStartPosition.CenterScreen
        FrmShow.ShowDialog(Me)
    End Sub
    Private Sub MnuPrintCNDup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPrintCNDup.Click
        Dim FrmShow As New FrmShowReport
        FrmShow.RptName = "CN"
        FrmShow.StrVal = "ต้นฉบับ"
        FrmShow.DocuID = Me.fgShowBillHD.Item(Me.fgShowBillHD.Row, "InvID")
        FrmShow.StartPosition = FormStartPosition.CenterScreen
        FrmShow.ShowDialog(Me)
    End Sub
    Private Sub UploadSlipToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UploadSlipToolStripMenuItem.Click
        If Me.fgShowBillHD.Row < 1 Then
            Exit Sub
        End If

        Dim FrmUpload As New FrmSlipUpload
        ' Passes the selected bill's InvID to the upload form; the header row is rejected first.
        FrmUpload.SOInvID = Me.fgShowBillHD.Item(Me.fgShowBillHD.Row, "InvID")
        FrmUpload.StartPosition = FormStartPosition.CenterScreen
        FrmUpload.ShowDialog(Me)

    End Sub

    Private Sub MnuPrintSlipDup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MnuPrintSlipDup.Click
        ' Needs slip printing on, because crConnectionInfo and Printer_Slip_Name are only filled
        ' during load in that case.
        If PosOpt.Print_Slip = False Then Exit Sub

        If Me.fgShowBillHD.Rows.Count < 2 Then
            Exit Sub
        End If

        If Me.fgShowBillHD.Row < 1 Then
            Exit Sub
        End If

        Dim Slip As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' The slip layout file is chosen by appending Print_Slip_Brand to the base name. Each
        ' brand therefore has its own .rpt file in the Report folder.
        Slip.Load(Application.StartupPath + "\Report\POS_Slip" + PosOpt.Print_Slip_Brand + ".rpt")

        CrTables = Slip.Database.Tables
        For Each CrTable As CrystalDecisions.CrystalReports.Engine.Table In CrTables
            crtableLogoninfo = CrTable.LogOnInfo
            crtableLogoninfo.ConnectionInfo = crConnectionInfo
            CrTable.ApplyLogOnInfo(crtableLogoninfo)
        Next

        Slip.PrintOptions.PrinterName = Printer_Slip_Name
        ' The slip is printed for the selected bill's InvID, with ExceptGrade set to 0 and one
        ' copy sent straight to the saved slip printer.
        Slip.SetParameterValue("SOInvID", Me.fgShowBillHD.Item(Me.fgShowBillHD.Row, "InvID"))
        Slip.SetParameterValue("CopyDoc", 0)        '0 - Original
        Slip.SetParameterValue("ExceptGrade", 0)
        Slip.PrintToPrinter(1, False, 0, 0)


    End Sub
End Class
End Namespace
