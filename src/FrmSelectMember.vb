' Lets the user search active members by a keyword and pick one, handing the chosen member's ID
' back to the caller through MemID with DialogResult OK. The load handler lays out a six-column
' grid, and if the search box already holds text it searches at once. Enter in the box or the
' search button runs the search again. SearchMember queries members with their summed point
' balance and fills the grid, and a double-click on a row closes the form with that member.
Namespace POS
Public Class FrmSelectMember
    ''' <summary>
    ''' Set only by the grid double-click, so callers should read it only when the dialog returns
    ''' OK.
    ''' </summary>
    Public MemID As Long
    Public MemFirstName As String
    Public MemLastName As String
    Public MemCardNo As String
    Dim dt_mem As New DataTable
    Private Sub FrmSelectMember_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Row 0 is the header row, so a count of 1 leaves an empty list. Column 0 keeps the member
        ' ID hidden for the double-click handler.
        fgSearchMember.Rows.Count = 1
        fgSearchMember.Cols.Count = 6
        fgSearchMember.Cols(0).Name = "MemID"
        fgSearchMember.Cols(1).Name = "CardNo"
        fgSearchMember.Cols(2).Name = "FirstName"
        fgSearchMember.Cols(3).Name = "LastName"
        fgSearchMember.Cols(4).Name = "Mobile"
        fgSearchMember.Cols(5).Name = "NetPoint"

        fgSearchMember.Cols(0).Visible = False

        fgSearchMember.Cols("CardNo").Caption = "Card No"
        fgSearchMember.Cols("FirstName").Caption = "First Name"
        fgSearchMember.Cols("LastName").Caption = "Last Name"
        fgSearchMember.Cols("Mobile").Caption = "Mobile"
        fgSearchMember.Cols("NetPoint").Caption = "Point"
        fgSearchMember.Cols("NetPoint").Format = "n0"
        TxtSearch.Focus()
        ' A caller can fill TxtSearch before showing the form so that results appear as soon as it
        ' opens.
        If TxtSearch.Text.Trim <> "" Then
            SearchMember(TxtSearch.Text.Trim)
        End If
    End Sub

    Private Sub SearchMember(ByVal Keyword As String)
        Dim sql As String
        Dim dt As New DataTable
        Dim SafeKeyword As String = Keyword.Replace("'", "''")

        sql = "Select EMMember.MemberID, EMMember.MemberCardNo, EMMember.FirstName, EMMember.LastName, EMMember.Mobile"
        sql = sql & ", EMMemberType.MemberTypeName"
        ' Each transaction's points are multiplied by Sign before summing. For example, rows (100
        ' normal, 20 extra, sign 1) and (50, 0, sign -1) give 120 - 50 = 70, and ISNULL turns an
        ' empty sum into 0.
        sql = sql & ", ISNULL(SUM(AMMemberPointTrans.PointNormal * AMMemberPointTrans.Sign), 0) + ISNULL(SUM(AMMemberPointTrans.PointExtra * AMMemberPointTrans.Sign), 0) AS NetPoint"
        sql = sql & " FROM EMMember"
        sql = sql & " INNER JOIN EMMemberType ON EMMember.MemberTypeID=EMMemberType.MemberTypeID"
        ' The left join keeps members who have no point transactions, so they still appear in the
        ' list with a balance of 0.
        sql = sql & " LEFT JOIN AMMemberPointTrans ON EMMember.MemberID = AMMemberPointTrans.MemberID"
        sql = sql & " WHERE EMMember.Activate=1"
        ' Mobile, citizen ID and card number must match exactly, while first and last names match
        ' any substring.
        sql = sql & " AND (EMMember.Mobile ='" & SafeKeyword & "'"
        sql = sql & " OR EMMember.CitizenID ='" & SafeKeyword & "'"
        sql = sql & " OR EMMember.FirstName Like '%" & SafeKeyword & "%'"
        sql = sql & " OR EMMember.LastName Like '%" & SafeKeyword & "%'"
        sql = sql & " OR EMMember.MemberCardNo ='" & SafeKeyword & "')"
        sql = sql & " GROUP BY EMMember.MemberID, EMMember.MemberCardNo, EMMember.FirstName, EMMember.LastName, EMMember.Mobile"
        sql = sql & ", EMMemberType.MemberTypeName"
        sql = sql & " ORDER BY EMMember.FirstName"

        dt = GetDataTable(sql, Conn)

        ' Dropping to the header row first clears old results. Each table row then lands at its
        ' index + 1, below the header.
        fgSearchMember.Rows.Count = 1
        fgSearchMember.Rows.Count = dt.Rows.Count + 1

        Dim Row As DataRow
        For Each Row In dt.Rows
            fgSearchMember(dt.Rows.IndexOf(Row) + 1, "MemID") = Row("MemberID")
            fgSearchMember(dt.Rows.IndexOf(Row) + 1, "CardNo") = Row("MemberCardNo")
            fgSearchMember(dt.Rows.IndexOf(Row) + 1, "FirstName") = Row("FirstName")
            fgSearchMember(dt.Rows.IndexOf(Row) + 1, "LastName") = Row("LastName")
            fgSearchMember(dt.Rows.IndexOf(Row) + 1, "Mobile") = Row("Mobile")
            fgSearchMember(dt.Rows.IndexOf(Row) + 1, "NetPoint") = Row("NetPoint")
        Next
        fgSearchMember.AutoSizeCols()
        dt.Dispose()
    End Sub

    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Only Enter runs a query, not every keystroke.
        If e.KeyChar <> Chr(Keys.Enter) Then Exit Sub
        SearchMember(TxtSearch.Text.Trim)
    End Sub

    Private Sub fgSearchMember_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgSearchMember.DoubleClick
        ' With only the header row there is no member to pick.
        If fgSearchMember.Rows.Count < 2 Then Exit Sub
        MemID = CLng(fgSearchMember.Item(fgSearchMember.Row, "MemID"))
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        SearchMember(TxtSearch.Text.Trim)
    End Sub
End Class
End Namespace
