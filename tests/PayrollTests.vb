Imports System.Drawing
Imports System.Windows.Forms
Imports POS

''' <summary>
''' Payroll ▸ ข้อมูล PC (LoginFormPC, FrmPCDat and its four tabs), Payroll ▸ เก็บลายนิ้วมือ
''' (FrmFingerEmp with FrmFingerAuthen), and the ERP fingerprint forms. The reader is the stand-in:
''' a "finger" is the text of the file ZKFINGER_TEMPLATE_FILE names.
''' </summary>
<Collection("Database")>
Public Class PayrollTests
    ''' <summary>
    ''' Upper-case host name, the same text the branch code is set to, which the forms show as the
    ''' branch.
    ''' </summary>
    Private Shared ReadOnly Host As String = UCase(Net.Dns.GetHostName())
    ''' <summary>Last year's March: the year combos list this year and last year.</summary>
    Private Shared ReadOnly March1 As New Date(Date.Today.Year - 1, 3, 1)

    ''' <summary>Opens Payroll ▸ ข้อมูล PC and logs in with EmpNo and password 1234.</summary>
    Private Shared Function OpenPCDat(ByVal ui As Ui, ByVal main As Main, ByVal empNo As String) As FrmPCDat
        ' The login handler is registered before the menu click that shows it. All test employees
        ' use password 1234.
        ui.OnDialog(Of LoginFormPC)(Sub(f)
                                        f.UsernameTextBox.Text = empNo
                                        f.PasswordTextBox.Text = "1234"
                                        f.OK.PerformClick()
                                    End Sub)
        main.PCDataToolStripMenuItem.PerformClick()
        ' The PC data form is looked up among the forms opened from main once login succeeds.
        Return Ui.Child(Of FrmPCDat)(main)
    End Function

    ''' <summary>Puts a finger on the stand-in reader: the next capture reads this template.</summary>
    Private Shared Sub PutFinger(ByVal template As String)
        ' The same file is overwritten on each call, so only the last template put down is read by
        ' the next capture.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "payroll-finger.txt")
        IO.File.WriteAllText(file, template)
        Environment.SetEnvironmentVariable("ZKFINGER_TEMPLATE_FILE", file)
    End Sub

    ''' <summary>Each FrmFingerAuthen that opens gets the finger pressed presses times.</summary>
    Private Shared Sub PressOnDialog(ByVal ui As Ui, ByVal presses As Integer)
        ' BeginInvoke queues the presses on the dialog's thread, so they run after the dialog is
        ' up and its message loop is running. Enrolment tests pass 3 and checks pass 1.
        ui.OnDialog(Of FrmFingerAuthen)(Sub(f) f.BeginInvoke(Sub()
                                                                 For i As Integer = 1 To presses
                                                                     f.ZKFPEngX1.TriggerCapture()
                                                                 Next
                                                             End Sub))
    End Sub

    Private Shared Sub Commit(ByVal c As ComboBox, ByVal index As Integer)
        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted. The protected
        ' raiser is invoked through reflection so the form reacts as if the user had chosen.
        c.SelectedIndex = index
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    Private Shared Sub Scan(ByVal db As Db, ByVal empID As Integer, ByVal d As Date, ByVal ParamArray times() As String)
        For Each t As String In times
            ' Each time becomes its own scan row at branch 2 with shift 0.
            db.Exec("INSERT INTO AMEmpChkTime (EmpID,ChkDate,ChkTime,BrchID,ShiftID) VALUES (" & empID & ",'" & d.ToString("yyyy-MM-dd") & "','" & t & "',2,0)")
        Next
    End Sub

    Private Shared Sub Plan(ByVal db As Db, ByVal d As Date, ByVal shiftID As Integer, Optional ByVal dayOff As Integer = 0, Optional ByVal leave As String = Nothing)
        ' Always plans employee 2 at branch 2. A leave type is written as an N'' literal, and no
        ' leave is written as NULL.
        db.Exec("INSERT INTO AMEmpTimeTable (EmpID,WorkDate,BrchID,ShiftID,DayOff,LeaveType) VALUES (2,'" & d.ToString("yyyy-MM-dd") & "',2," & shiftID & "," & dayOff & "," & If(leave Is Nothing, "NULL", "N'" & leave & "'") & ")")
    End Sub

    ''' <summary>Shows ตรวจสอบเวลา for last year's March and returns the day rows by date.</summary>
    Private Shared Function ShowSalDay(ByVal pc As FrmPCDat) As Dictionary(Of String, Integer)
        pc.TabControl1.SelectedTab = pc.TabPageViewTime
        ' Index 1 is last year, because the year list holds this year and last year. Period index
        ' 2 is committed, since the form fills its dates on commit.
        pc.CmbYear.SelectedIndex = 1
        Commit(pc.CmbPeriodDate, 2)
        pc.CmdShowSalDay.PerformClick()
        Dim rows As New Dictionary(Of String, Integer)
        ' Row 0 is the header. Keys are the ChkDate text, which callers look up in dd/MM/yyyy
        ' form.
        For r As Integer = 1 To pc.fgShowSalDay.Rows.Count - 1
            rows(CStr(pc.fgShowSalDay(r, "ChkDate"))) = r
        Next
        Return rows
    End Function

    <Fact>
    Public Sub PCDataShowsNameBranchAndTickingServerClock()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1002")
                Assert.Equal("1002 สมหญิง รักงาน", pc.LblFullName.Text)
                Assert.Equal(Host, pc.LblCurBrch.Text)
                Dim first As String = pc.LblServerTime.Text
                ' The label shows the server's clock, which must be within a minute of this
                ' machine's.
                Assert.True(Math.Abs((CDate(first) - Now).TotalMinutes) < 1)
                Dim until As Date = Now.AddSeconds(3)
                ' DoEvents lets the form's timer run, for up to three seconds, until the label
                ' changes once.
                Do While pc.LblServerTime.Text = first AndAlso Now < until
                    Application.DoEvents()
                Loop
                ' One tick moves the shown time by exactly one second.
                Assert.Equal(1.0, (CDate(pc.LblServerTime.Text) - CDate(first)).TotalSeconds)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub PCLoginRefusesEmptyNonNumericWrongPasswordAndSuspended()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Employee 1 (EmpNo 1001) is suspended, so only the last attempt below reaches the
                ' suspended check.
                db.Exec("UPDATE AMEmpPer SET ActiveFlag=0 WHERE EmpID=1")
                Dim login As New LoginFormPC
                login.Show()
                ' Attempts in order: empty username, non-numeric username, wrong password, then
                ' the suspended account. The expected messages follow the same order.
                For Each attempt As String() In New String()() {New String() {"", "1234"}, New String() {"abc", "1234"}, New String() {"1002", "9999"}, New String() {"1001", "1234"}}
                    login.UsernameTextBox.Text = attempt(0)
                    login.PasswordTextBox.Text = attempt(1)
                    login.OK.PerformClick()
                Next
                Assert.Equal({"ยังไม่ได้ใส่ username หรือ password", "รหัสพนักงานไม่ใช่ตัวเลข", "username หรือ password ไม่ถูกต้อง", "บัญชีถูกระงับ"}, ui.Messages)
                Assert.NotEqual(DialogResult.OK, login.DialogResult)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ChkTimeButtonRecordsTheTimeInTheChosenShift()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1002")
                pc.TabControl1.SelectedTab = pc.TabPageChkTime
                ' Employee 2 has no fingers on file here, so only the plain button shows. The
                ' finger test below has fingers and sees the reverse.
                Assert.False(pc.CmdFingerChkTime.Visible)
                ' The form was opened before midnight: the date box shows the day before the check.
                pc.DTChkDate.Value = Date.Today.AddDays(-1)
                ' Day type index 1 stores ShiftID 1, which the grid shows by its shift name in
                ' column 3.
                pc.CmbChooseDayType.SelectedIndex = 1
                pc.CmdChkTime.PerformClick()
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM AMEmpChkTime WHERE EmpID=2 AND BrchID=2 AND ShiftID=1 AND FingerFlag=0")))
                ' After the check, the date box ends on the stored check date.
                Assert.Equal(CDate(db.Scalar("SELECT ChkDate FROM AMEmpChkTime")).Date, pc.DTChkDate.Value.Date)
                Assert.Equal(2, pc.fgShowChkTime.Rows.Count)
                ' Column 2 of the check grid is the branch code and column 3 is the shift name.
                Assert.Equal(Host, pc.fgShowChkTime(1, 2))
                Assert.Equal("กะเช้า", pc.fgShowChkTime(1, 3))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub FingerChkTimeRecordsWhenTheFingerIsTheEmployees()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("INSERT INTO AMEmpFinger (EmpID,FingerNo,FingerTxt) VALUES (2,4,'TPL-2-4')")
                ' Two fingers are on file, and the capture matches the second, so any one of the
                ' employee's fingers is accepted.
                db.Exec("INSERT INTO AMEmpFinger (EmpID,FingerNo,FingerTxt) VALUES (2,6,'TPL-2-6')")
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1002")
                pc.TabControl1.SelectedTab = pc.TabPageChkTime
                Assert.False(pc.CmdChkTime.Visible)
                PutFinger("TPL-2-6")
                PressOnDialog(ui, 1)
                pc.CmdFingerChkTime.PerformClick()
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM AMEmpChkTime WHERE EmpID=2 AND FingerFlag=1")))
                Assert.Equal(2, pc.fgShowChkTime.Rows.Count)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub FingerChkTimeRefusesAnotherEmployeesFinger()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' The captured finger belongs to employee 1 while employee 2 is logged in, so the
                ' check is refused and nothing is stored.
                db.Exec("INSERT INTO AMEmpFinger (EmpID,FingerNo,FingerTxt) VALUES (1,1,'TPL-1-1')")
                db.Exec("INSERT INTO AMEmpFinger (EmpID,FingerNo,FingerTxt) VALUES (2,1,'TPL-2-1')")
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1002")
                pc.TabControl1.SelectedTab = pc.TabPageChkTime
                PutFinger("TPL-1-1")
                PressOnDialog(ui, 1)
                pc.CmdFingerChkTime.PerformClick()
                Assert.Equal({"ลายนิ้วมือไม่อยู่ในฐานข้อมูล"}, ui.Messages)
                Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM AMEmpChkTime")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub EmployeeWithStaffSeesTheChosenEmployeesDay()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Yesterday has two scans and today one, so the grid size shows which day is on
                ' screen.
                Scan(db, 2, Date.Today.AddDays(-1), "09:55:00", "18:02:00")
                Scan(db, 2, Date.Today, "10:01:00")
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1001")
                pc.TabControl1.SelectedTab = pc.TabPageChkTime
                ' Logging in as staff (1001) shows the employee list and disables finger checks,
                ' since the check is not for the person logged in.
                Assert.True(pc.CmbEmployee.Visible)
                Assert.False(pc.CmdFingerChkTime.Enabled)
                Assert.Equal("1002 สมหญิง (หญิง)", pc.CmbEmployee.GetItemText(pc.CmbEmployee.Items(0)))
                Commit(pc.CmbEmployee, 0)
                ' The header plus today's single scan.
                Assert.Equal(2, pc.fgShowChkTime.Rows.Count)
                pc.DTChkDate.Value = Date.Today.AddDays(-1)
                ' Changing the date alone refreshes the grid, to the header plus yesterday's two
                ' scans.
                Assert.Equal(3, pc.fgShowChkTime.Rows.Count)
                Assert.Equal("09:55:00", pc.fgShowChkTime(1, 1))
                Assert.Equal("18:02:00", pc.fgShowChkTime(2, 1))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub CheckInGridShowsEachHoursScansAgainstTheBranchHoursOfThatWeekday()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim d As Date = March1.AddDays(3)
                ' WeekdayCode is DayOfWeek as a number, with Sunday as 0. Only this weekday starts
                ' at 09:00; the other days keep 10:00, as the rows below show.
                db.Exec("UPDATE AMEmpBrchTime SET Start1='09:00:00' WHERE BrchID=2 AND ShiftID=0 AND WeekdayCode=" & CInt(d.DayOfWeek))
                ' Day d is a normal shift, d+1 is sick leave and d+2 is a day off.
                Plan(db, d, 0)
                Plan(db, d.AddDays(1), 0, leave:="ลาป่วย")
                Plan(db, d.AddDays(2), 0, dayOff:=1)
                Scan(db, 2, d, "09:05:00", "12:30:00", "12:45:00", "18:10:00")
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1002")
                pc.TabControl1.SelectedTab = pc.TabPageChkIn
                pc.CmbChkInYear.SelectedIndex = 1
                pc.CmbChkInPeriod.SelectedIndex = 2
                pc.CmdChkInShow.PerformClick()

                Dim fg = pc.fgChkInShow
                ' The header plus the three planned days.
                Assert.Equal(4, fg.Rows.Count)
                ' Hour columns start at column 5 with the earliest start, 09:00, so column 8 is
                ' 12:00, column 11 is 15:00 and column 14 is 18:00.
                Assert.Equal("09:00", fg(0, 5))
                Assert.Equal(d.ToString("yyyy-MM-dd"), fg(1, 0))
                Assert.Equal(Host & " [09:00-22:00]", fg(1, 1))
                ' Both midday scans fall in the 12:00 hour, so that cell lists them together.
                Assert.Equal("12:30:00, 12:45:00", fg(1, 8))
                ' First and last scan hours Beige, every third hour from the shift start MistyRose.
                Assert.Equal(Color.Beige, fg.Styles("Style_1_5").BackColor)
                ' From a 09:00 start, every third hour is 12:00 and 15:00 (columns 8 and 11).
                ' Column 8 also has scans, yet MistyRose wins there. 13:00 (column 9) stays White.
                Assert.Equal(Color.MistyRose, fg.Styles("Style_1_8").BackColor)
                Assert.Equal(Color.White, fg.Styles("Style_1_9").BackColor)
                Assert.Equal(Color.MistyRose, fg.Styles("Style_1_11").BackColor)
                Assert.Equal(Color.Beige, fg.Styles("Style_1_14").BackColor)
                Assert.Equal(Host & " [10:00-22:00] (ลา: ลาป่วย)", fg(2, 1))
                ' The first hour cell of a leave day is Khaki.
                Assert.Equal(Color.Khaki, fg.Styles("Style_2_5").BackColor)
                Assert.Equal(Host & " [10:00-22:00] (วันหยุด [OFF])", fg(3, 1))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub PeriodDaysShowLateEarlyOTAbsenceAndLeave()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim d As Date = March1
                For i As Integer = 0 To 5
                    ' Six days on shift 1. Day 3 is sick leave, day 4 is a day off, and day 5 has
                    ' neither a plan note nor scans, so it shows as absent.
                    Plan(db, d.AddDays(i), 1, If(i = 4, 1, 0), If(i = 3, "ลาป่วย", Nothing))
                Next
                Scan(db, 2, d, "10:20:00", "22:00:00")
                Scan(db, 2, d.AddDays(1), "09:58:00", "21:30:00")
                Scan(db, 2, d.AddDays(2), "10:04:00", "15:00:00", "23:40:00")
                db.Exec("INSERT INTO AMEmpLeaveRight (EmpID,LeaveYear,LeaveType,RightDays) VALUES (2," & d.Year & ",N'ลาป่วย',30)")
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1002")
                Dim rows = ShowSalDay(pc)

                Dim fg = pc.fgShowSalDay
                ' The header plus the six planned days.
                Assert.Equal(7, fg.Rows.Count)
                Dim r As Integer = rows(Format(d, "dd/MM/yyyy"))
                ' In at 10:20 is 20 minutes late on a 10:00 start, and that cuts OT by one
                ' 30-minute block.
                Assert.Equal({Host, "กะเช้า", "10:20", "22:00", "20", "30"},
                             {CStr(fg(r, "ChkBrch")), CStr(fg(r, "DayType")), CStr(fg(r, "ChkIn")), CStr(fg(r, "ChkOut")), CStr(fg(r, "Late")), CStr(fg(r, "OTCut"))})
                r = rows(Format(d.AddDays(1), "dd/MM/yyyy"))
                ' Out at 21:30 is 30 minutes early on a 22:00 end, which also cuts one 30-minute
                ' block.
                Assert.Equal({"30", "30"}, {CStr(fg(r, "OutEarly")), CStr(fg(r, "OTCut"))})
                r = rows(Format(d.AddDays(2), "dd/MM/yyyy"))
                ' In at 10:04 is within the allowance, so Late is empty. The last scan, 23:40,
                ' gives 100 minutes of OT, and the 15:00 scan between is not counted as in or out.
                Assert.Equal({"", "100"}, {fg(r, "Late") & "", CStr(fg(r, "OTAct"))})
                ' Rows come in date order, so the three days after day 2 are at r+1 to r+3.
                Assert.Equal({"ลา: ลาป่วย", "วันหยุด", "ขาด"}, {CStr(fg(r + 1, "Absent")), CStr(fg(r + 2, "Absent")), CStr(fg(r + 3, "Absent"))})
                ' OT total is in hours: 100 minutes / 60 = 1.67.
                Assert.Equal({"20", "30", "1.67"}, {pc.LblInLateTotal.Text, pc.LblOutEarlyTotal.Text, pc.LblOTTotal.Text})
                ' A right of 30 sick days with one used leaves 29, and the planned day off counts
                ' as one used.
                Assert.Equal({"30", "1", "29", "1"}, {pc.Lbl_sick_day.Text, pc.Lbl_sick_day_use.Text, pc.Lbl_sick_day_bal.Text, pc.Lbl_off_day_use.Text})
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub LateAndEarlyCountOnlyBeyondTheirAllowanceAndCutOTByStartedBlocks()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Branch 2: 10:00-22:00, late allowed 5, late of 15 or more cuts OT by 30-minute blocks;
                ' no early allowance, leaving 1 minute early or more cuts by 30-minute blocks.
                Dim ins() As String = {"10:05:00", "10:06:00", "10:15:00", "10:31:00", "10:00:00"}
                ' Nothing means that day gets only the in scan.
                Dim outs() As String = {"22:00:00", "22:30:00", "22:40:00", "23:00:00", Nothing}
                For i As Integer = 0 To 4
                    Scan(db, 2, March1.AddDays(i), ins(i))
                    If outs(i) IsNot Nothing Then Scan(db, 2, March1.AddDays(i), outs(i))
                Next
                ' Out one minute early, at 21:59.
                Scan(db, 2, March1.AddDays(5), "10:00:00", "21:59:00")
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1002")
                Dim rows = ShowSalDay(pc)

                Dim fg = pc.fgShowSalDay
                Dim got As New List(Of String)
                For i As Integer = 0 To 5
                    Dim r As Integer = rows(Format(March1.AddDays(i), "dd/MM/yyyy"))
                    got.Add(String.Join("/", CStr(fg(r, "Late")), CStr(fg(r, "OutEarly")), CStr(fg(r, "OTCut")), CStr(fg(r, "OTAct"))))
                Next
                ' Each entry is Late/OutEarly/OTCut/OTAct. 10:05 is within the allowance. 10:06
                ' counts all 6 minutes with no cut, and OT is 30. 15 late cuts one block from 40
                ' OT, leaving 10. 31 late cuts two started blocks (60) from 60 OT, leaving nothing
                ' shown. A single scan shows nothing. One minute early cuts 30.
                Assert.Equal({"///", "6///30", "15//30/10", "31//60/", "///", "/1/30/"}, got)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub TimetableShowsTheChosenMonth()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Plan(db, March1.AddDays(9), 0)
                Plan(db, March1.AddDays(10), 0, dayOff:=1)
                Dim pc As FrmPCDat = OpenPCDat(ui, Ui.StartMain(db), "1001")
                ' Staff pick employee index 0, EmpNo 1002 (EmpID 2), whose days Plan wrote.
                Commit(pc.CmbEmployee, 0)
                pc.TabControl1.SelectedTab = pc.TabPageTimeTable
                pc.CmbTimeTableYear.SelectedIndex = 1
                ' Year index 1 and month index 2 are last year's March.
                pc.CmbTimeTableMonth.SelectedIndex = 2
                pc.CmdShowTimeTable.PerformClick()

                Assert.Equal(March1, pc.C1SchedulePC.CalendarInfo.FirstDate)
                Dim apps = pc.C1SchedulePC.DataStorage.AppointmentStorage.Appointments
                Assert.Equal(2, apps.Count)
                Assert.Equal(Host & " ปกติ", apps(0).Subject)
                ' A normal day on shift 0 runs 10:00 to 22:00.
                Assert.Equal(March1.AddDays(9).AddHours(10), apps(0).Start)
                Assert.Equal(March1.AddDays(9).AddHours(22), apps(0).End)
                Assert.Equal(Host & " (วันหยุด [OFF])", apps(1).Subject)
            End Using
        End Sub)
    End Sub

    ''' <summary>Opens Payroll ▸ เก็บลายนิ้วมือ and logs in as the HR administrator hq.</summary>
    Private Shared Function OpenFingerEmp(ByVal db As Db) As FrmFingerEmp
        Dim main As Main = Ui.StartMain(db)
        main.MnuFingerRegToolStripMenuItem.PerformClick()
        Dim frm As FrmFingerEmp = Ui.Child(Of FrmFingerEmp)(main)
        ' hq logs in with password 1234, and the form shows that administrator's name.
        frm.TxtUsername.Text = "hq"
        Ui.Enter(frm.TxtPassword, "1234")
        Return frm
    End Function

    <Fact>
    Public Sub FingerRegistrationEnrolsAsksBeforeOverwritingAndTestsTheFinger()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim frm As FrmFingerEmp = OpenFingerEmp(db)
                Assert.Equal("สมชาย ใจดี", frm.LblUserAdmin.Text)
                Ui.Enter(frm.TxtEmpSearch, "1002")
                Assert.Equal("สมหญิง รักงาน", frm.LblFullName.Text)
                PutFinger("TPL-MIDDLE-LEFT")
                ' Three presses are queued for each capture dialog, which enrolment needs.
                PressOnDialog(ui, 3)
                frm.CmdFinger3.PerformClick()
                ' The template is stored under the button's finger number, with UserUpdate set to
                ' the administrator's first name.
                Assert.Equal("TPL-MIDDLE-LEFT", db.Scalar("SELECT FingerTxt FROM AMEmpFinger WHERE EmpID=2 AND FingerNo=3 AND UserUpdate=N'สมชาย'"))
                Assert.Equal(Color.Green, frm.CmdFinger3.BackColor)

                ' Declining the overwrite question means no capture happens, so no presses are
                ' queued and the stored template stays.
                ui.Answer = DialogResult.No
                PutFinger("TPL-OTHER")
                frm.CmdFinger3.PerformClick()
                Assert.Equal("TPL-MIDDLE-LEFT", db.Scalar("SELECT FingerTxt FROM AMEmpFinger WHERE EmpID=2 AND FingerNo=3"))

                PutFinger("TPL-MIDDLE-LEFT")
                PressOnDialog(ui, 1)
                ' One press on a finger that is on file is enough for the test button, which
                ' reports that finger's name.
                frm.CmdTest.PerformClick()
                ' Saved, then the overwrite question, then the tested finger's name, in that
                ' order.
                Assert.Equal({"เก็บลายนิ้วมือเรียบร้อย", "ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", "นิ้ว กลาง - ซ้าย"}, ui.Messages)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub NewEmployeesFingerIsKeptUnderTheNumberTypedNotThePreviousEmployee()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                db.Exec("INSERT INTO AMEmpFinger (EmpID,FingerNo,FingerTxt) VALUES (2,1,'TPL-2-1')")
                Dim frm As FrmFingerEmp = OpenFingerEmp(db)
                Ui.Enter(frm.TxtEmpSearch, "1002")
                ' 2 is no EmpNo, but it is 1002's EmpID.
                Ui.Enter(frm.TxtEmpSearch, "2")
                Assert.Equal("***New***", frm.LblFullName.Text)
                Assert.Equal(Color.Red, frm.CmdFinger1.BackColor)
                PutFinger("TPL-NEW")
                PressOnDialog(ui, 3)
                frm.CmdFinger2.PerformClick()
                ' Employee 2's finger 1 is untouched, and no second row for EmpID 2 appears: the
                ' new finger is kept under the typed number.
                Assert.Equal("TPL-2-1", db.Scalar("SELECT FingerTxt FROM AMEmpFinger WHERE EmpID=2 AND FingerNo=1"))
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM AMEmpFinger WHERE EmpID=2")))
                Assert.Equal(Color.Green, frm.CmdFinger2.BackColor)
                Ui.Enter(frm.TxtEmpSearch, "1002")
                ' Back on 1002, finger 2 is red because the new template was not stored for that
                ' employee.
                Assert.Equal(Color.Red, frm.CmdFinger2.BackColor)
                Ui.Enter(frm.TxtEmpSearch, "2")
                Assert.Equal({Color.Red, Color.Green}, {frm.CmdFinger1.BackColor, frm.CmdFinger2.BackColor})
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub ErpScannerFormEnrolsAndIdentifiesByEmployee()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' The ERP forms connect through this global server name, so it points at the test
                ' server before the form opens.
                erp_server = dbServer
                Using erp = ConnectDB.ConnectSqlServer(dbServer, "WebSP", "sa", "pos")
                    ' Employee 1001's template is put in the ERP table so the identification below
                    ' has something to match.
                    Using cmd As New SqlClient.SqlCommand("INSERT INTO EmployeeFinger (EmployeeRun,FingerNo,FingerTxt) VALUES (1001,1,'TPL-1001')", erp)
                        cmd.ExecuteNonQuery()
                    End Using
                    Dim frm As New FrmFingerScanReg
                    frm.Show()
                    ' Initialising the reader comes before enrol and identify.
                    frm.CmdInit.PerformClick()
                    frm.TextFingerName.Text = "A1002"
                    ' An entry that is not a number is refused before any capture.
                    frm.CmdEnroll.PerformClick()
                    Assert.Equal({"ค่าที่ใส่ไม่ใช่รหัสพนักงาน"}, ui.Messages.ToArray())
                    frm.TextFingerName.Text = "1002"
                    frm.CmdEnroll.PerformClick()
                    PutFinger("TPL-1002")
                    ' Enrolment takes three captures of the same template, which are stored as
                    ' finger 1 of 1002.
                    For i As Integer = 1 To 3
                        frm.ZKFPEngX1.TriggerCapture()
                    Next
                    Using cmd As New SqlClient.SqlCommand("SELECT FingerTxt FROM EmployeeFinger WHERE EmployeeRun=1002 AND FingerNo=1", erp)
                        Assert.Equal("TPL-1002", cmd.ExecuteScalar())
                    End Using

                    ' The stored templates are loaded before identifying, so both 1001 and 1002
                    ' can be matched.
                    frm.CmdPopFinger.PerformClick()
                    frm.CmdIdentify.PerformClick()
                    PutFinger("TPL-1001")
                    frm.ZKFPEngX1.TriggerCapture()
                    ' The match reports the EmployeeRun number as its Name.
                    Assert.StartsWith("Identification Success Name=1001 ", ui.Messages.Last())

                    Dim emp As New Employee(1001)
                    Assert.Equal("สมชาย", emp.GetEmpData("First Name"))
                    ' Employee reads both the personal data and the fingers of 1001 from the ERP
                    ' database.
                    Assert.Equal("TPL-1001", emp.Finger(1))
                    frm.Close()
                End Using
            End Using
        End Sub)
    End Sub
End Class
