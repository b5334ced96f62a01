Namespace POS
Public Class FrmFingerEmp
    ''' <summary>
    ''' Row of the employee currently looked up. CmdTest checks its row count, so the table is empty
    ''' after logout and also when the typed number has no AMEmpData row.
    ''' </summary>
    Dim dt_emp_data As New DataTable
    ''' <summary>
    ''' Stored finger rows of the current employee, ordered by FingerNo. SearchEmp uses them only to
    ''' colour and tag the ten finger buttons.
    ''' </summary>
    Dim dt_emp_finger As New DataTable
    ''' <summary>
    ''' Number of the current employee. CollectFinger hands it back to SearchEmp to repaint the
    ''' buttons after a scan.
    ''' </summary>
    Dim mEmpNo As String
    ''' <summary>
    ''' Key under which fingers are stored and looked up. It holds the AMEmpData EmpID, or the
    ''' negated typed number when Payroll has no row for it.
    ''' </summary>
    Dim mEmpID As Long

    Dim Emp As Employee
    ''' <summary>
    ''' Holds CmdFinger1 to CmdFinger10 at indexes 1 to 10, so a finger number indexes it directly;
    ''' index 0 stays Nothing.
    ''' </summary>
    Dim btnFinger() As Button
    ''' <summary>
    ''' Labels for finger numbers 1 to 10, indexed like btnFinger so that the FingerNo returned by
    ''' the scan dialog selects its label with no offset.
    ''' </summary>
    Dim FingerName() As String
    ''' <summary>
    ''' Set to True by a typed search. It is cleared once the "not in Payroll" prompt is accepted,
    ''' so the SearchEmp refresh after each scan does not ask again.
    ''' </summary>
    Dim NewSearch As Boolean = False
    ''' <summary>
    ''' Designer back colours of the finger buttons, kept as ARGB values so that logout can put them
    ''' back after searches have painted them red and green.
    ''' </summary>
    Dim FingerButBackColor() As Long
    ''' <summary>
    ''' AMEmpData row of the logged-in admin. CollectFinger reads row 0, so a login must have
    ''' succeeded before any finger button is usable.
    ''' </summary>
    Dim dt_useradmin As New DataTable

    ''' <summary>
    ''' All ten finger handlers work alike. Tag "1" is set by SearchEmp when the finger already has
    ''' a stored row, so a new scan would replace it and the user must confirm. For example,
    ''' clicking CmdFinger3 with Tag "0" goes straight to CollectFinger(mEmpID, 3).
    ''' </summary>
    Private Sub CmdFinger1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger1.Click
        If CmdFinger1.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 1)
    End Sub

    Private Sub CmdFinger2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger2.Click
        If CmdFinger2.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 2)
    End Sub

    Private Sub CmdFinger3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger3.Click
        If CmdFinger3.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 3)
    End Sub

    Private Sub CmdFinger4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger4.Click
        If CmdFinger4.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 4)
    End Sub

    Private Sub CmdFinger5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger5.Click
        If CmdFinger5.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 5)
    End Sub

    Private Sub CmdFinger6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger6.Click
        If CmdFinger6.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 6)
    End Sub

    Private Sub CmdFinger7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger7.Click
        If CmdFinger7.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 7)
    End Sub

    Private Sub CmdFinger8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger8.Click
        If CmdFinger8.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 8)
    End Sub

    Private Sub CmdFinger9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger9.Click
        If CmdFinger9.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 9)
    End Sub

    Private Sub CmdFinger10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFinger10.Click
        If CmdFinger10.Tag = "1" Then
            If MsgBox("ต้องการเก็บลายนิ้วมือทับลายนิ้วมือที่มีอยู่แล้ว", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        CollectFinger(mEmpID, 10)
    End Sub

    ''' <summary>
    ''' Loads the employee over Conn and sets mEmpNo and mEmpID. It then repaints the buttons from
    ''' AMEmpFinger: every button turns red, enabled, Tag "0", and each stored finger turns green
    ''' with Tag "1". Example: stored rows for fingers 2 and 7 leave CmdFinger2 and CmdFinger7 green
    ''' and the other eight red.
    ''' </summary>
    Private Sub SearchEmp(ByVal EmpNo As String)
        ' EmpNo goes into the SQL unquoted, so it must be numeric; CmdSearchEmp_Click checks
        ' IsNumeric before calling.
        Dim sql As String = "Select * From AMEmpData Where EmpNo=" & EmpNo
        dt_emp_data = GetDataTable(sql, Conn)

        If dt_emp_data.Rows.Count = 0 Then
            ' The prompt appears only on the first lookup after a typed search. Answering No
            ' leaves mEmpNo, mEmpID and the buttons of the previous employee in place, while
            ' dt_emp_data is now empty.
            If NewSearch Then
                If MsgBox("รหัสพนักงานนี้ยังไม่มีในระบบ Payroll ต้องการเก็บลายนิ้วมือเลยหรือไม่", _
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If

                NewSearch = False
            End If

            LblFullName.Text = "***New***"
            ' Until Payroll has the employee, the fingers are kept under the number typed, made
            ' negative so that it is no employee's EmpID.
            mEmpNo = EmpNo
            mEmpID = -Math.Abs(CLng(EmpNo))
        Else
            LblFullName.Text = dt_emp_data.Rows(0).Item("FirstName") & " " & dt_emp_data.Rows(0).Item("LastName")
            mEmpNo = CStr(dt_emp_data.Rows(0).Item("EmpNo"))
            mEmpID = CLng(dt_emp_data.Rows(0).Item("EmpID"))
        End If

        sql = "Select * From AMEmpFinger Where EmpID=" & CStr(mEmpID) & " Order By FingerNo"
        dt_emp_finger = GetDataTable(sql, Conn)

        Dim btn As Button
        ' All ten buttons are reset before the stored ones are marked. Without this, a finger
        ' stored for the previous employee would stay green.
        For i As Integer = 1 To 10
            btn = GroupBox1.Controls("CmdFinger" & CStr(i))
            btn.BackColor = Color.Red
            btn.Enabled = True
            btn.Tag = "0"
        Next

        Dim wRow As DataRow
        For Each wRow In dt_emp_finger.Rows
            ' The control name is built from the row's FingerNo; FingerNo 4 gives "CmdFinger4". A
            ' value outside 1 to 10 matches no button in GroupBox1.
            btn = GroupBox1.Controls("CmdFinger" & wRow.Item("FingerNo"))
            btn.BackColor = Color.Green


            btn.Tag = "1"
        Next

        ' Shows the number as typed, not the EmpNo column read from the row.
        LblEmpCode.Text = EmpNo
    End Sub

    ''' <summary>
    ''' Does the same lookup and button repaint as SearchEmp, but against the Employee and
    ''' EmployeeFinger tables over ConnERP, keyed by Run and EmployeeRun. It sets mEmpNo only and
    ''' leaves mEmpID unchanged.
    ''' </summary>
    Private Sub SearchEmpERP(ByVal EmpNo As String)
        Dim sql As String = "Select * From Employee Where Run=" & EmpNo
        dt_emp_data = GetDataTable(sql, ConnERP)

        If dt_emp_data.Rows.Count = 0 Then
            If NewSearch Then
                If MsgBox("รหัสพนักงานนี้ยังไม่มีในระบบ Payroll ต้องการเก็บลายนิ้วมือเลยหรือไม่", _
                       MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                End If

                NewSearch = False
            End If

            LblFullName.Text = "***New***"
        Else
            LblFullName.Text = dt_emp_data.Rows(0).Item("First Name") & " " & dt_emp_data.Rows(0).Item("Last Name")
        End If

        sql = "Select * From EmployeeFinger Where EmployeeRun=" & EmpNo & " Order By FingerNo"
        dt_emp_finger = GetDataTable(sql, ConnERP)

        Dim btn As Button
        For i As Integer = 1 To 10
            btn = GroupBox1.Controls("CmdFinger" & CStr(i))
            btn.BackColor = Color.Red
            btn.Enabled = True
            btn.Tag = "0"
        Next

        Dim wRow As DataRow
        For Each wRow In dt_emp_finger.Rows
            btn = GroupBox1.Controls("CmdFinger" & wRow.Item("FingerNo"))
            btn.BackColor = Color.Green

            btn.Tag = "1"
        Next

        mEmpNo = EmpNo
        LblEmpCode.Text = mEmpNo
    End Sub

    ''' <summary>
    ''' Opens the scan dialog with match type 3 for one finger of the employee in mEmpID, passing
    ''' the admin's first name. On OK it reruns SearchEmp so the scanned finger turns green. Abort
    ''' and None show a message; any other result does nothing.
    ''' </summary>
    Private Sub CollectFinger(ByVal EmpID As Long, ByVal FingerNo As Integer)
        Dim frmFinger As New FrmFingerAuthen
        Dim rtn As DialogResult
        frmFinger.mEmpID = mEmpID
        frmFinger.FMatchType = 3
        frmFinger.FingerNo = FingerNo
        ' Requires row 0 of dt_useradmin. CmdLogin_Click enables GroupBox2 only after that row has
        ' been loaded.
        frmFinger.UserAdmin = CStr(dt_useradmin.Rows(0).Item("FirstName"))

        rtn = frmFinger.ShowDialog()

        Select Case rtn
            Case DialogResult.OK
                SearchEmp(mEmpNo)
            Case DialogResult.Abort
                MsgBox("ไม่พบเครื่องสแกนนิ้ว", MsgBoxStyle.Critical)
            Case DialogResult.None
                MsgBox("ยังไม่ได้ระบุวิธีการสแกน", MsgBoxStyle.Critical)
        End Select

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here once
        ' the result has been handled.
        frmFinger.Dispose()
    End Sub

    ''' <summary>
    ''' Empty input is ignored without a message. Non-numeric input is rejected, with the text
    ''' selected for retyping. NewSearch is set before the lookup so that a missing employee is
    ''' prompted once.
    ''' </summary>
    Private Sub CmdSearchEmp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearchEmp.Click
        If TxtEmpSearch.Text.Trim = "" Then
            Exit Sub
        End If

        If Not IsNumeric(TxtEmpSearch.Text.Trim) Then
            MsgBox("ค่าที่ใส่ไม่ใช่รหัสพนักงาน", MsgBoxStyle.Critical)
            TxtEmpSearch.Focus()
            TxtEmpSearch.SelectAll()
            Exit Sub
        End If

        NewSearch = True
        SearchEmp(TxtEmpSearch.Text.Trim)
        TxtEmpSearch.Clear()
        TxtEmpSearch.Focus()
        ' Test becomes available after the first search. It still refuses an employee whose
        ' dt_emp_data is empty.
        CmdTest.Enabled = True
    End Sub

    ''' <summary>
    ''' Closes the ERP connection opened in FrmFingerEmp_Load, if that connection was made and is
    ''' still open.
    ''' </summary>
    Private Sub FrmFingerEmp_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If ConnERP IsNot Nothing AndAlso ConnERP.State = ConnectionState.Open Then
            ConnERP.Close()
        End If
    End Sub

    ''' <summary>
    ''' A failed ERP connection is only reported, and the form still loads. The load then builds the
    ''' button and label arrays, records the designer colours, and puts focus on the username box.
    ''' </summary>
    Private Sub FrmFingerEmp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ConnERP = ConnectDB.ConnectSqlServer(erp_server, "WebSP", "sa", "<password>")
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try

        For i As Integer = 1 To 10
            ' ReDim Preserve grows the array by one on each pass and keeps earlier entries, ending
            ' with upper bound 10.
            ReDim Preserve btnFinger(i)
            btnFinger(i) = GroupBox1.Controls("CmdFinger" & CStr(i))
        Next

        ReDim FingerName(10)
        FingerName(1) = "โป้ง - ซ้าย"
        FingerName(2) = "ชี้ - ซ้าย"
        FingerName(3) = "กลาง - ซ้าย"
        FingerName(4) = "นาง - ซ้าย"
        FingerName(5) = "ก้อย - ซ้าย"

        FingerName(6) = "โป้ง - ขวา"
        FingerName(7) = "ชี้ - ขวา"
        FingerName(8) = "กลาง - ขวา"
        FingerName(9) = "นาง - ขวา"
        FingerName(10) = "ก้อย - ขวา"

        ' Captured before any search repaints the buttons, so these are the colours
        ' CmdLogout_Click restores.
        ReDim FingerButBackColor(10)
        For i As Integer = 1 To 10
            FingerButBackColor(i) = btnFinger(i).BackColor.ToArgb
        Next

        TxtUsername.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the search box runs the same search as the button.
    ''' </summary>
    Private Sub TxtEmpSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtEmpSearch.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub
        CmdSearchEmp_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Opens the dialog with match type 2 without choosing a finger, and then reads the matched
    ''' finger back from FingerNo. An employee shown as "***New***" has empty dt_emp_data and is
    ''' refused here.
    ''' </summary>
    Private Sub CmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTest.Click
        Dim frmFinger As New FrmFingerAuthen
        Dim rtn As DialogResult
        If dt_emp_data.Rows.Count = 0 Then
            MsgBox("ยังไม่ได้เข้ารหัสพนักงาน", MsgBoxStyle.Critical)
            Exit Sub
        End If

        frmFinger.mEmpNo = mEmpNo
        frmFinger.mEmpID = mEmpID
        frmFinger.FMatchType = 2

        rtn = frmFinger.ShowDialog()
        ' Read before Dispose. It is used as a FingerName index only on OK.
        Dim FN As Integer = frmFinger.FingerNo

        Select Case rtn
            Case DialogResult.OK
                MsgBox("นิ้ว " & FingerName(FN), MsgBoxStyle.Information)
            Case DialogResult.Abort
                MsgBox("ไม่พบเครื่องสแกนนิ้ว", MsgBoxStyle.Critical)
            Case DialogResult.None
                MsgBox("ยังไม่ได้ระบุวิธีการสแกน", MsgBoxStyle.Critical)
        End Select

        frmFinger.Dispose()
    End Sub

    ''' <summary>
    ''' Both fields are required. The query returns the admin's AMEmpData row only when the name and
    ''' pwd match and the permission row has pHR_FingerReg = 1.
    ''' </summary>
    Private Sub CmdLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLogin.Click
        If TxtUsername.Text.Trim = "" Or TxtPassword.Text.Trim = "" Then
            MsgBox("ชื่อหรือรหัสผ่านไม่สมบูรณ์", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Dim sql As String
        sql = "Select AMEmpData.* From security_users"
        sql = sql & " INNER JOIN security_users_per ON security_users.userid=security_users_per.userid"
        sql = sql & " INNER JOIN AMEmpData ON security_users.EmpID=AMEmpData.EmpID"
        ' Doubling single quotes keeps a typed quote inside the SQL string literal; for example,
        ' ab'c becomes 'ab''c'.
        sql = sql & " Where security_users.name='" & Replace(TxtUsername.Text.Trim, "'", "''") & "'"
        sql = sql & " AND pwd='" & Replace(TxtPassword.Text.Trim, "'", "''") & "'"
        sql = sql & " AND pHR_FingerReg=1"
        dt_useradmin = GetDataTable(sql, Conn)

        If dt_useradmin.Rows.Count = 0 Then
            MsgBox("username หรือ password ไม่ถูกต้อง", MsgBoxStyle.Critical)
            ' Clearing the table keeps dt_useradmin empty after a failed attempt, so no earlier
            ' admin row stays behind.
            dt_useradmin.Clear()
            Exit Sub
        End If

        ' On success, the admin's name is shown, the credential boxes are cleared and locked, and
        ' GroupBox2 is enabled for searching.
        LblUserAdmin.Text = dt_useradmin.Rows(0).Item("FirstName") & " " & dt_useradmin.Rows(0).Item("LastName")

        TxtUsername.Clear()
        TxtPassword.Clear()
        TxtUsername.Enabled = False
        TxtPassword.Enabled = False

        CmdLogin.Enabled = False
        CmdLogout.Enabled = True
        GroupBox2.Enabled = True

        TxtEmpSearch.Focus()
    End Sub

    ''' <summary>
    ''' After confirmation, undoes the login. It clears all three tables and both labels, restores
    ''' the designer colours and disables the finger buttons. They stay disabled until a later
    ''' SearchEmp enables them again.
    ''' </summary>
    Private Sub CmdLogout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdLogout.Click
        If MsgBox("ต้องการ Logout จากระบบ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If

        LblUserAdmin.Text = ""
        TxtUsername.Enabled = True
        TxtPassword.Enabled = True

        CmdLogin.Enabled = True
        CmdLogout.Enabled = False
        GroupBox2.Enabled = False

        dt_useradmin.Clear()
        dt_emp_data.Clear()
        dt_emp_finger.Clear()

        LblEmpCode.Text = ""
        LblFullName.Text = ""

        For i As Integer = 1 To 10
            btnFinger(i).BackColor = Color.FromArgb(CInt(FingerButBackColor(i)))
            btnFinger(i).Enabled = False
        Next

        TxtUsername.Focus()
    End Sub

    ''' <summary>
    ''' Enter in the password box attempts a login.
    ''' </summary>
    Private Sub TxtPassword_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtPassword.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub
        CmdLogin_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enter in the username box also attempts a login; CmdLogin_Click rejects it while either
    ''' field is blank.
    ''' </summary>
    Private Sub TxtUsername_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtUsername.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub
        CmdLogin_Click(sender, e)
    End Sub
End Class
End Namespace
