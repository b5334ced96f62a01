' A Windows Forms screen for entering and editing customer records. Toolbar handlers switch
' between a blank new record and a member picked through FrmSelectMember; the NewContact,
' ContactID and MemberID fields carry that choice into the save path. Saving validates the
' controls, asks for confirmation, then calls UpdateMember, which checks for a duplicate mobile
' number and an impossible birth date before running a parameterised INSERT or UPDATE on the
' shared Conn. The address combos form a cascade: the zip code fills the province list, the
' province fills the district list, and the district fills the sub-district list.
Imports System.Data.SqlClient


Namespace POS
Public Class FrmCustEdit
    ''' <summary>
    ''' When True, a save inserts a new row; ToolStripFind_Click sets it to False so the next save
    ''' updates the loaded member instead.
    ''' </summary>
    Dim NewContact As Boolean = True
    Dim ContactID As Long = 0
    ''' <summary>
    ''' Key of the loaded EMMember row; 0 after ToolStripNew_Click, and used both in the duplicate
    ''' check and in the UPDATE's WHERE clause.
    ''' </summary>
    Dim MemberID As Long = 0

    ''' <summary>
    ''' Returns True when another AMContactList row already has this mobile number. Rows with the
    ''' same mobile but the passed ContactID do not count. For example, if mobile 0812345678 belongs
    ''' to ContactID 5, then editing contact 5 returns False and editing contact 7 returns True; for
    ''' a new record (ContactID 0) any existing row counts.
    ''' </summary>
    Function ChkDupContact(ByVal Mobile As String, ByVal ContactID As Long) As Boolean
        Dim result As Boolean = False
        Dim sql As String
        Dim dt As DataTable

        sql = "SELECT * FROM AMContactList"
        sql = sql & " WHERE Mobile=@Mobile"
        Dim com As New SqlCommand(sql, Conn)
        com.Parameters.AddWithValue("@Mobile", Mobile)
        dt = New DataTable
        Using da As New SqlDataAdapter(com)
            da.Fill(dt)
        End Using
        If dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                ' Same test as the SQL filter plus the ID exclusion; the first match is enough, so
                ' the loop stops there.
                If row("Mobile") = Mobile And row("ContactID") <> ContactID Then
                    result = True
                    Exit For
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Like ChkDupContact but for EMMember. The SQL already excludes the member being edited, so
    ''' any row returned means the mobile number is taken by someone else.
    ''' </summary>
    Function ChkDupMember(ByVal Mobile As String, ByVal MemberID As Long) As Boolean
        Dim result As Boolean = False
        Dim sql As String
        Dim dt As DataTable

        sql = "SELECT * FROM EMMember"
        sql = sql & " WHERE Mobile=@Mobile"
        sql = sql & " AND MemberID<>@MemberID"
        Dim com As New SqlCommand(sql, Conn)
        com.Parameters.AddWithValue("@Mobile", Mobile)
        com.Parameters.AddWithValue("@MemberID", MemberID)
        dt = New DataTable
        Using da As New SqlDataAdapter(com)
            da.Fill(dt)
        End Using
        If dt.Rows.Count > 0 Then
            For Each row As DataRow In dt.Rows
                If row("Mobile") = Mobile And row("MemberID") <> MemberID Then
                    result = True
                    Exit For
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Saves the form to AMContactList and returns an empty string on success. Otherwise it returns
    ''' the duplicate-mobile message or the database exception text, so callers test for "" rather
    ''' than catching exceptions.
    ''' </summary>
    Function UpdateCust() As String

        ' The duplicate check runs before any SQL is built, so a clash returns early without
        ' touching the table.
        If ChkDupContact(TxtMobile.Text.Trim, ContactID) Then
            Return "เบอร์มือถือซ้ำ"
        End If
        Dim com As New SqlCommand
        Dim res As String = ""

        Dim sql As String

        If NewContact Then
            sql = "INSERT INTO AMContactList (FirstName,LastName,Gender,CitizenID,Mobile,Email,Address,SubDistrict,District,Province,ZipCode,FromBrch,CreateDate)"
            sql = sql & " VALUES("
            sql = sql & "@FirstName"
            sql = sql & ",@LastName"
            sql = sql & ",@Gender"
            sql = sql & ",@CitizenID"
            sql = sql & ",@Mobile"
            sql = sql & ",@Email"
            sql = sql & ",@Address"
            sql = sql & ",@SubDistrict"
            sql = sql & ",@District"
            sql = sql & ",@Province"
            sql = sql & ",@ZipCode"
            ' CurBranch is concatenated into the statement text rather than passed as a parameter,
            ' and GETDATE() stamps the server's time.
            sql = sql & "," & CurBranch
            sql = sql & ",GETDATE()"
            sql = sql & ")"
        Else
            sql = "UPDATE AMContactList SET"
            sql = sql & " FirstName=@FirstName"
            sql = sql & " ,LastName=@LastName"
            sql = sql & " ,Gender=@Gender"
            sql = sql & " ,CitizenID=@CitizenID"
            sql = sql & " ,Mobile=@Mobile"
            sql = sql & " ,Email=@Email"
            sql = sql & " ,Address=@Address"
            sql = sql & " ,SubDistrict=@SubDistrict"
            sql = sql & " ,District=@District"
            sql = sql & " ,Province=@Province"
            sql = sql & " ,ZipCode=@ZipCode"
            sql = sql & " ,UpdateTime=GETDATE()"
            sql = sql & " ,UpdateBrch=" & CurBranch
            sql = sql & " WHERE ContactID=" & ContactID.ToString
        End If
        ' Both the INSERT and the UPDATE use the same parameter names, so one set of parameters
        ' serves whichever statement was chosen above.
        com.Parameters.AddWithValue("@FirstName", TxtFirstName.Text.Trim)
        com.Parameters.AddWithValue("@LastName", TxtLastName.Text.Trim)
        ' Appending "" turns a Nothing SelectedValue (no gender chosen) into an empty string
        ' instead of a null parameter value.
        com.Parameters.AddWithValue("@Gender", CStr(CmbGender.SelectedValue) & "")
        com.Parameters.AddWithValue("@CitizenID", TxtCitizenID.Text.Trim)
        com.Parameters.AddWithValue("@Mobile", TxtMobile.Text.Trim)
        com.Parameters.AddWithValue("@Email", TxtEmail.Text.Trim)
        com.Parameters.AddWithValue("@Address", TxtAddress.Text.Trim)
        com.Parameters.AddWithValue("@SubDistrict", CmbSubDistrict.Text)
        com.Parameters.AddWithValue("@District", CmbDistrict.Text)
        com.Parameters.AddWithValue("@Province", CmbProvince.Text)
        com.Parameters.AddWithValue("@ZipCode", TxtZipCode.Text.Trim)
        Try
            com.Connection = Conn
            com.CommandText = sql
            com.ExecuteNonQuery()
        Catch ex As Exception
            res = ex.Message
        End Try

        Return res
    End Function

    ''' <summary>
    ''' The member counterpart of UpdateCust, called from ToolStripSave_Click. It returns "" on
    ''' success, or else a duplicate-mobile message, an invalid-birth-date message, or the exception
    ''' text, and it leaves the form untouched either way.
    ''' </summary>
    Function UpdateMember() As String
        If ChkDupMember(TxtMobile.Text.Trim, MemberID) Then
            Return "เบอร์มือถือซ้ำ"
        End If
        Dim com As New SqlCommand
        Dim res As String = ""

        Dim sql As String
        Dim dob As Date = Today
        ' DateSerial rolls invalid days over into the next month. For example, day 31, month 2
        ' (index 1) and year 2001 give 3 March 2001, so comparing the resulting Day with the
        ' chosen day exposes the impossible date.
        dob = DateSerial(CmbBirthYear.Text, CmbBirthMonth.SelectedIndex + 1, CmbBirthDay.SelectedIndex + 1)
        If dob.Day <> CmbBirthDay.SelectedIndex + 1 Then
            Return "วันเกิดไม่ถูกต้อง"
        End If

        ' For new records RegBrchID comes from CurBranch, and RegDate and LastUpdate both get the
        ' server time.
        If NewContact Then
            sql = "INSERT INTO EMMember(FirstName,LastName,Gender,CitizenID,BirthDate,Mobile,Email,Addr1,SubDistrict,District,Province,ZipCode,RegBrchID,RegDate,LastUpdate)"
            sql = sql & " VALUES("
            sql = sql & "@FirstName"
            sql = sql & ",@LastName"
            sql = sql & ",@Gender"
            sql = sql & ",@CitizenID"
            'BirthDate
            sql = sql & ",@BirthDate"
            sql = sql & ",@Mobile"
            sql = sql & ",@Email"
            sql = sql & ",@Address"
            sql = sql & ",@SubDistrict"
            sql = sql & ",@District"
            sql = sql & ",@Province"
            sql = sql & ",@ZipCode"
            sql = sql & "," & CurBranch
            sql = sql & ",GETDATE()"
            sql = sql & ",GETDATE()"
            sql = sql & ")"
        Else
            sql = "UPDATE EMMember SET"
            sql = sql & " FirstName=@FirstName"
            sql = sql & " ,LastName=@LastName"
            sql = sql & " ,Gender=@Gender"
            sql = sql & " ,CitizenID=@CitizenID"
            'BirthDate
            sql = sql & " ,BirthDate=@BirthDate"
            sql = sql & " ,Mobile=@Mobile"
            sql = sql & " ,Email=@Email"
            sql = sql & " ,Addr1=@Address"
            sql = sql & " ,SubDistrict=@SubDistrict"
            sql = sql & " ,District=@District"
            sql = sql & " ,Province=@Province"
            sql = sql & " ,ZipCode=@ZipCode"
            sql = sql & " ,LastUpdate=GETDATE()"
            ' The update targets the member loaded through ToolStripFind_Click; MemberID is 0 only
            ' when NewContact is True, and in that case this branch is not taken.
            sql = sql & " WHERE MemberID=" & MemberID.ToString
        End If
        com.Parameters.AddWithValue("@FirstName", TxtFirstName.Text.Trim)
        com.Parameters.AddWithValue("@LastName", TxtLastName.Text.Trim)
        com.Parameters.AddWithValue("@Gender", CStr(CmbGender.SelectedValue) & "")
        com.Parameters.AddWithValue("@CitizenID", TxtCitizenID.Text.Trim)
        ' The birth date is sent as a year/month/day string built from the validated Date, not as
        ' a Date value.
        com.Parameters.AddWithValue("@BirthDate", dob.Year & "/" & dob.Month & "/" & dob.Day)
        com.Parameters.AddWithValue("@Mobile", TxtMobile.Text.Trim)
        com.Parameters.AddWithValue("@Email", TxtEmail.Text.Trim)
        com.Parameters.AddWithValue("@Address", TxtAddress.Text.Trim)
        com.Parameters.AddWithValue("@SubDistrict", CmbSubDistrict.Text)
        com.Parameters.AddWithValue("@District", CmbDistrict.Text)
        com.Parameters.AddWithValue("@Province", CmbProvince.Text)
        com.Parameters.AddWithValue("@ZipCode", TxtZipCode.Text.Trim)
        Try
            com.Connection = Conn
            com.CommandText = sql
            com.ExecuteNonQuery()
        Catch ex As Exception
            res = ex.Message
        End Try

        Return res
    End Function
    ''' <summary>
    ''' Loads one AMContactList row, joined to EMBrch through FromBrch, into the form. It shows an
    ''' error and leaves the controls unchanged when no row matches.
    ''' </summary>
    Private Sub ShowCustDetail(ByVal ContactID As Long)
        Dim dt As DataTable
        Dim dtp As DataTable
        Dim dta As DataTable
        Dim dts As DataTable
        Dim sql As String
        Dim GenderMap As New Dictionary(Of String, String)
        GenderMap("M") = "ชาย"
        GenderMap("F") = "หญิง"
        GenderMap("N") = "ไม่ระบุ"

        sql = "SELECT AMContactList.*, EMBrch.BrchCode FROM AMContactList"
        sql = sql & " INNER JOIN EMBrch ON AMContactList.FromBrch=EMBrch.BrchID"
        sql = sql & " WHERE ContactID =" & ContactID
        dt = GetDataTable(sql, Conn)
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่พบข้อมูล", MsgBoxStyle.Critical)
            dt.Dispose()
            Exit Sub
        Else
            TxtFirstName.Text = dt.Rows(0)("FirstName")
            TxtLastName.Text = dt.Rows(0)("LastName")
            CmbGender.SelectedValue = dt.Rows(0)("Gender")
            TxtCitizenID.Text = dt.Rows(0)("CitizenID")
            TxtMobile.Text = dt.Rows(0)("Mobile")
            TxtEmail.Text = dt.Rows(0)("Email")
            TxtAddress.Text = dt.Rows(0)("Address")
            TxtZipCode.Text = dt.Rows(0)("ZipCode")
            ' The address lists are rebuilt in cascade order because each lookup needs the value
            ' selected in the previous combo. Setting Text selects the matching item so that
            ' SelectedValue can feed the next load.
            dtp = LoadProvince(TxtZipCode.Text.Trim)
            CmbProvince.DataSource = dtp
            CmbProvince.ValueMember = "Province_ID"
            CmbProvince.DisplayMember = "Province_Name"
            CmbProvince.Text = dt.Rows(0)("Province")
            dta = LoadAmphur(CmbProvince.SelectedValue)
            CmbDistrict.DataSource = dta
            CmbDistrict.ValueMember = "Amphur"
            CmbDistrict.DisplayMember = "Amphur"
            CmbDistrict.Text = dt.Rows(0)("District")
            dts = LoadDistrict(CmbDistrict.SelectedValue)
            CmbSubDistrict.DataSource = dts
            CmbSubDistrict.ValueMember = "District"
            CmbSubDistrict.DisplayMember = "District"
            CmbSubDistrict.Text = dt.Rows(0)("SubDistrict")


        End If

    End Sub

    ''' <summary>
    ''' Fills the form from one EMMember row, joined to EMBrch through RegBrchID. The birth date is
    ''' split across the three birth combos, and the address cascade is rebuilt only when the stored
    ''' zip code is present.
    ''' </summary>
    Private Sub ShowMemDetail(ByVal MemID As Long)
        Dim sql As String
        Dim dtp As DataTable
        Dim dta As DataTable
        Dim dts As DataTable
        Dim GenderMap As New Dictionary(Of String, String)
        GenderMap("M") = "ชาย"
        GenderMap("F") = "หญิง"
        GenderMap("N") = "ไม่ระบุ"

        sql = "SELECT EMMember.*, EMBrch.BrchCode FROM EMMember"
        sql = sql & " INNER JOIN EMBrch ON EMMember.RegBrchID=EMBrch.BrchID"
        sql = sql & " WHERE MemberID =" & MemID
        Dim dt As DataTable = GetDataTable(sql, Conn)
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่พบข้อมูล", MsgBoxStyle.Critical)
            dt.Dispose()
            Exit Sub
        Else
            TxtFirstName.Text = dt.Rows(0)("FirstName")
            TxtLastName.Text = dt.Rows(0)("LastName")
            CmbGender.SelectedValue = dt.Rows(0)("Gender")
            TxtCitizenID.Text = dt.Rows(0)("CitizenID")

            ' The day and month combos hold 1–31 and 1–12 in order from FrmCustEdit_Load, so index
            ' = value - 1. The year combo is matched by its text because its items run backwards
            ' from the current year.
            CmbBirthDay.SelectedIndex = CDate(dt.Rows(0)("BirthDate")).Day - 1
            CmbBirthMonth.SelectedIndex = CDate(dt.Rows(0)("BirthDate")).Month - 1
            CmbBirthYear.Text = CDate(dt.Rows(0)("BirthDate")).Year

            TxtMobile.Text = dt.Rows(0)("Mobile")
            ' The & "" turns a DBNull Email or Addr1 into an empty string for the text box.
            TxtEmail.Text = dt.Rows(0)("Email") & ""
            TxtAddress.Text = dt.Rows(0)("Addr1") & ""
            ' The previous record's address controls are cleared first, so a member without a zip
            ' code does not inherit lists from the last record shown.
            TxtZipCode.Clear()
            CmbProvince.DataSource = Nothing
            CmbSubDistrict.DataSource = Nothing
            CmbDistrict.DataSource = Nothing
            If Not IsDBNull(dt.Rows(0)("ZipCode")) Then
                ' Both DBNull and an empty zip code skip the cascade and leave the address lists
                ' empty.
                If dt.Rows(0)("ZipCode") <> "" Then
                    TxtZipCode.Text = dt.Rows(0)("ZipCode") & ""
                    dtp = LoadProvince(TxtZipCode.Text.Trim)
                    CmbProvince.DataSource = dtp
                    CmbProvince.ValueMember = "Province_ID"
                    CmbProvince.DisplayMember = "Province_Name"
                    CmbProvince.Text = dt.Rows(0)("Province")
                    dta = LoadAmphur(CmbProvince.SelectedValue)
                    CmbDistrict.DataSource = dta
                    CmbDistrict.ValueMember = "Amphur"
                    CmbDistrict.DisplayMember = "Amphur"
                    CmbDistrict.Text = dt.Rows(0)("District")
                    dts = LoadDistrict(CmbDistrict.SelectedValue)
                    CmbSubDistrict.DataSource = dts
                    CmbSubDistrict.ValueMember = "District"
                    CmbSubDistrict.DisplayMember = "District"
                    CmbSubDistrict.Text = dt.Rows(0)("SubDistrict")
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Binds the gender combo to a small value/text table, fills the birth-date combos, then resets
    ''' the form through ToolStripNew_Click.
    ''' </summary>
    Private Sub FrmCustEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim dt As DataTable
        Dim GenderMap As New Dictionary(Of String, String)
        GenderMap.Add("M", "ชาย")
        GenderMap.Add("F", "หญิง")
        GenderMap.Add("N", "ไม่ระบุ")

        dt = New DataTable
        dt.Columns.Add("Value", GetType(String))
        dt.Columns.Add("Text", GetType(String))
        dt.Rows.Add("M", "ชาย")
        dt.Rows.Add("F", "หญิง")
        dt.Rows.Add("N", "ไม่ระบุ")

        CmbGender.DataSource = dt
        CmbGender.DisplayMember = "Text"
        CmbGender.ValueMember = "Value"

        For i As Integer = 1 To 31
            CmbBirthDay.Items.Add(i)
        Next

        For i As Integer = 1 To 12
            ' MonthName returns names in the current culture; only the index is used when saving.
            CmbBirthMonth.Items.Add(MonthName(i))
        Next
        ' The year list runs from the server's current year back 90 years (91 entries), newest
        ' first.
        Dim dtn As Date = GetServerTime()
        For i As Integer = 0 To 90
            CmbBirthYear.Items.Add(dtn.Year - i)
        Next

        ToolStripNew_Click(sender, e)

    End Sub

    ''' <summary>
    ''' Opens the member picker modally. On OK it loads that member and switches the form into
    ''' update mode, so the next save rewrites the member's row.
    ''' </summary>
    Private Sub ToolStripFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripFind.Click
        Dim frm As New FrmSelectMember
        frm.ShowDialog()

        If frm.DialogResult = Windows.Forms.DialogResult.OK Then
            MemberID = frm.MemID
            ShowMemDetail(MemberID)
            NewContact = False
        End If

    End Sub

    ''' <summary>
    ''' Returns the form to a blank new record. Both IDs are reset to 0 so that the duplicate checks
    ''' treat every existing row as a clash.
    ''' </summary>
    Private Sub ToolStripNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripNew.Click
        NewContact = True
        ContactID = 0
        MemberID = 0
        TxtFirstName.Clear()
        TxtLastName.Clear()
        TxtCitizenID.Clear()
        TxtMobile.Clear()
        TxtEmail.Clear()
        ' An index of -1 clears the selection, which ToolStripSave_Click treats as "not chosen".
        CmbGender.SelectedIndex = -1
        CmbBirthDay.SelectedIndex = -1
        CmbBirthMonth.SelectedIndex = -1
        CmbBirthYear.SelectedIndex = -1
        TxtAddress.Clear()
        TxtZipCode.Clear()
        CmbProvince.DataSource = Nothing
        CmbSubDistrict.DataSource = Nothing
        CmbDistrict.DataSource = Nothing

    End Sub


    ''' <summary>
    ''' Pressing Enter in the zip code box looks up the provinces for that code and starts the
    ''' address cascade.
    ''' </summary>
    Private Sub TxtZipCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtZipCode.KeyPress
        Dim dt As DataTable
        If e.KeyChar = vbCr Then
            dt = LoadProvince(TxtZipCode.Text.Trim)
            If dt.Rows.Count = 0 Then
                MsgBox("รหัสไปรษณีย์ไม่ถูกต้อง", MsgBoxStyle.Critical)
                dt.Dispose()
                Exit Sub
            Else
                CmbProvince.DataSource = dt
                CmbProvince.ValueMember = "Province_ID"
                CmbProvince.DisplayMember = "Province_Name"

                ' Binding a DataSource in code does not raise SelectionChangeCommitted, which
                ' fires only on user selection, so the handler is called directly to fill the
                ' district list for the first province.
                CmbProvince_SelectionChangeCommitted(sender, e)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Reloads the district list for the chosen province and leaves it unselected so the user must
    ''' pick one.
    ''' </summary>
    Private Sub CmbProvince_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbProvince.SelectionChangeCommitted
        If CmbProvince.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim dt As DataTable = LoadAmphur(CmbProvince.SelectedValue)
        CmbDistrict.DataSource = dt
        CmbDistrict.ValueMember = "Amphur"
        CmbDistrict.DisplayMember = "Amphur"
        CmbDistrict.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Reloads the sub-district list for the chosen district and leaves it unselected.
    ''' </summary>
    Private Sub CmbDistrict_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbDistrict.SelectionChangeCommitted
        If CmbDistrict.SelectedIndex = -1 Then
            Exit Sub
        End If

        Dim dt As DataTable = LoadDistrict(CmbDistrict.SelectedValue)
        CmbSubDistrict.DataSource = dt
        CmbSubDistrict.ValueMember = "District"
        CmbSubDistrict.DisplayMember = "District"
        CmbSubDistrict.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Checks the fields in a fixed order and stops at the first failure with a message. It then
    ''' asks for confirmation and calls UpdateMember; the duplicate-mobile and impossible-date
    ''' checks happen only there.
    ''' </summary>
    Private Sub ToolStripSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripSave.Click
        If TxtFirstName.Text.Trim = "" Then
            MsgBox("ยังไม่ได้ใส่ชื่อ", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If TxtLastName.Text.Trim = "" Then
            MsgBox("ยังไม่ได้ใส่นามสกุล", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If TxtMobile.Text.Trim = "" Then
            MsgBox("ยังไม่ได้ใส่เบอร์มือถือ", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' IsNumeric only checks that the text converts to a number; leading zeros are kept because
        ' the trimmed text is what gets saved.
        If Not IsNumeric(TxtMobile.Text.Trim) Then
            MsgBox("เบอร์มือถือต้องเป็นตัวเลขเท่านั้น", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CmbGender.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้ระบุเพศ", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If CmbBirthDay.SelectedIndex = -1 Or CmbBirthMonth.SelectedIndex = -1 Or CmbBirthYear.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้ระบุวันเกิด", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' The address is optional, but once a zip code is typed the address line and all three
        ' address combos become mandatory.
        If TxtZipCode.Text.Trim <> "" Then
            If TxtAddress.Text.Trim = "" Or CmbProvince.SelectedIndex = -1 Or CmbSubDistrict.SelectedIndex = -1 Or CmbDistrict.SelectedIndex = -1 Then
                MsgBox("ที่อยู่ไม่สมบูรณ์", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If


        If TxtEmail.Text.Trim <> "" Then
            If Not POS.Validate.IsValidEmail(TxtEmail.Text.Trim) Then
                MsgBox("อีเมล์ไม่ถูกต้อง", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If

        If MsgBox("ต้องการบันทึก?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.No Then
            Exit Sub
        End If

        ' On failure the form keeps its contents so the user can correct them. On success it is
        ' cleared, and NewContact goes back to True, before the confirmation message appears.
        Dim err As String = UpdateMember()
        If err <> "" Then
            MsgBox(err, MsgBoxStyle.Critical)
            Exit Sub
        Else
            ToolStripNew_Click(sender, e)
            MsgBox("บันทึกเรียบร้อย", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub ToolStripExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripExit.Click
        Me.Close()
    End Sub

End Class
End Namespace
