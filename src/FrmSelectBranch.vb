Namespace POS
Public Class FrmSelectBranch

    Public BrchID As Integer
    Public BrchName As String

    ''' <summary>
    ''' Lists only active branches with BrchTA=1, head offices first and then by branch code, and
    ''' binds them so the list shows BrchCode while SelectedValue returns BrchID.
    ''' </summary>
    Private Sub FrmSelectBranch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sql As String

        ' Select All Branch
        sql = "Select EMBrch.*"
        sql &= " From EMBrch"
        sql &= " Where BrchTA=1"
        sql &= " AND Active=1"
        sql &= " ORDER BY HeadOffice DESC,BrchCode"

        ' dt_branch is shared state; here it holds every listed branch until OK narrows it to the
        ' chosen branch.
        dt_branch = GetDataTable(sql, Conn)

        LstSelectBranch.DataSource = dt_branch
        LstSelectBranch.DisplayMember = "BrchCode"
        LstSelectBranch.ValueMember = "BrchID"

    End Sub

    Private Sub LstSelectBranch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles LstSelectBranch.DoubleClick
        ' A double-click takes the same path as OK, so both must validate and set the same
        ' globals.
        CmdOK_Click(sender, e)
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        Dim dt As DataTable
        Dim sql As String

        ' LstSelectBranch.Text is the displayed BrchCode, so the caption and CurBranchName carry
        ' the code.
        Main.Text = "Main (Branch: " & LstSelectBranch.Text & ")"
        CurBranchName = LstSelectBranch.Text
        CurBranch = CLng(LstSelectBranch.SelectedValue)

        '-----เก็บ BrchGroupID, BrchData
        sql = "Select EMBrch.*, EMBrchGroup.InvIssue"
        sql &= " From EMBrch"
        sql &= " INNER JOIN EMBrchGroup ON EMBrch.BrchGroupID=EMBrchGroup.BrchGroupID"
        sql &= " Where EMBrch.BrchID = " & CurBranch
        dt = GetDataTable(sql, Conn)
        ' On any failed lookup the form stays open and DialogResult is not set to OK, but Main's
        ' caption and CurBranch have already changed by this point.
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่สามารถเลือกสาขานี้ได้", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Load filled dt_branch with every branch; it holds the current branch's row again, as
        ' after Main_Load.
        dt_branch = dt.Copy
        CurBranchGroupID = CInt(dt.Rows(0)("BrchGroupID"))
        CurBranchTargetTypeID = CInt(dt.Rows(0)("TargetTypeID"))
        CurBranchShort = CStr(dt.Rows(0)("BrchNameEng"))
        CurBranchBenefit = CBool(dt.Rows(0)("BrchBenefit"))
        CurBranchLocaFlag = CBool(dt.Rows(0)("LocationFlag"))
        CurBranchOmni = CBool(dt.Rows(0)("OmniChannel"))
        ' InvIssue comes from the branch's group through the join; the other flags come from the
        ' EMBrch row.
        CurBranchInvIssue = CBool(dt.Rows(0)("InvIssue"))

        '--------- Customer
        sql = "Select EMCust.CustID,EMCust.CustCode,EMCust.CustName"
        sql &= " From POSOption"
        sql &= " INNER JOIN EMCust ON POSOption.CustID=EMCust.CustID"
        sql &= " Where POSOption.BrchID = " & CurBranch.ToString
        dt = GetDataTable(sql, Conn)
        If dt.Rows.Count = 0 Then
            MsgBox("ไม่สามารถเลือกสาขานี้ได้", MsgBoxStyle.Critical)
            Exit Sub
        End If
        ' Only the first POSOption row is used if a branch has several.
        CurCustID = CLng(dt.Rows(0)("CustID"))
        CurCustCode = CStr(dt.Rows(0)("CustCode"))
        CurCustName = CStr(dt.Rows(0)("CustName"))
        dt.Clear()
        '----- User
        dt = GetDataTable("Select name,pwd From security_users Where BrchID=" & CurBranch.ToString, Conn)
        If dt.Rows.Count <> 0 Then
        Else
            ' With no users of its own, the branch borrows its parent's users; a null ParentBrchID
            ' becomes 0, so the query looks up BrchID 0.
            dt = GetDataTable("Select name,pwd From security_users Where BrchID=(SELECT ISNULL(ParentBrchID,0) FROM EMBrch WHERE BrchID=" & PublicVar.CurBranch.ToString + ")", Conn)
            If dt.Rows.Count = 0 Then
                MsgBox("ไม่สามารถเลือกสาขานี้ได้", MsgBoxStyle.Critical)
                dt.Clear()
                Exit Sub
            End If
        End If
        ' The first returned user becomes CurUser for the session.
        CurUser = New User(CStr(dt.Rows(0)("name")), CStr(dt.Rows(0)("pwd")), Conn)
        Main.StatusUsername.Text = "User : " & CurUser.GetUserData("description")
        dt.Clear()

        DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
End Namespace
