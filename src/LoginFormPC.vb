Namespace POS
Public Class LoginFormPC
    Public CurEmpID As Long
    Public CurEmpNo As Long
    Public CurEmpName As String
    Public CurEmpLastName As String
    Public CurEmpAdmin As Boolean
    Public CurEmpNick As String
    Public HasFinger As Boolean

    ''' <summary>
    ''' Checks input, verifies the credentials against AMEmpPer joined with AMEmpData, then loads
    ''' dt_EmpChild and sets HasFinger before closing with OK. Every failure shows a message and
    ''' leaves the dialog open.
    ''' </summary>
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        If UsernameTextBox.Text.Trim = "" Or PasswordTextBox.Text.Trim = "" Then
            MsgBox("ยังไม่ได้ใส่ username หรือ password", MsgBoxStyle.Critical)
        ElseIf Not IsNumeric(UsernameTextBox.Text.Trim) Then
            MsgBox("รหัสพนักงานไม่ใช่ตัวเลข", MsgBoxStyle.Critical)
        Else
            Dim SqlS As String
            SqlS = "Select * From AMEmpPer"
            SqlS += " INNER JOIN AMEmpData ON AMEmpPer.EmpID=AMEmpData.EmpID"
            SqlS += " Where AMEmpData.EmpNo = " & UsernameTextBox.Text.Trim
            ' Doubling single quotes keeps the password inside the SQL literal. For example, ab'c
            ' is sent as 'ab''c'.
            SqlS += " AND AMEmpPer.Password='" & PasswordTextBox.Text.Trim.Replace("'", "''") & "'"
            ' Only employees with PC=1 who are neither resigned nor terminated can log in here.
            SqlS += " AND AMEmpPer.PC=1"
            SqlS += " AND AMEmpData.Resigned=0 AND AMEmpData.Terminated=0"
            Dim dt As DataTable = GetDataTable(SqlS, Conn)
            If dt.Rows.Count = 0 Then
                MsgBox("username หรือ password ไม่ถูกต้อง", MsgBoxStyle.Critical)
                dt.Clear()
            ElseIf Not CBool(dt.Rows(0).Item("ActiveFlag")) Then
                MsgBox("บัญชีถูกระงับ", MsgBoxStyle.Critical)
                dt.Clear()
            Else
                ' Only the first matching row is read. These fields are what the caller sees after
                ' the dialog returns OK.
                CurEmpID = dt.Rows(0).Item("EmpID")
                CurEmpNo = dt.Rows(0).Item("EmpNo")
                CurEmpName = dt.Rows(0).Item("FirstName")
                CurEmpLastName = dt.Rows(0).Item("LastName")
                CurEmpAdmin = dt.Rows(0).Item("Admin")
                ' Appending "" turns a DBNull nickname into an empty string. The other columns are
                ' assigned directly.
                CurEmpNick = dt.Rows(0).Item("NickName") & ""
                dt.Clear()
                ' Admins get every active, PC-enabled employee. Others get only employees whose
                ' EmpUplineID equals their own EmpID. Both queries return the same four columns,
                ' so dt_EmpChild keeps one shape.
                If CurEmpAdmin Then
                    ' The display column joins number, first name and nickname. For example, EmpNo
                    ' 1024 with a NULL nickname gives "1024 <FirstName> ()" because ISNULL
                    ' supplies ''.
                    SqlS = "Select CONVERT(Varchar(7),EmpNo) + ' ' + [FirstName]+' ('+ISNULL([NickName],'')+')' AS FirstName,[LastName] AS LastName,EmpNo AS EmpRun,AMEmpData.EmpID"
                    SqlS += " From AMEmpPer"
                    SqlS += " INNER JOIN AMEmpData ON AMEmpPer.EmpID=AMEmpData.EmpID"
                    SqlS += " Where AMEmpPer.PC=1"
                    SqlS += " And Terminated=0 And Resigned=0"
                    SqlS += " Order By AMEmpData.EmpNo"
                Else
                    SqlS = "Select CONVERT(Varchar(7),EmpNo) + ' ' + [FirstName]+' ('+ISNULL([NickName],'')+')' AS FirstName,[LastName] AS LastName,EmpNo AS EmpRun,AMEmpData.EmpID"
                    SqlS += " From AMEmpData"
                    SqlS += " Where EmpUplineID=" & CurEmpID
                    SqlS += " And Terminated=0 And Resigned=0"
                    SqlS += " Order By EmpNo"
                End If
                dt_EmpChild = GetDataTable(SqlS, Conn)
                ' The fingerprint lookup matches on the typed employee number and counts only
                ' active finger rows.
                SqlS = "Select * From AMEmpData"
                SqlS += " INNER JOIN AMEmpFinger ON AMEmpData.EmpID=AMEmpFinger.EmpID"
                SqlS += " WHERE AMEmpData.EmpNo=" & UsernameTextBox.Text.Trim
                SqlS += " AND AMEmpFinger.ActiveFlag=1"
                dt = GetDataTable(SqlS, Conn)
                If dt.Rows.Count = 0 Then
                    HasFinger = False
                Else
                    HasFinger = True
                End If
                dt.Dispose()

                ' Setting DialogResult to OK tells the ShowDialog caller that the fields above now
                ' hold the logged-in employee.
                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow as OK_Click against the ERP database: it opens ConnERP and checks
    ''' EmpPer/Employee by EmployeeRun. It also fills the same fields, except CurEmpID.
    ''' </summary>
    Private Sub Login_ERP()
        If UsernameTextBox.Text.Trim = "" Or PasswordTextBox.Text.Trim = "" Then
            MsgBox("ยังไม่ได้ใส่ username หรือ password", MsgBoxStyle.Critical)
        ElseIf Not IsNumeric(UsernameTextBox.Text.Trim) Then
            MsgBox("รหัสพนักงานไม่ใช่ตัวเลข", MsgBoxStyle.Critical)
        Else
            Try
                ' If the connection cannot be opened, a message is shown and the method exits
                ' before any query runs.
                ConnERP = ConnectSqlServer(erp_server, "WebSP", "sa", "<password>")
            Catch ex As Exception
                MsgBox("ไม่สามารถติดต่อฐานข้อมูลได้", MsgBoxStyle.Critical)
                Exit Sub
            End Try

            Dim SqlS As String
            SqlS = "Select * From EmpPer"
            SqlS += " INNER JOIN Employee ON EmpPer.EmployeeRun=Employee.Run"
            SqlS += " Where EmployeeRun = " & UsernameTextBox.Text.Trim
            SqlS += " AND EmpPer.Password='" & PasswordTextBox.Text.Trim.Replace("'", "''") & "'"
            SqlS += " AND PC=1"
            Dim dt As DataTable = GetDataTable(SqlS, ConnERP)
            If dt.Rows.Count = 0 Then
                MsgBox("username หรือ password ไม่ถูกต้อง", MsgBoxStyle.Critical)
                dt.Clear()
                ConnERP.Close()
            Else
                ' CurEmpID is not assigned on this path, so it keeps whatever value it already
                ' held.
                CurEmpNo = dt.Rows(0).Item("EmployeeRun")
                CurEmpName = dt.Rows(0).Item("First Name")
                CurEmpLastName = dt.Rows(0).Item("Last Name")
                CurEmpAdmin = dt.Rows(0).Item("Admin")
                CurEmpNick = dt.Rows(0).Item("Nick Name") & ""
                dt.Clear()
                If CurEmpAdmin Then
                    SqlS = "Select CONVERT(Varchar(7),EmployeeRun) + ' ' + [First Name]+' ('+ISNULL([Nick Name],'')+')' AS FirstName,[Last Name] AS LastName,EmployeeRun AS EmpRun From EmpPer"
                    SqlS += " INNER JOIN Employee ON EmpPer.EmployeeRun=Employee.Run"
                    SqlS += " Where EmpPer.PC=1"
                    SqlS += " AND Terminated=0 AND Resigned=0"
                    SqlS += " Order By EmployeeRun"
                Else
                    ' Non-admins get the employees whose EmpUplineRun equals their own run number.
                    SqlS = "Select CONVERT(Varchar(7),Run) + ' ' + [First Name]+' ('+ISNULL([Nick Name],'')+')' AS FirstName,[Last Name] AS LastName,Run AS EmpRun From Employee"
                    SqlS += " Where EmpUplineRun=" & CurEmpNo.ToString
                    SqlS += " AND Terminated=0 AND Resigned=0"
                    SqlS += " Order By Run"
                End If
                dt_EmpChild = GetDataTable(SqlS, ConnERP)

                ' Unlike OK_Click, any EmployeeFinger row counts, because there is no ActiveFlag
                ' filter.
                SqlS = "Select * From Employee"
                SqlS += " INNER JOIN EmployeeFinger ON Employee.Run=EmployeeFinger.EmployeeRun"
                SqlS += " Where Employee.Run=" & UsernameTextBox.Text.Trim
                dt = GetDataTable(SqlS, ConnERP)
                If dt.Rows.Count = 0 Then
                    HasFinger = False
                Else
                    HasFinger = True
                End If
                dt.Dispose()
                ' The ERP connection is closed on both the rejected and the accepted paths.
                ConnERP.Close()

                Me.DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End If
    End Sub
    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' Returning Cancel lets the caller tell a cancel apart from a login. The employee fields
        ' are left untouched.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoginFormPC_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Puts the cursor in the username box as the form loads.
        UsernameTextBox.Focus()
    End Sub
End Class
End Namespace
