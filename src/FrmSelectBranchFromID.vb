Namespace POS
''' <summary>
''' Takes the branch registered for this terminal. Load derives the device ID (IndentifyDevice),
''' registers it in POSTerminalDevice and reads the BrchID set there for it. OK sets the branch
''' globals as FrmSelectBranch does and closes with DialogResult.OK. With no branch registered,
''' the device ID stays on screen so staff can register it, and the form closes with Cancel.
''' </summary>
Public Class FrmSelectBranchFromID

    ''' <summary>
    ''' Branch found for this device in Load; it stays 0 unless the device is registered to a branch
    ''' that exists in EMBrch, and CmdOK reads it.
    ''' </summary>
    Dim BrchID As Long = 0

    ''' <summary>
    ''' The BrchID argument hides the field of the same name, so each query binds the value passed
    ''' in.
    ''' </summary>
    Private Function GetTable(ByVal Sql As String, ByVal BrchID As Long) As DataTable
        Using cmd As New SqlClient.SqlCommand(Sql, Conn)
            cmd.Parameters.AddWithValue("@BrchID", BrchID)
            Return GetDataTable(cmd)
        End Using
    End Function

    Private Sub FrmSelectBranchFromID_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MBDt As DataTable = GetMainboardDetail()
        Dim Result As String

        ' DeviceID is not declared in this form, so the ID generated here stays available after
        ' the form closes; the text box shows it for registration.
        DeviceID = GenerateDeviceId()
        TxtDeviceID.Text = DeviceID

        ' Records this machine's name, operating system, mainboard details and POS_Version against
        ' the device ID before the branch is looked up.
        Result = UpsertTerminalDevice(Conn, DeviceID, Environment.MachineName, Nothing, GetOSName(), Environment.OSVersion.VersionString,
                                      MBDt.Rows(0)("MainboardBrand").ToString, MBDt.Rows(0)("MainboardID").ToString,
                                      MBDt.Rows(0)("MainboardProduct").ToString, MBDt.Rows(0)("MainboardVersion").ToString, POS_Version)
        ' The reply is read as "code,text": only one starting "1," counts as success; any other
        ' reply shows the text after its first comma, and a reply with no comma shows whole
        ' because IndexOf gives -1 and Substring(0) keeps everything.
        If Not Result.StartsWith("1,") Then
            LblBranch.Text = Result.Substring(Result.IndexOf(",") + 1)
            Exit Sub
        End If

        ' A result of 0 is taken to mean no branch is set for this device, and OK stays disabled.
        BrchID = CheckDeviceBrch(DeviceID, Conn)
        If BrchID = 0 Then
            LblBranch.Text = "เครื่องนี้ยังไม่ได้ลงทะเบียนสาขา แจ้ง Device ID นี้เพื่อลงทะเบียน"
            LblBranch.ForeColor = Color.Red
            Exit Sub
        End If

        ' A branch ID with no EMBrch row is reset to 0 and OK stays disabled.
        Dim dt As DataTable = GetTable("Select BrchCode From EMBrch Where BrchID=@BrchID", BrchID)
        If dt.Rows.Count = 0 Then
            LblBranch.Text = "ไม่พบสาขา " & BrchID
            LblBranch.ForeColor = Color.Red
            BrchID = 0
            Exit Sub
        End If
        LblBranch.Text = dt.Rows(0)("BrchCode")
        ' This is the only path that enables OK, after a branch code was found.
        CmdOK.Enabled = True
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim dt As DataTable

        '----- Branch, as Main_Load does for a branch found by the computer's name
        dt = GetTable("Select EMBrch.*, EMBrchGroup.InvIssue From EMBrch INNER JOIN EMBrchGroup ON EMBrch.BrchGroupID=EMBrchGroup.BrchGroupID Where EMBrch.BrchID=@BrchID", BrchID)
        ' The three lookups run in order, each setting its globals before the next query runs, and
        ' any empty result stops with a message and the form left open.
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่สามารถเลือกสาขานี้ได้", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' A copy is kept because dt is reused for the customer and user queries that follow.
        dt_branch = dt.Copy
        Main.Text = "Main (Branch: " & dt.Rows(0)("BrchCode") & ")"
        CurBranchName = CStr(dt.Rows(0)("BrchCode"))
        ' CurBranch takes the ID found in Load, not a column of the returned row.
        CurBranch = BrchID
        CurBranchGroupID = CInt(dt.Rows(0)("BrchGroupID"))
        CurBranchTargetTypeID = CInt(dt.Rows(0)("TargetTypeID"))
        CurBranchShort = CStr(dt.Rows(0)("BrchNameEng"))
        CurBranchBenefit = CBool(dt.Rows(0)("BrchBenefit"))
        CurBranchLocaFlag = CBool(dt.Rows(0)("LocationFlag"))
        CurBranchOmni = CBool(dt.Rows(0)("OmniChannel"))
        CurBranchInvIssue = CBool(dt.Rows(0)("InvIssue"))

        '----- Customer
        dt = GetTable("Select EMCust.CustID,EMCust.CustCode,EMCust.CustName From POSOption INNER JOIN EMCust ON POSOption.CustID=EMCust.CustID Where POSOption.BrchID=@BrchID", BrchID)
        ' The customer is the one POSOption names for this branch.
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่สามารถเลือกสาขานี้ได้", MsgBoxStyle.Critical)
            Exit Sub
        End If
        CurCustID = CLng(dt.Rows(0)("CustID"))
        CurCustCode = CStr(dt.Rows(0)("CustCode"))
        CurCustName = CStr(dt.Rows(0)("CustName"))

        '----- User: the branch's own, else its parent branch's
        dt = GetTable("Select name,pwd From security_users Where BrchID=@BrchID", BrchID)
        If dt.Rows.Count = 0 Then
            ' When the branch has no user of its own, its parent's is used; ISNULL turns a missing
            ' parent into a lookup of BrchID 0.
            dt = GetTable("Select name,pwd From security_users Where BrchID=(SELECT ISNULL(ParentBrchID,0) FROM EMBrch WHERE BrchID=@BrchID)", BrchID)
            If dt.Rows.Count = 0 Then
                MsgBox("ไม่สามารถเลือกสาขานี้ได้", MsgBoxStyle.Critical)
                Exit Sub
            End If
        End If
        ' When several users match, the first row returned is used.
        CurUser = New User(CStr(dt.Rows(0)("name")), CStr(dt.Rows(0)("pwd")), Conn)
        Main.StatusUsername.Text = "User : " & CurUser.GetUserData("description")

        ' OK is returned only after branch, customer and user were all set.
        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
