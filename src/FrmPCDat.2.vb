Imports MySql.Data.MySqlClient
Imports C1.Win.C1Command
Imports System.Threading
Imports System.Drawing
Imports Newtonsoft.Json
Imports System.Globalization

Namespace POS
Partial Public Class FrmPCDat
    Inherits System.Windows.Forms.Form

    '********************************


#Region "Functions Layer"
    Private Sub SetupFlexGrid()
        ' Set the number of columns
        fgChkInShow.Cols.Count = 20
        fgChkInShow.Rows.Count = 1

        ' Set the header labels for the columns
        fgChkInShow(0, 0) = "วันที่" ' Date Column
        fgChkInShow(0, 1) = "สาขา" ' Branch Column

        ' Generate headers for each hour from 06:00 to 23:00
        Dim colIndex As Integer = 2 ' Start from the third column
        ' 18 hour columns plus date and branch make the 20 columns set above.
        ' PopulateGridForEmployee writes columns 2 to 19 and relies on this layout.
        For hour As Integer = 6 To 23
            fgChkInShow(0, colIndex) = hour.ToString("D2") & ":00" ' Format hour as "HH:00"
            colIndex += 1
        Next
    End Sub

    ''' <summary>
    ''' The result is keyed BrchID -&gt; ShiftID -&gt; weekday. A Nothing or empty list loads every
    ''' branch.
    ''' </summary>
    Function GetBrchTimetable(Optional ByVal brchidList As List(Of String) = Nothing) As Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, BrchTimeRecord)))
        Dim sql As String = "SELECT * FROM AMEmpBrchTime"

        ' Apply the filter only if the list contains elements
        If brchidList IsNot Nothing AndAlso brchidList.Count > 0 Then
            ' Only numeric branch IDs are placed in the query
            Dim safeBrchIds As New List(Of String)
            For Each brchid As String In brchidList
                Dim brchidNum As Long
                If Long.TryParse(brchid, brchidNum) Then safeBrchIds.Add(brchidNum.ToString())
            Next
            ' When no ID parses as a number, "IN (NULL)" matches no rows and the result is empty,
            ' not the whole table.
            sql &= " WHERE BrchID IN (" & If(safeBrchIds.Count > 0, String.Join(",", safeBrchIds.ToArray()), "NULL") & ")"
        End If

        sql &= " ORDER BY BrchID, ShiftID, WeekdayCode"
        Dim data_table As DataTable = GetDataTable(sql, Conn)

        ' Flat data structure: BrchID -> ShiftID -> WeekdayCode
        Dim brch_time_flat_data As New Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, BrchTimeRecord)))

        For Each dr As DataRow In data_table.Rows
            Dim brch_id As String = dr("BrchID").ToString()
            Dim shift_id As String = dr("ShiftID").ToString()
            Dim weekday_code As String = dr("WeekdayCode").ToString()

            ' Initialize nested dictionaries if they don't exist
            If Not brch_time_flat_data.ContainsKey(brch_id) Then
                brch_time_flat_data(brch_id) = New Dictionary(Of String, Dictionary(Of String, BrchTimeRecord))()
            End If

            If Not brch_time_flat_data(brch_id).ContainsKey(shift_id) Then
                brch_time_flat_data(brch_id)(shift_id) = New Dictionary(Of String, BrchTimeRecord)()
            End If

            ' Parse Start/Stop times (format HH:mm)
            Dim start1 As String = If(Not IsDBNull(dr("Start1")), CType(dr("Start1"), TimeSpan).Hours.ToString("D2") & ":" & CType(dr("Start1"), TimeSpan).Minutes.ToString("D2"), "")
            Dim stop1 As String = If(Not IsDBNull(dr("Stop1")), CType(dr("Stop1"), TimeSpan).Hours.ToString("D2") & ":" & CType(dr("Stop1"), TimeSpan).Minutes.ToString("D2"), "")
            Dim start2 As String = If(Not IsDBNull(dr("Start2")), CType(dr("Start2"), TimeSpan).Hours.ToString("D2") & ":" & CType(dr("Start2"), TimeSpan).Minutes.ToString("D2"), "")
            Dim stop2 As String = If(Not IsDBNull(dr("Stop2")), CType(dr("Stop2"), TimeSpan).Hours.ToString("D2") & ":" & CType(dr("Stop2"), TimeSpan).Minutes.ToString("D2"), "")
            Dim start3 As String = If(Not IsDBNull(dr("Start3")), CType(dr("Start3"), TimeSpan).Hours.ToString("D2") & ":" & CType(dr("Start3"), TimeSpan).Minutes.ToString("D2"), "")
            Dim stop3 As String = If(Not IsDBNull(dr("Stop3")), CType(dr("Stop3"), TimeSpan).Hours.ToString("D2") & ":" & CType(dr("Stop3"), TimeSpan).Minutes.ToString("D2"), "")

            ' Add BrchTimeRecord to the nested dictionary
            Dim rec As New BrchTimeRecord()
            rec.start1 = start1
            rec.stop1 = stop1
            rec.start2 = start2
            rec.stop2 = stop2
            rec.start3 = start3
            rec.stop3 = stop3
            rec.inlate_allow = dr("InLateAllow").ToString()
            rec.outearly_allow = dr("OutEarlyAllow").ToString()
            rec.inlate_cut_ot_begin = dr("InLateCutOTBegin").ToString()
            rec.inlate_cut_ot_interval = dr("InLateCutOTInterval").ToString()
            rec.outearly_cut_ot_begin = dr("OutEarlyCutOTBegin").ToString()
            rec.outearly_cut_ot_interval = dr("OutEarlyCutOTInterval").ToString()
            ' Rows repeating the same BrchID, ShiftID and Weekday overwrite one another, so the
            ' last row in ORDER BY order wins.
            brch_time_flat_data(brch_id)(shift_id)(weekday_code) = rec
        Next
        Return brch_time_flat_data
    End Function

    Private Sub PopulateGridForEmployee(ByVal scheduleData As Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, Object))),
        ByVal scanData As Dictionary(Of String, Dictionary(Of String, List(Of ChkTimeRecord))),
        ByVal brchTimeData As Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, BrchTimeRecord))),
        ByVal startDateStr As String, ByVal endDateStr As String, ByVal targetEmpID As String)

        Dim fg As C1.Win.C1FlexGrid.C1FlexGrid = Me.fgChkInShow
        ' 1. Clear existing rows (except header)
        fg.Rows.Count = 1

        Dim startDate As DateTime = Convert.ToDateTime(startDateStr)
        Dim endDate As DateTime = Convert.ToDateTime(endDateStr)

        ' 2. Loop through every date in range
        Dim d As DateTime = startDate
        ' Both ends of the range are included. An end before the start adds no rows, and a date
        ' with no schedule entry for the employee adds no row.
        Do While d <= endDate
            ' d.Year is always the Gregorian year, while ToString("yyyy") would follow the current
            ' culture's calendar. The key, e.g. "2024-03-05", must match the date keys of
            ' scheduleData and scanData.
            Dim d_str As String = d.Year & d.ToString("-MM-dd")

            ' --- A. Check Schedule (Did they work?) ---
            ' We need the specific Branch ID and ShiftID for this day from the schedule
            ' Assuming schedule structure: ScheduleData(Date)(EmpID)
            If scheduleData.ContainsKey(d_str) AndAlso scheduleData(d_str).ContainsKey(targetEmpID) Then
                ' Get work_day object (contains brchid, brchcode, dayoff, leavetype)
                Dim workdayObj As Dictionary(Of String, Object) = scheduleData(d_str)(targetEmpID)

                ' --- B. Create New Row ---
                Dim r As Integer = fg.Rows.Count
                ' r is read before Add, so it indexes the new row.
                fg.Rows.Add()
                fg(r, 0) = d_str ' Date

                ' Check for Day Off or Leave Type in Schedule
                Dim isDayOff As Boolean = (workdayObj("dayoff").ToString() = "True" OrElse workdayObj("dayoff").ToString() = "1")
                Dim schedLeaveType As String = workdayObj("leavetype").ToString()

                ' Get Branch Info from Schedule
                Dim branchCode As String = workdayObj("brchcode").ToString()
                Dim branchID As String = workdayObj("brchid").ToString()

                ' Set Default Branch from Schedule
                Dim finalBranchCode As String = branchCode

                ' --- C. Match Scan Data (Did they scan in?) ---
                Dim dailyShiftID As String = ""
                Dim firstScanHour As Integer = -1
                Dim lastScanHour As Integer = -1

                Dim timeToColMap As New Dictionary(Of Integer, List(Of String))

                ' Check if the employee exists in scanData for this date
                If scanData.ContainsKey(d_str) AndAlso scanData(d_str).ContainsKey(targetEmpID) Then

                    Dim targetChkTimeList As List(Of ChkTimeRecord) = scanData(d_str)(targetEmpID)

                    If targetChkTimeList.Count > 0 Then
                        ' Get Branch from the first scan
                        Dim firstScanBrchCode As String = targetChkTimeList.First().brchcode
                        If Not String.IsNullOrEmpty(firstScanBrchCode) Then
                            finalBranchCode = firstScanBrchCode
                        End If

                        ' Get First Hour (Min)
                        Integer.TryParse(targetChkTimeList.First().chktime.Split(":")(0), firstScanHour)

                        ' Get Last Hour (Max)
                        Integer.TryParse(targetChkTimeList.Last().chktime.Split(":")(0), lastScanHour)

                        ' Get Shift ID from first scan
                        dailyShiftID = targetChkTimeList.First().shiftid

                        ' --- PROCESS TIME GROUPING START ---
                        For Each record In targetChkTimeList
                            Dim hourVal As Integer = -1

                            ' 1. Parse Hour from chktime "HH:mm:ss"
                            If Integer.TryParse(record.chktime.Split(":")(0), hourVal) Then

                                ' 2. Initialize list if this hour doesn't exist yet
                                If Not timeToColMap.ContainsKey(hourVal) Then
                                    timeToColMap(hourVal) = New List(Of String)
                                End If

                                ' 3. Add the time to the list for this hour
                                timeToColMap(hourVal).Add(record.chktime)

                            End If
                        Next
                    End If
                End If

                ' Set Branch Text
                Dim brchCodeText As String = ""

                ' Branch opening hours (Start1 - Stop3) of the default shift
                ' The weekday as GetBrchTimetable keys it: WeekdayCode, 0 = Sunday.
                Dim weekdayCode As String = CStr(CInt(d.DayOfWeek))
                If brchTimeData.ContainsKey(branchID) AndAlso
                    brchTimeData(branchID).ContainsKey("0") AndAlso
                    brchTimeData(branchID)("0").ContainsKey(weekdayCode) Then
                    Dim recBrchStart_Stop As BrchTimeRecord = brchTimeData(branchID)("0")(weekdayCode)
                    ' The opening range is shown only when both start1 and stop3 are set. A branch
                    ' whose third period is empty shows no range.
                    If Not String.IsNullOrEmpty(recBrchStart_Stop.start1) AndAlso
                       Not String.IsNullOrEmpty(recBrchStart_Stop.stop3) Then
                        brchCodeText = " [" & recBrchStart_Stop.start1 & "-" & recBrchStart_Stop.stop3 & "]"
                    End If
                End If

                ' Leave takes precedence over day off, in the label here and in the cell colours
                ' below.
                If Not String.IsNullOrEmpty(schedLeaveType) Then
                    fg(r, 1) = finalBranchCode & brchCodeText & " (ลา: " & schedLeaveType & ")"
                Else
                    If isDayOff Then
                        fg(r, 1) = finalBranchCode & brchCodeText & " (วันหยุด [OFF])"
                    Else
                        fg(r, 1) = finalBranchCode & brchCodeText
                    End If
                End If

                ' Align -> MiddleCenter
                fg.Cols(1).TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

                ' --- D. Render Grid Cells ---
                Dim starShiftHour As Integer = 10 ' Default reference

                ' Attempt to find shiftStartHour
                Dim lookupShift As String = If(brchTimeData.ContainsKey(branchID) AndAlso brchTimeData(branchID).ContainsKey(dailyShiftID), dailyShiftID, "0")

                If brchTimeData.ContainsKey(branchID) AndAlso
                        brchTimeData(branchID).ContainsKey(lookupShift) AndAlso
                        brchTimeData(branchID)(lookupShift).ContainsKey(weekdayCode) Then
                    Dim brchRecStart1 As String = brchTimeData(branchID)(lookupShift)(weekdayCode).start1
                    If Not String.IsNullOrEmpty(brchRecStart1) Then
                        ' A start1 that does not parse sets starShiftHour to 0, replacing the
                        ' default of 10.
                        Integer.TryParse(brchRecStart1.Split(":")(0), starShiftHour)
                    End If
                End If

                Dim colIdx As Integer = 2

                For h As Integer = 6 To 23
                    ' Each cell gets its own named style, so setting a colour on one cell leaves
                    ' the others alone.
                    Dim currentStyle As C1.Win.C1FlexGrid.CellStyle = fg.Styles.Add("Style_" & r & "_" & colIdx)
                    currentStyle.TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
                    ' A. Leave
                    If Not String.IsNullOrEmpty(schedLeaveType) Then
                        currentStyle.BackColor = Color.Khaki
                        fg.SetCellStyle(r, colIdx, currentStyle)

                        ' B. Day Off
                    ElseIf isDayOff Then
                        currentStyle.BackColor = Color.LightGray
                        fg.SetCellStyle(r, colIdx, currentStyle)

                        ' C. Working Day
                    Else
                        ' With no scans both hours stay -1, so no hour from 6 to 23 is in range,
                        ' and a working day without scans gets no colour and no text.
                        If h >= firstScanHour AndAlso h <= lastScanHour Then
                            Dim diff As Integer = h - starShiftHour
                            ' The first and last scan hours are always Beige. Other hours are
                            ' MistyRose every 3 hours from the shift start, e.g. a start of 10
                            ' gives 10, 13, 16, 19, 22. Hours before the start give a negative
                            ' diff and stay White.
                            If h = firstScanHour OrElse h = lastScanHour Then
                                currentStyle.BackColor = Color.Beige
                            ElseIf diff >= 0 AndAlso diff Mod 3 = 0 Then
                                ' Working Hour (10, 13, 16, 19, 22...)
                                currentStyle.BackColor = Color.MistyRose
                            Else
                                currentStyle.BackColor = Color.White
                            End If

                            fg.SetCellStyle(r, colIdx, currentStyle)

                            ' Set Value
                            If timeToColMap.ContainsKey(h) Then
                                ' Several scans in the same hour share one cell, e.g. "08:01,
                                ' 08:45".
                                fg(r, colIdx) = String.Join(", ", timeToColMap(h).ToArray())
                            End If
                        End If
                    End If

                    colIdx += 1
                Next

            End If
            d = d.AddDays(1)
        Loop
        fg.AutoSizeCols()
    End Sub

    ''' <summary>
    ''' Lists in fgShowChkTime the check times EmpID recorded on ChkDate (AMEmpChkTime), earliest first:
    ''' No, the time as HH:mm:ss, the branch code and the shift name.
    ''' </summary>
    Public Sub LoadChkTime(ByVal ChkDate As Date, ByVal EmpID As Long)
        Dim DT As New DataTable
        Dim SQL As String

        SQL = "Select AMEmpChkTime.ChkTime,EMBrch.BrchCode,AMEmpShift.ShiftName From AMEmpChkTime"
        SQL += " LEFT JOIN EMBrch ON AMEmpChkTime.BrchID=EMBrch.BrchID"
        SQL += " LEFT JOIN AMEmpShift ON AMEmpChkTime.ShiftID=AMEmpShift.ShiftID"
        SQL += " Where AMEmpChkTime.EmpID=@EmpID"
        ' The whole day, whether ChkDate was saved with a time of day or not.
        SQL += " AND AMEmpChkTime.ChkDate>=@StartDate AND AMEmpChkTime.ChkDate<@StopDate"
        SQL += " Order By AMEmpChkTime.ChkTime,AMEmpChkTime.ChkTimeID"
        Dim da As New SqlClient.SqlDataAdapter(SQL, Conn)
        da.SelectCommand.Parameters.AddWithValue("@EmpID", EmpID)
        da.SelectCommand.Parameters.AddWithValue("@StartDate", ChkDate.Date)
        da.SelectCommand.Parameters.AddWithValue("@StopDate", ChkDate.Date.AddDays(1))
        da.Fill(DT)

        ' Row 0 is the header, so table row i goes to grid row i + 1.
        fgShowChkTime.Rows.Count = 1
        fgShowChkTime.Rows.Count = DT.Rows.Count + 1
        For i As Integer = 0 To DT.Rows.Count - 1
            fgShowChkTime(i + 1, 0) = i + 1
            If Not IsDBNull(DT.Rows(i)("ChkTime")) Then
                fgShowChkTime(i + 1, 1) = CType(DT.Rows(i)("ChkTime"), TimeSpan).ToString("hh\:mm\:ss")
            End If
            fgShowChkTime(i + 1, 2) = DT.Rows(i)("BrchCode").ToString()
            fgShowChkTime(i + 1, 3) = DT.Rows(i)("ShiftName").ToString()
        Next
        fgShowChkTime.AutoSizeCols()
    End Sub

    ''' <summary>
    ''' Shows in C1SchedulePC the month SelYear/SelMonth of the employee's timetable (AMEmpTimeTable): one
    ''' appointment a day, from the branch's Start1 to its last Stop for that shift and weekday
    ''' (AMEmpBrchTime), with the branch code and shift name, or the day off or leave.
    ''' </summary>
    Public Sub LoadCalendar(ByVal SelYear As Integer, ByVal SelMonth As Integer)
        Dim DT As New DataTable
        Dim DTBrchTime As New DataTable
        Dim SQL As String
        Dim StartDate As New Date(SelYear, SelMonth, 1)
        Dim StopDate As Date = StartDate.AddMonths(1)

        SQL = "Select AMEmpTimeTable.WorkDate,AMEmpTimeTable.BrchID,AMEmpTimeTable.ShiftID,AMEmpTimeTable.DayOff,AMEmpTimeTable.LeaveType"
        SQL += ",EMBrch.BrchCode,AMEmpShift.ShiftName From AMEmpTimeTable"
        SQL += " LEFT JOIN EMBrch ON AMEmpTimeTable.BrchID=EMBrch.BrchID"
        SQL += " LEFT JOIN AMEmpShift ON AMEmpTimeTable.ShiftID=AMEmpShift.ShiftID"
        SQL += " Where AMEmpTimeTable.EmpID=@EmpID"
        SQL += " AND AMEmpTimeTable.WorkDate>=@StartDate AND AMEmpTimeTable.WorkDate<@StopDate"
        SQL += " Order By AMEmpTimeTable.WorkDate"
        Dim da As New SqlClient.SqlDataAdapter(SQL, Conn)
        da.SelectCommand.Parameters.AddWithValue("@EmpID", SelEmpID())
        da.SelectCommand.Parameters.AddWithValue("@StartDate", StartDate)
        da.SelectCommand.Parameters.AddWithValue("@StopDate", StopDate)
        da.Fill(DT)

        ' The working hours of the branches in that timetable, by shift and weekday (0 = Sunday).
        SQL = "Select BrchID,ShiftID,WeekdayCode,Start1,Stop1,Stop2,Stop3 From AMEmpBrchTime"
        SQL += " Where BrchID IN (Select BrchID From AMEmpTimeTable"
        SQL += " Where EmpID=@EmpID AND WorkDate>=@StartDate AND WorkDate<@StopDate)"
        da = New SqlClient.SqlDataAdapter(SQL, Conn)
        da.SelectCommand.Parameters.AddWithValue("@EmpID", SelEmpID())
        da.SelectCommand.Parameters.AddWithValue("@StartDate", StartDate)
        da.SelectCommand.Parameters.AddWithValue("@StopDate", StopDate)
        da.Fill(DTBrchTime)

        C1SchedulePC.CalendarInfo.FirstDate = StartDate
        C1SchedulePC.CalendarInfo.LastDate = StopDate.AddDays(-1)
        C1SchedulePC.DataStorage.AppointmentStorage.Appointments.Clear()
        For Each dr As DataRow In DT.Rows
            Dim WorkDate As Date = CDate(dr("WorkDate")).Date
            Dim AppStart As Date = WorkDate
            Dim AppStop As Date = WorkDate
            Dim Subject As String = dr("BrchCode").ToString()

            ' Leave takes precedence over day off, as in the Check In grid.
            If Not IsDBNull(dr("LeaveType")) AndAlso dr("LeaveType").ToString() <> "" Then
                Subject &= " (ลา: " & dr("LeaveType").ToString() & ")"
            ElseIf Not IsDBNull(dr("DayOff")) AndAlso CBool(dr("DayOff")) Then
                Subject &= " (วันหยุด [OFF])"
            Else
                Subject &= " " & dr("ShiftName").ToString()
                Dim rows() As DataRow = {}
                If Not IsDBNull(dr("BrchID")) AndAlso Not IsDBNull(dr("ShiftID")) Then
                    rows = DTBrchTime.Select("BrchID=" & CLng(dr("BrchID")) & " AND ShiftID=" & CLng(dr("ShiftID")) & " AND WeekdayCode=" & CInt(WorkDate.DayOfWeek))
                End If
                If rows.Length > 0 AndAlso Not IsDBNull(rows(0)("Start1")) Then
                    AppStart = WorkDate.Add(CType(rows(0)("Start1"), TimeSpan))
                    AppStop = AppStart
                    For Each StopCol As String In New String() {"Stop3", "Stop2", "Stop1"}
                        If Not IsDBNull(rows(0)(StopCol)) Then
                            AppStop = WorkDate.Add(CType(rows(0)(StopCol), TimeSpan))
                            Exit For
                        End If
                    Next
                End If
            End If
            C1SchedulePC.DataStorage.AppointmentStorage.Appointments.Add(New C1.C1Schedule.Appointment(AppStart, AppStop, Subject))
        Next
        C1SchedulePC.Invalidate()
    End Sub

#End Region

    Private Sub FrmPCDat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If dt_EmpChild.Rows.Count <> 0 Then 'Has child
            If CurEmpAdmin <> True Then '2013-12-28 Admin can see all, if not admin don't see it own PC but see only PChild
            End If
            ' With child employees the combo (in the name's place) picks whose times are shown, for
            ' any date, and both check-in buttons are disabled.
            CmbEmployee.Visible = True
            LblSelectPC.Visible = True
            CmbEmployee.DataSource = dt_EmpChild
            CmbEmployee.DisplayMember = "FirstName"
            CmbEmployee.ValueMember = "EmpID"
            ' Binding selects the first item, so the index is reset to show no selection.
            CmbEmployee.SelectedIndex = -1
            LblFullName.Visible = False
            LblFullName.Text = CurEmpNo & " " & CurEmpName & " " & CurEmpLastName
            DTChkDate.Enabled = True
            CmdChkTime.Enabled = False
            CmdFingerChkTime.Enabled = False
        Else
            LblFullName.Visible = True
            LblFullName.Text = CurEmpNo & " " & CurEmpName & " " & CurEmpLastName
            CmbEmployee.Visible = False
            LblSelectPC.Visible = False
            CmdChkTime.Enabled = True
            CmdFingerChkTime.Enabled = True
            ' The two buttons share one place: the fingerprint for an employee with one on file,
            ' the plain button otherwise.
            CmdChkTime.Visible = Not HasFinger
            CmdFingerChkTime.Visible = HasFinger
            CmbChooseDayType.Enabled = True
        End If

        Try
        Catch ex As Exception
            MsgBox("ระบบไม่ Support การเชื่อมต่อกับเครื่องสแกนนิ้ว", MsgBoxStyle.Critical)
        End Try

        ServerTime = GetServerTime()
        LblServerTime.Text = ServerTime
        LblCurBrch.Text = CurBranchName

        Timer1.Enabled = True

        Dim TmpDT As DataTable
        TmpDT = GetDataTable("Select * From AMEmpShift Order By ShiftCode", Conn)
        CmbChooseDayType.DataSource = TmpDT
        CmbChooseDayType.DisplayMember = "ShiftName"
        CmbChooseDayType.ValueMember = "ShiftID"
        CmbChooseDayType.SelectedIndex = -1

        fgShowChkTime.Rows.Count = 1
        fgShowChkTime.Cols.Count = 4
        fgShowChkTime.Cols(0).Caption = "No"
        fgShowChkTime.Cols(1).Caption = "เวลาที่ลง"
        fgShowChkTime.Cols(2).Caption = "สาขา"
        fgShowChkTime.Cols(3).Caption = "กะทำงาน"
        ' With staff the combo shows, and nothing is listed until an employee is chosen.
        If CmbEmployee.Visible = True Then
            If CmbEmployee.SelectedIndex <> -1 Then
                LoadChkTime(DTChkDate.Value, CmbEmployee.SelectedValue)
            End If
        Else
            LoadChkTime(DTChkDate.Value, CurEmpID)
        End If

        'Setup Grid For Show Sal Day
        Dim aStyle1 As C1.Win.C1FlexGrid.CellStyle
        aStyle1 = Me.fgShowSalDay.Styles.Add("ChkTime")
        aStyle1.BackColor = Color.LightGray

        aStyle1 = Me.fgShowSalDay.Styles.Add("Late")
        aStyle1.ForeColor = Color.Red

        aStyle1 = Me.fgShowSalDay.Styles.Add("Normal")
        aStyle1.ForeColor = Color.Black

        fgShowSalDay.Rows.Count = 1
        fgShowSalDay.Cols.Count = 13
        fgShowSalDay.Clear()
        fgShowSalDay.Cols(0).Name = "Weekday"
        fgShowSalDay.Cols(1).Name = "ChkDate"
        fgShowSalDay.Cols(2).Name = "Position"
        fgShowSalDay.Cols(3).Name = "ChkBrch"
        fgShowSalDay.Cols(4).Name = "DayType"
        fgShowSalDay.Cols(5).Name = "ChkIn"
        fgShowSalDay.Cols(6).Name = "ChkOut"
        fgShowSalDay.Cols(7).Name = "Late"
        fgShowSalDay.Cols(8).Name = "OutEarly"
        fgShowSalDay.Cols(9).Name = "OTCut"
        fgShowSalDay.Cols(10).Name = "OTCutB"
        fgShowSalDay.Cols(11).Name = "OTAct"
        fgShowSalDay.Cols(12).Name = "Absent"
        fgShowSalDay.Cols("OTCutB").Visible = False
        fgShowSalDay.Cols("WeekDay").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        fgShowSalDay.Cols("ChkDate").Caption = "วันที่"
        fgShowSalDay.Cols("Position").Caption = "ประเภทตำแหน่ง"
        fgShowSalDay.Cols("ChkBrch").Caption = "สาขา"
        fgShowSalDay.Cols("DayType").Caption = "กะทำงาน"
        fgShowSalDay.Cols("ChkIn").Caption = "เข้า"
        fgShowSalDay.Cols("ChkOut").Caption = "ออก"
        fgShowSalDay.Cols("Late").Caption = "เข้าสาย"
        fgShowSalDay.Cols("OutEarly").Caption = "ออกก่อน"
        fgShowSalDay.Cols("OTAct").Caption = "OT ได้"
        fgShowSalDay.Cols("OTCut").Caption = "หัก OT"
        fgShowSalDay.Cols("OTCutB").Caption = "หัก OT(฿)"
        fgShowSalDay.Cols("Absent").Caption = "วันหยุด,ขาด,ลา"

        fgShowSalDay.AutoSizeCols()

        ' Step -1 adds the server year and then the year before it.
        For X As Integer = 0 To -1 Step -1
            CmbYear.Items.Add(ServerTime.Year + X)
        Next

        'SetupYearMonth
        For msel As Integer = 1 To 12
            CmbTimeTableMonth.Items.Add(MonthName(msel))
        Next

        ' Index 0 is January, hence Month - 1.
        CmbTimeTableMonth.SelectedIndex = ServerTime.Month - 1

        For Y As Integer = 0 To -1 Step -1
            CmbTimeTableYear.Items.Add(ServerTime.Year + Y)
        Next
        CmbTimeTableYear.Text = ServerTime.Year.ToString()

        ' Text was set to the server year just above, so Int reads a plain number.
        LoadCalendar(Int(CmbTimeTableYear.Text), CmbTimeTableMonth.SelectedIndex + 1)
        CmbTimeTableYear.Enabled = True
        CmbTimeTableMonth.Enabled = True
        CmdShowTimeTable.Enabled = True

        '-------------------------------------------
        For Y As Integer = 0 To -1 Step -1
            CmbChkInYear.Items.Add(ServerTime.Year + Y)
        Next
        'Grid Setup 
        fgChkInShow.Rows.Count = 1
        ' The grid needs SetupFlexGrid's 20 columns before PopulateGridForEmployee fills it,
        ' because that method writes up to column 19.
        fgChkInShow.Cols.Count = 1

        '------------------------------------------------------
    End Sub

#Region "Handlers"
    ''' <summary>
    ''' The employee whose times the tabs show: the one chosen in CmbEmployee when the logged-in
    ''' employee has staff (0 until one is chosen), otherwise the logged-in employee.
    ''' </summary>
    Private Function SelEmpID() As Long
        If CmbEmployee.DataSource Is Nothing Then Return CurEmpID
        Return If(CmbEmployee.SelectedIndex = -1, 0, CLng(CmbEmployee.SelectedValue))
    End Function

    ''' <summary>Runs a SELECT on Conn with its parameters given as name, value pairs.</summary>
    Private Function GetParamTable(ByVal SQL As String, ByVal ParamArray NameValues() As Object) As DataTable
        Dim DT As New DataTable
        Dim da As New SqlClient.SqlDataAdapter(SQL, Conn)
        For i As Integer = 0 To NameValues.Length - 1 Step 2
            da.SelectCommand.Parameters.AddWithValue(NameValues(i), NameValues(i + 1))
        Next
        da.Fill(DT)
        Return DT
    End Function

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The server's time read at Load plus the seconds counted since.
        SecondCount += 1
        LblServerTime.Text = ServerTime.AddSeconds(SecondCount)
    End Sub

    Private Sub FrmPCDat_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The tabs fill the form below the name (91 pixels, as designed), and each tab's grid or
        ' schedule, docked at the bottom, gains or loses what the tabs do against their designed 493.
        Dim Grow As Integer = Me.ClientSize.Height - 91 - 493
        Dim Designed As New Dictionary(Of Control, Integer) From {
            {Panel1, 493}, {fgChkInShow, 286}, {fgShowChkTime, 255}, {fgShowSalDay, 240}, {C1SchedulePC, 397}}
        For Each Ctl As Control In Designed.Keys
            Ctl.Height = Math.Max(Designed(Ctl) + Grow, 0)
        Next
    End Sub

    Private Sub CmbEmployee_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbEmployee.SelectionChangeCommitted, DTChkDate.ValueChanged
        LoadChkTime(DTChkDate.Value, SelEmpID())
    End Sub

    Private Sub CmdChkTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChkTime.Click
        SaveChkTime(False)
    End Sub

    Private Sub CmdFingerChkTime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFingerChkTime.Click
        ' The finger must be one of the employee's own in AMEmpFinger; FrmFingerAuthen says why not.
        Dim FrmFinger As New FrmFingerAuthen
        FrmFinger.mEmpID = CurEmpID
        FrmFinger.FMatchType = 2
        Select Case FrmFinger.ShowDialog()
            Case DialogResult.OK
                SaveChkTime(True)
            Case DialogResult.Abort
                MsgBox("ไม่พบเครื่องสแกนนิ้ว", MsgBoxStyle.Critical)
        End Select
        FrmFinger.Dispose()
    End Sub

    ''' <summary>
    ''' Records the server's time as a check time of the logged-in employee at this branch, in the
    ''' chosen shift (0, the normal one, when none is chosen), and lists the day's check times.
    ''' </summary>
    Private Sub SaveChkTime(ByVal FingerFlag As Boolean)
        Dim ChkNow As Date = GetServerTime()
        Dim Cmd As New SqlClient.SqlCommand("INSERT INTO AMEmpChkTime (EmpID,ChkDate,ChkTime,BrchID,ShiftID,FingerFlag,ComName,SaveTime)" &
            " VALUES (@EmpID,@ChkDate,@ChkTime,@BrchID,@ShiftID,@FingerFlag,@ComName,GETDATE())", Conn)
        Cmd.Parameters.AddWithValue("@EmpID", CurEmpID)
        Cmd.Parameters.AddWithValue("@ChkDate", ChkNow.Date)
        Cmd.Parameters.AddWithValue("@ChkTime", New TimeSpan(ChkNow.Hour, ChkNow.Minute, ChkNow.Second))
        Cmd.Parameters.AddWithValue("@BrchID", CurBranch)
        Cmd.Parameters.AddWithValue("@ShiftID", If(CmbChooseDayType.SelectedIndex = -1, 0, CmbChooseDayType.SelectedValue))
        Cmd.Parameters.AddWithValue("@FingerFlag", FingerFlag)
        Cmd.Parameters.AddWithValue("@ComName", Strings.Left(GetComputerName, 50))
        Cmd.ExecuteNonQuery()
        DTChkDate.Value = ChkNow.Date
        LoadChkTime(ChkNow, CurEmpID)
    End Sub

    ''' <summary>
    ''' A year's periods are its calendar months: the period combo lists them as "first - last
    ''' day", and the hidden lists beside it hold the first and last dates at the same index.
    ''' </summary>
    Private Sub CmbYear_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbYear.SelectedIndexChanged, CmbChkInYear.SelectedIndexChanged
        Dim Cmb As ComboBox = If(sender Is CmbYear, CmbPeriodDate, CmbChkInPeriod)
        Dim LstStart As ListBox = If(sender Is CmbYear, LstStartDate, LstChkInStartDate)
        Dim LstStop As ListBox = If(sender Is CmbYear, LstStopDate, LstChkInStopDate)
        Cmb.Items.Clear()
        LstStart.Items.Clear()
        LstStop.Items.Clear()
        For M As Integer = 1 To 12
            Dim StartDate As New Date(CInt(CType(sender, ComboBox).SelectedItem), M, 1)
            Dim StopDate As Date = StartDate.AddMonths(1).AddDays(-1)
            Cmb.Items.Add(Format(StartDate, "dd/MM/yyyy") & " - " & Format(StopDate, "dd/MM/yyyy"))
            LstStart.Items.Add(StartDate)
            LstStop.Items.Add(StopDate)
        Next
        If sender Is CmbYear Then CmdShowSalDay.Enabled = False
    End Sub

    Private Sub CmbPeriodDate_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbPeriodDate.SelectionChangeCommitted
        LstStartDate.SelectedIndex = CmbPeriodDate.SelectedIndex
        LstStopDate.SelectedIndex = CmbPeriodDate.SelectedIndex
        CmdShowSalDay.Enabled = True
    End Sub

    Private Sub CmdShowTimeTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShowTimeTable.Click
        LoadCalendar(CInt(CmbTimeTableYear.Text), CmbTimeTableMonth.SelectedIndex + 1)
    End Sub

    ''' <summary>
    ''' Fills the hourly grid for the chosen period from the employee's timetable (AMEmpTimeTable)
    ''' and check times (AMEmpChkTime), keyed by date and EmpID as PopulateGridForEmployee reads them.
    ''' </summary>
    Private Sub CmdChkInShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdChkInShow.Click
        If CmbChkInPeriod.SelectedIndex = -1 Then Exit Sub
        Dim StartDate As Date = LstChkInStartDate.Items(CmbChkInPeriod.SelectedIndex)
        Dim StopDate As Date = LstChkInStopDate.Items(CmbChkInPeriod.SelectedIndex)
        Dim EmpID As String = SelEmpID().ToString()
        Dim Schedule As New Dictionary(Of String, Dictionary(Of String, Dictionary(Of String, Object)))
        Dim Scans As New Dictionary(Of String, Dictionary(Of String, List(Of ChkTimeRecord)))

        For Each dr As DataRow In GetParamTable("Select AMEmpTimeTable.*,EMBrch.BrchCode From AMEmpTimeTable" &
                " LEFT JOIN EMBrch ON AMEmpTimeTable.BrchID=EMBrch.BrchID" &
                " Where EmpID=@EmpID AND WorkDate>=@StartDate AND WorkDate<@StopDate",
                "@EmpID", EmpID, "@StartDate", StartDate, "@StopDate", StopDate.AddDays(1)).Rows
            Dim Key As String = CDate(dr("WorkDate")).Year & CDate(dr("WorkDate")).ToString("-MM-dd")
            Schedule(Key) = New Dictionary(Of String, Dictionary(Of String, Object)) From {{EmpID, New Dictionary(Of String, Object) From {
                {"brchid", dr("BrchID").ToString()}, {"brchcode", dr("BrchCode").ToString()},
                {"dayoff", dr("DayOff").ToString()}, {"leavetype", dr("LeaveType").ToString()}}}}
        Next

        For Each dr As DataRow In GetParamTable("Select AMEmpChkTime.*,EMBrch.BrchCode From AMEmpChkTime" &
                " LEFT JOIN EMBrch ON AMEmpChkTime.BrchID=EMBrch.BrchID" &
                " Where EmpID=@EmpID AND ChkDate>=@StartDate AND ChkDate<@StopDate Order By ChkDate,ChkTime",
                "@EmpID", EmpID, "@StartDate", StartDate, "@StopDate", StopDate.AddDays(1)).Rows
            Dim Key As String = CDate(dr("ChkDate")).Year & CDate(dr("ChkDate")).ToString("-MM-dd")
            If Not Scans.ContainsKey(Key) Then Scans(Key) = New Dictionary(Of String, List(Of ChkTimeRecord)) From {{EmpID, New List(Of ChkTimeRecord)}}
            Dim Rec As New ChkTimeRecord()
            Rec.brchcode = dr("BrchCode").ToString()
            Rec.chktime = CType(dr("ChkTime"), TimeSpan).ToString("hh\:mm\:ss")
            Rec.shiftid = dr("ShiftID").ToString()
            Scans(Key)(EmpID).Add(Rec)
        Next

        SetupFlexGrid()
        PopulateGridForEmployee(Schedule, Scans, GetBrchTimetable(), StartDate.ToString(), StopDate.ToString(), EmpID)
    End Sub

    ''' <summary>
    ''' Lists in fgShowSalDay each day of the chosen period with a timetable entry or a check time:
    ''' the branch and shift (as planned, else as checked in), the first and last check time and,
    ''' against the branch's hours for that shift and weekday, the minutes of DayMinutes; or the
    ''' day off, the leave, or "ขาด" for a past working day without a check time. Below go the
    ''' totals and, per kind of leave, the year's right (AMEmpLeaveRight), the days used up to the
    ''' period's end (a day off counts as วันหยุดประจำ) and the days left.
    ''' </summary>
    Private Sub CmdShowSalDay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdShowSalDay.Click
        Dim StartDate As Date = LstStartDate.SelectedItem
        Dim StopDate As Date = LstStopDate.SelectedItem
        Dim EmpID As Long = SelEmpID()
        Dim BrchTime = GetBrchTimetable()
        Dim ServerDate As Date = GetServerTime().Date
        Dim DTPlan As DataTable = GetParamTable("Select AMEmpTimeTable.*,EMBrch.BrchCode,AMEmpShift.ShiftName From AMEmpTimeTable" &
            " LEFT JOIN EMBrch ON AMEmpTimeTable.BrchID=EMBrch.BrchID LEFT JOIN AMEmpShift ON AMEmpTimeTable.ShiftID=AMEmpShift.ShiftID" &
            " Where EmpID=@EmpID AND WorkDate>=@StartDate AND WorkDate<@StopDate",
            "@EmpID", EmpID, "@StartDate", New Date(StartDate.Year, 1, 1), "@StopDate", StopDate.AddDays(1))
        Dim DTChk As DataTable = GetParamTable("Select AMEmpChkTime.*,EMBrch.BrchCode,AMEmpShift.ShiftName From AMEmpChkTime" &
            " LEFT JOIN EMBrch ON AMEmpChkTime.BrchID=EMBrch.BrchID LEFT JOIN AMEmpShift ON AMEmpChkTime.ShiftID=AMEmpShift.ShiftID" &
            " Where EmpID=@EmpID AND ChkDate>=@StartDate AND ChkDate<@StopDate Order By ChkDate,ChkTime",
            "@EmpID", EmpID, "@StartDate", StartDate, "@StopDate", StopDate.AddDays(1))
        Dim Totals(3) As Integer
        Dim MinuteCols() As String = {"Late", "OutEarly", "OTCut", "OTAct"}

        fgShowSalDay.Rows.Count = 1
        Dim D As Date = StartDate
        Do While D <= StopDate
            Dim Plan As DataRow = Nothing
            Dim DayChk As New List(Of DataRow)
            For Each dr As DataRow In DTPlan.Rows
                If CDate(dr("WorkDate")).Date = D Then Plan = dr
            Next
            For Each dr As DataRow In DTChk.Rows
                If CDate(dr("ChkDate")).Date = D Then DayChk.Add(dr)
            Next
            If Plan IsNot Nothing OrElse DayChk.Count > 0 Then
                Dim r As Integer = fgShowSalDay.Rows.Count
                fgShowSalDay.Rows.Add()
                Dim Leave As String = If(Plan Is Nothing, "", Plan("LeaveType").ToString())
                Dim DayOff As Boolean = Plan IsNot Nothing AndAlso Plan("DayOff").Equals(True)
                If Plan Is Nothing Then Plan = DayChk(0)
                fgShowSalDay(r, "Weekday") = WeekdayName(Weekday(D), True)
                fgShowSalDay(r, "ChkDate") = Format(D, "dd/MM/yyyy")
                fgShowSalDay(r, "ChkBrch") = If(DayChk.Count > 0, DayChk(0), Plan)("BrchCode").ToString()
                fgShowSalDay(r, "DayType") = Plan("ShiftName").ToString()
                If Leave <> "" Then
                    fgShowSalDay(r, "Absent") = "ลา: " & Leave
                ElseIf DayOff Then
                    fgShowSalDay(r, "Absent") = "วันหยุด"
                ElseIf DayChk.Count = 0 AndAlso D < ServerDate Then
                    fgShowSalDay(r, "Absent") = "ขาด"
                End If

                If DayChk.Count > 0 Then
                    Dim ChkIn As TimeSpan = DayChk(0)("ChkTime")
                    Dim ChkOut As TimeSpan = DayChk(DayChk.Count - 1)("ChkTime")
                    fgShowSalDay(r, "ChkIn") = ChkIn.ToString("hh\:mm")
                    fgShowSalDay.SetCellStyle(r, fgShowSalDay.Cols("ChkIn").Index, fgShowSalDay.Styles("ChkTime"))
                    If DayChk.Count > 1 Then
                        fgShowSalDay(r, "ChkOut") = ChkOut.ToString("hh\:mm")
                        fgShowSalDay.SetCellStyle(r, fgShowSalDay.Cols("ChkOut").Index, fgShowSalDay.Styles("ChkTime"))
                    End If

                    ' The branch's hours for the shift (else the normal shift 0) and weekday.
                    Dim BrchID As String = Plan("BrchID").ToString()
                    Dim Shift As String = Plan("ShiftID").ToString()
                    Dim WeekdayCode As String = CStr(CInt(D.DayOfWeek))
                    If BrchTime.ContainsKey(BrchID) AndAlso Not BrchTime(BrchID).ContainsKey(Shift) Then Shift = "0"
                    If Leave = "" AndAlso Not DayOff AndAlso BrchTime.ContainsKey(BrchID) AndAlso BrchTime(BrchID).ContainsKey(Shift) AndAlso
                            BrchTime(BrchID)(Shift).ContainsKey(WeekdayCode) AndAlso BrchTime(BrchID)(Shift)(WeekdayCode).start1 <> "" Then
                        Dim Minutes() As Integer = DayMinutes(Int(ChkIn.TotalMinutes), If(DayChk.Count > 1, Int(ChkOut.TotalMinutes), -1), BrchTime(BrchID)(Shift)(WeekdayCode))
                        For i As Integer = 0 To 3
                            Totals(i) += Minutes(i)
                            If Minutes(i) > 0 Then fgShowSalDay(r, MinuteCols(i)) = Minutes(i)
                            If i < 2 AndAlso Minutes(i) > 0 Then fgShowSalDay.SetCellStyle(r, fgShowSalDay.Cols(MinuteCols(i)).Index, fgShowSalDay.Styles("Late"))
                        Next
                    End If
                End If
            End If
            D = D.AddDays(1)
        Loop
        fgShowSalDay.AutoSizeCols()
        LblInLateTotal.Text = Totals(0)
        LblOutEarlyTotal.Text = Totals(1)
        LblOTTotal.Text = Format(Totals(3) / 60, "0.00")

        Dim LeaveLabels As New Dictionary(Of String, Label()) From {
            {"ลาป่วย", {Lbl_sick_day, Lbl_sick_day_use, Lbl_sick_day_bal}}, {"ลากิจ", {Lbl_lea_day, Lbl_lea_day_use, Lbl_lea_day_bal}},
            {"วันหยุดพักร้อน", {Lbl_vac_day, Lbl_vac_day_use, Lbl_vac_day_bal}}, {"วันหยุดประเพณี", {Lbl_hol_day, Lbl_hol_day_use, Lbl_hol_day_bal}},
            {"วันหยุดประจำ", {Lbl_off_day, Lbl_off_day_use, Lbl_off_day_bal}}}
        Dim DTRight As DataTable = GetParamTable("Select LeaveType,RightDays From AMEmpLeaveRight Where EmpID=@EmpID AND LeaveYear=@LeaveYear",
            "@EmpID", EmpID, "@LeaveYear", StartDate.Year)
        For Each Kind As String In LeaveLabels.Keys
            Dim RightDays As Decimal = 0
            Dim Used As Integer = 0
            For Each dr As DataRow In DTRight.Rows
                If dr("LeaveType").ToString() = Kind Then RightDays = CDec(dr("RightDays"))
            Next
            For Each dr As DataRow In DTPlan.Rows
                If If(dr("LeaveType").ToString() <> "", dr("LeaveType").ToString(), If(dr("DayOff").Equals(True), "วันหยุดประจำ", "")) = Kind Then Used += 1
            Next
            LeaveLabels(Kind)(0).Text = RightDays.ToString("0.##")
            LeaveLabels(Kind)(1).Text = Used
            LeaveLabels(Kind)(2).Text = (RightDays - Used).ToString("0.##")
        Next
    End Sub

    ''' <summary>
    ''' One day's minutes {late, leaving early, OT cut, OT worked} against the branch's hours Rec,
    ''' from the day's check-in and check-out in minutes (OutMin -1 when there is no check-out).
    ''' Late counts from Start1 and early up to the last Stop, each only when more than its
    ''' allowance (InLateAllow, OutEarlyAllow). Being late or leaving early by at least its
    ''' CutOTBegin cuts OT by the CutOTInterval blocks it starts. OT is the time after the last Stop
    ''' less the cut. E.g. 10:00-22:00, allowances 5/0, cuts 15+30/1+30: in 10:20 is 20 late and
    ''' cuts 30; out 21:30 is 30 early and cuts 30; out 23:40 with no cut is 100 OT.
    ''' </summary>
    Private Shared Function DayMinutes(ByVal InMin As Integer, ByVal OutMin As Integer, ByVal Rec As BrchTimeRecord) As Integer()
        Dim StartMin As Integer = TimeSpan.Parse(Rec.start1).TotalMinutes
        Dim StopMin As Integer = TimeSpan.Parse(If(Rec.stop3 <> "", Rec.stop3, If(Rec.stop2 <> "", Rec.stop2, Rec.stop1))).TotalMinutes
        Dim Late As Integer = InMin - StartMin
        If Late <= Val(Rec.inlate_allow) Then Late = 0
        Dim Early As Integer = If(OutMin < 0, 0, StopMin - OutMin)
        If Early <= Val(Rec.outearly_allow) Then Early = 0
        Dim Cut As Integer = OTCut(Late, Rec.inlate_cut_ot_begin, Rec.inlate_cut_ot_interval) +
            OTCut(Early, Rec.outearly_cut_ot_begin, Rec.outearly_cut_ot_interval)
        Return New Integer() {Late, Early, Cut, Math.Max(OutMin - StopMin - Cut, 0)}
    End Function

    Private Shared Function OTCut(ByVal Minutes As Integer, ByVal CutBegin As String, ByVal CutInterval As String) As Integer
        If Minutes = 0 OrElse Minutes < Val(CutBegin) OrElse Val(CutInterval) <= 0 Then Return 0
        Return Math.Ceiling(Minutes / Val(CutInterval)) * Val(CutInterval)
    End Function
#End Region

End Class
End Namespace
