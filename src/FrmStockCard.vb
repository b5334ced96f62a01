' Shows a stock card for the current branch: stock rows for a good design, found by its design
' code or by any barcode of its goods, with each good's quantities totalled. The Load handler
' builds the grid's columns and total styles. The search handler queries the database, fills one
' grid row per result row and then builds an outline: one subtotal per good code, under a grand
' total captioned with the design code. The Enter key in the search box runs the same search, so
' the Load handler must have named the columns first.
Imports System.Data
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.Win.C1FlexGrid
Namespace POS
Public Class FrmStockCard


    Private Sub TxtSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearch.KeyPress
        ' Enter runs the search with the typed text and then empties the box for the next scan.
        If e.KeyChar = Chr(13) Then
            Call CmdSearch_Click(sender, e)
            TxtSearch.Text = ""
        End If
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        ' Single quotes are doubled so the text fits inside the quoted literals of the query.
        Dim txt As String = TxtSearch.Text.Trim.ToUpper.Replace("'", "''")
        Dim GoodDesignCode As String = ""
        Dim SQL As String
        SQL = "Select EMGoodDesign.GoodDesignCode, EMGood.GoodCode, ICStockDetail.DocuDate, ICStockDetail.DocuNo AS DocuNo_IN, ICDocuTypeHD.DocuTypeName"
        SQL &= ", ICStockHD_OUT.DocuNo AS DocuNo_OUT, ISNULL(ICStockHD_OUT.TransitFlag,0) AS TransitFlag"
        SQL &= ", EMBrch_OUT.BrchCode AS Brch_OUT"
        SQL &= ", SUM(ICStockDetail.RemaQty) AS RemaQty"
        SQL &= " From ICStockDetail"
        SQL &= " INNER JOIN EMGood ON ICStockDetail.GoodID=EMGood.GoodID"
        ' The DISTINCT subquery keeps only goods with at least one unit row, without repeating
        ' rows for goods that have several units.
        SQL &= " INNER JOIN (SELECT DISTINCT GoodID FROM EMGoodMultiUnit) AS EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID"
        SQL &= " INNER JOIN EMGoodDesign ON EMGood.GoodDesignID=EMGoodDesign.GoodDesignID"
        SQL &= " INNER JOIN ICDocuTypeDT ON ICStockDetail.DocuType=ICDocuTypeDT.DocuType AND ICStockDetail.DocuTypeCode=ICDocuTypeDT.DocuTypeCode"
        SQL &= " INNER JOIN ICDocuTypeHD ON ICDocuTypeDT.DocuType=ICDocuTypeHD.DocuType"
        SQL &= " INNER JOIN EMInve ON ICStockDetail.InveID=EMInve.InveID"
        SQL &= " INNER JOIN EMBrch ON EMInve.BrchID=EMBrch.BrchID"
        SQL &= " LEFT JOIN ICStockHD AS ICStockHD_IN ON ICStockDetail.DocuID=ICStockHD_IN.DocuID AND ICStockDetail.DocuType=ICStockHD_IN.DocuType AND ICStockDetail.DocuTypeCode=ICStockHD_IN.DocuTypeCode"
        ' The outgoing document is the header that the incoming header points to through
        ' RefDocuID; both left joins give NULL when there is none.
        SQL &= " LEFT JOIN ICStockHD AS ICStockHD_OUT ON ICStockHD_IN.RefDocuID=ICStockHD_OUT.DocuID"
        SQL &= " LEFT JOIN EMBrch AS EMBrch_OUT ON ICStockHD_OUT.BrchID=EMBrch_OUT.BrchID"
        ' A design matches on its own code or when any of its goods has a unit barcode equal to
        ' the text, so either kind of input finds the same design.
        SQL &= " Where (EMGoodDesign.GoodDesignCode='" & txt & "'"
        SQL &= " OR EMGoodDesign.GoodDesignID IN(SELECT EMGood.GoodDesignID FROM EMGood INNER JOIN EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID WHERE EMGoodMultiUnit.Barcode='" & txt & "'))"
        SQL &= " AND EMBrch.BrchID=" & CurBranch
        SQL &= " Group By EMGoodDesign.GoodDesignCode, EMGood.GoodCode, ICStockDetail.DocuDate, ICStockDetail.DocuNo, ICDocuTypeHD.DocuTypeName"
        SQL &= ", ICStockHD_OUT.DocuNo, ICStockHD_OUT.TransitFlag"
        SQL &= ", EMBrch_OUT.BrchCode"
        SQL &= " Order By EMGood.GoodCode,ICStockDetail.DocuDate"
        Dim Dt As DataTable = GetDataTable(SQL, Conn)

        If Dt.Rows.Count > 0 Then
            ' The design code from the first row becomes the grand total caption; with no rows it
            ' stays empty.
            GoodDesignCode = Dt.Rows(0)("GoodDesignCode")
        End If

        ' Cutting back to the header row and clearing subtotals removes the previous search's data
        ' and total rows before refilling.
        fgStockCard.Rows.Count = 1
        fgStockCard.Subtotal(AggregateEnum.Clear)
        fgStockCard.Rows.Count = Dt.Rows.Count + 1
        For Each Dr As DataRow In Dt.Rows
            ' Grid row index is the data row index plus one, because row 0 is the header.
            fgStockCard(Dt.Rows.IndexOf(Dr) + 1, "Code") = Dr("GoodCode")
            fgStockCard(Dt.Rows.IndexOf(Dr) + 1, "Date") = Dr("DocuDate")
            fgStockCard(Dt.Rows.IndexOf(Dr) + 1, "Type") = Dr("DocuTypeName")
            fgStockCard(Dt.Rows.IndexOf(Dr) + 1, "Qty") = Format(Dr("RemaQty"), "#,##0")
            fgStockCard(Dt.Rows.IndexOf(Dr) + 1, "DocNo_In") = Dr("DocuNo_IN")
            fgStockCard(Dt.Rows.IndexOf(Dr) + 1, "DocNo_Out") = Dr("DocuNo_Out")
            ' TransitFlag is 0 when there is no outgoing document, so the remark is empty;
            ' otherwise it names the sending branch, e.g. "Transit(B01)".
            fgStockCard(Dt.Rows.IndexOf(Dr) + 1, "Remark") = IIf(Dr("TransitFlag"), "Transit(" & Dr("Brch_OUT") & ")", "")
        Next
        fgStockCard.Tree.Column = 0
        fgStockCard.Tree.Style = TreeStyleFlags.CompleteLeaf
        fgStockCard.Tree.LineColor = System.Drawing.Color.Black
        fgStockCard.Tree.Indent = 30

        fgStockCard.SubtotalPosition = SubtotalPositionEnum.AboveData
        ' Level-0 subtotals group on column 1 (Code) and sum column 4 (Qty), each captioned with
        ' its good code.
        fgStockCard.Subtotal(AggregateEnum.Sum, 0, 1, 4, "{0}")
        ' Grouping on column 0, which is never filled, gives one grand total over all rows.
        fgStockCard.Subtotal(AggregateEnum.Sum, -1, 0, 4, GoodDesignCode)

        fgStockCard.AutoSizeCols()
        ' The Code column is hidden because the subtotal captions already show each good code.
        fgStockCard.Cols(1).Width = 0
        fgStockCard.Tree.Show(0)

    End Sub

    Private Sub FrmStockCard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With fgStockCard.Styles(CellStyleEnum.GrandTotal)
            .BackColor = Color.Black
            .ForeColor = Color.White
            .Font = New Font(fgStockCard.Font.Name, fgStockCard.Font.Size, FontStyle.Bold)
            .Format = "n0"
        End With
        With fgStockCard.Styles(CellStyleEnum.Subtotal0)
            .BackColor = Color.DarkBlue
            .ForeColor = Color.White
            .Font = New Font(fgStockCard.Font.Name, fgStockCard.Font.Size, FontStyle.Bold)
            .Format = "n0"
        End With

        ' With no fixed columns, column 0 stays an ordinary unnamed column that serves as the tree
        ' column.
        fgStockCard.Cols.Fixed = 0
        fgStockCard.Cols.Count = 8
        fgStockCard.Rows.Count = 1
        fgStockCard.Cols(1).Name = "Code"
        fgStockCard.Cols(2).Name = "Date"
        fgStockCard.Cols(3).Name = "Type"
        fgStockCard.Cols(4).Name = "Qty"
        ' Column 5 holds the outgoing document and column 6 the incoming one.
        fgStockCard.Cols(5).Name = "DocNo_Out"
        fgStockCard.Cols(6).Name = "DocNo_In"
        fgStockCard.Cols(7).Name = "Remark"
        fgStockCard.Cols("Code").Caption = "Code"
        fgStockCard.Cols("Date").Caption = "Date"
        fgStockCard.Cols("Type").Caption = "Type"
        fgStockCard.Cols("Qty").Caption = "Qty"
        fgStockCard.Cols("DocNo_Out").Caption = "Doc No.Out"
        fgStockCard.Cols("DocNo_In").Caption = "Doc No.In"
        fgStockCard.Cols("Remark").Caption = "Remark"

    End Sub

    Private Sub FrmStockCard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        fgStockCard.Width = Me.Width
        ' The 40-pixel margin is subtracted so the grid's bottom stays inside the form.
        fgStockCard.Height = Me.Height - fgStockCard.Top - 40
    End Sub
End Class
End Namespace
