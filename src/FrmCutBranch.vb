' Lists the places that still hold stock of one good, and returns the one the user picks to the
' caller. The caller sets GoodID before the form loads. On Load the grid columns are named, and
' then LoadCutBranch fills one row per branch, inventory and location group whose summed RemaQty
' is positive. Double-clicking a stocked row packs that row's keys into RtnStr and sets
' DialogResult to OK.
Namespace POS
Public Class FrmCutBranch
    Public GoodID As Long
    Public RtnStr As String = ""

    Private Sub LoadCutBranch()
        Dim SqlStr As String
        SqlStr = "SELECT EMBrch.BrchCode,EMBrch.BrchID,EMInve.InveID,EMLoca.LocaID,SUM(ICStockDetail.RemaQty) as Qty"
        SqlStr = SqlStr & " FROM EMBrch "
        SqlStr = SqlStr & " INNER JOIN EMInve ON EMBrch.BrchID=EMInve.BrchID"
        SqlStr = SqlStr & " INNER JOIN EMLoca ON EMInve.InveID=EMLoca.InveID"
        SqlStr = SqlStr & " INNER JOIN ICStockDetail ON EMInve.InveID=ICStockDetail.InveID AND EMLoca.LocaID=ICStockDetail.LocaID"
        SqlStr = SqlStr & " INNER JOIN EMShelf ON ICStockDetail.ShelfID=EMShelf.ShelfID"
        SqlStr = SqlStr & " INNER JOIN EMShelfType ON EMShelf.ShelfTypeID=EMShelfType.ShelfTypeID"
        ' When the first dt_branch row has code "AM", every branch is listed, but shelves whose
        ' type has ReservedOut set are skipped. Otherwise only branch ID 1 and CurBranch are
        ' listed, with no shelf-type filter.
        If dt_branch.Rows(0).Item("BrchCode") = "AM" Then
            SqlStr = SqlStr & " WHERE ICStockDetail.GoodID=" & GoodID
            SqlStr = SqlStr & " AND EMShelfType.ReservedOut=0"
        Else
            SqlStr = SqlStr & " WHERE ICStockDetail.GoodID=" & GoodID
            SqlStr = SqlStr & " AND EMBrch.BrchID IN(1," & CurBranch & ")"
        End If
        SqlStr = SqlStr & " GROUP BY EMBrch.BrchCode,EMBrch.BrchID,EMInve.InveID,EMLoca.LocaID"
        ' Groups whose remaining quantity sums to zero or less are dropped.
        SqlStr = SqlStr & " HAVING SUM(ICStockDetail.RemaQty)>0"
        SqlStr = SqlStr & " ORDER BY EMBrch.BrchCode"

        Dim dt As DataTable
        dt = GetDataTable(SqlStr, Conn)

        ' Grid row 0 is the header, so result row i goes to grid row i+1. For example, 3 results
        ' give Rows.Count 4.
        fgCutBrch.Rows.Count = dt.Rows.Count + 1

        For Each objRow As DataRow In dt.Rows
            fgCutBrch(dt.Rows.IndexOf(objRow) + 1, "Branch") = objRow.Item("BrchCode")
            fgCutBrch(dt.Rows.IndexOf(objRow) + 1, "BrchID") = objRow.Item("BrchID")
            fgCutBrch(dt.Rows.IndexOf(objRow) + 1, "InveID") = objRow.Item("InveID")
            fgCutBrch(dt.Rows.IndexOf(objRow) + 1, "LocaID") = objRow.Item("LocaID")
            fgCutBrch(dt.Rows.IndexOf(objRow) + 1, "Qty") = objRow.Item("Qty")
        Next
        fgCutBrch.AutoSizeCols()
        dt.Dispose()
    End Sub

    Private Sub FrmCutBranch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fgCutBrch.Rows.Count = 1
        ' Column 0 stays unnamed, and columns 1 to 5 are named so that later code can use them by
        ' name.
        fgCutBrch.Cols.Count = 6
        fgCutBrch.Cols(1).Name = "Branch"
        fgCutBrch.Cols(2).Name = "BrchID"
        fgCutBrch.Cols(3).Name = "InveID"
        fgCutBrch.Cols(4).Name = "LocaID"
        fgCutBrch.Cols(5).Name = "Qty"

        fgCutBrch.Cols("BrchID").Visible = False
        fgCutBrch.Cols("InveID").Visible = False
        fgCutBrch.Cols("LocaID").Visible = False
        fgCutBrch.Cols("Qty").Format = "n0"

        fgCutBrch.Cols("Branch").Caption = "สาขา"
        fgCutBrch.Cols("Qty").Caption = "คงเหลือ"

        LoadCutBranch()
    End Sub

    Private Sub fgCutBrch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgCutBrch.DoubleClick
        If fgCutBrch.Row < fgCutBrch.Rows.Fixed Then Exit Sub
        ' Int rounds down, so a quantity of 0.5 is also refused.
        If Int(fgCutBrch(fgCutBrch.Row, "Qty")) <= 0 Then Exit Sub

        ' The format is Branch|BrchID|InveID|LocaID, for example "B01|2|5|9". RtnStr stays empty
        ' if no valid row is chosen.
        RtnStr = fgCutBrch(fgCutBrch.Row, "Branch")
        RtnStr = RtnStr & "|" & fgCutBrch(fgCutBrch.Row, "BrchID")
        RtnStr = RtnStr & "|" & fgCutBrch(fgCutBrch.Row, "InveID")
        RtnStr = RtnStr & "|" & fgCutBrch(fgCutBrch.Row, "LocaID")
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
