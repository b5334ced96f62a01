' A form that shows one price promotion when it opens. The caller sets setpriceid, and the Load
' handler then runs ShowProDetail. That method makes two queries through PublicVar.GetDataTable.
' The first query fills the header labels and the branch grid. The second fills a grid of
' discounted goods, grouped by class, grade, design, colour and discount formula.
Imports System.Data.SqlClient
Namespace POS
Public Class FrmProDetail
    ''' <summary>
    ''' This is the header ID of the promotion to show. Set it before the form loads, because both
    ''' queries insert it into their SQL text.
    ''' </summary>
    Public setpriceid As Long

    Private Sub ShowProDetail()
        Dim strSql As String
        Dim dt As DataTable

        strSql = "Select EMSetPriceHD.*,EMBrch.BrchCode From EMSetPriceHD"
        strSql = strSql & " INNER JOIN EMSetPriceBrch ON EMSetPriceHD.SetPriceID=EMSetPriceBrch.SetPriceID"
        strSql = strSql & " INNER JOIN EMBrch ON EMSetPriceBrch.BrchID=EMBrch.BrchID"
        strSql = strSql & " Where EMSetPriceHD.SetPriceID=" & setpriceid
        strSql = strSql & " Order By BrchCode"
        dt = PublicVar.GetDataTable(strSql, PublicVar.Conn)

        ' Header fields repeat on every joined branch row, so only the first row is read. A
        ' promotion with no branch rows returns no rows, and the header is then left unset.
        If dt.Rows.Count > 0 Then
            LblDocDate.Text = dt.Rows(0)("DocuDate")
            LblDocNo.Text = dt.Rows(0)("DocuNo")
            LblProTopic.Text = dt.Rows(0)("Remark1")
            TxtProDetail.Text = dt.Rows(0)("Remark2")
            LblStartdate.Text = dt.Rows(0)("BeginDate")
            LblStopdate.Text = dt.Rows(0)("EndDate")
        End If

        ' Setting the count to 1 first removes any earlier data rows but keeps header row 0. The
        ' grid then gets one row per branch, so three branches make four grid rows.
        fgProBrch.Rows.Count = 1
        fgProBrch.Rows.Count = dt.Rows.Count + 1
        fgProBrch.Cols.Count = 2
        fgProBrch.Cols(1).Name = "BrchCode"
        fgProBrch.Cols("BrchCode").Caption = "สาขา"
        For Each dr As DataRow In dt.Rows
            ' Column 0 holds a 1-based row number. The offset maps data row 0 to grid row 1, just
            ' below the header.
            fgProBrch(dt.Rows.IndexOf(dr) + 1, 0) = dt.Rows.IndexOf(dr) + 1
            fgProBrch(dt.Rows.IndexOf(dr) + 1, "BrchCode") = dr("BrchCode")
        Next
        fgProBrch.AutoSizeCols()

        strSql = "Select EMGoodClass.GoodClassCode,EMGoodGrade.GoodGradeCode,EMGoodDesign.GoodDesignCode,EMGoodColor.GoodColorName,GoodDiscFormula From EMSetPriceHD"
        strSql = strSql & " INNER JOIN EMSetPriceDT ON EMSetPriceHD.SetPriceID=EMSetPriceDT.SetPriceID"
        strSql = strSql & " INNER JOIN EMGood ON EMSetPriceDT.ListID=EMGood.GoodID"
        strSql = strSql & " INNER JOIN EMGoodDesign ON EMGood.GoodDesignID=EMGoodDesign.GoodDesignID"
        strSql = strSql & " INNER JOIN EMGoodClass ON EMGood.GoodClassID=EMGoodClass.GoodClassID"
        strSql = strSql & " INNER JOIN EMGoodGrade ON EMGood.GoodGradeID=EMGoodGrade.GoodGradeID"
        strSql = strSql & " INNER JOIN EMGoodColor ON EMGood.GoodColorID=EMGoodColor.GoodColorID"
        strSql = strSql & " Where EMSetPriceHD.SetPriceID=" & setpriceid
        ' Goods that share class, grade, design, colour and formula collapse into one line. Goods
        ' that differ only in other columns therefore appear once.
        strSql = strSql & " Group By EMGoodClass.GoodClassCode,EMGoodGrade.GoodGradeCode,EMGoodColor.GoodColorName,GoodDesignCode,GoodDiscFormula"
        strSql = strSql & " Order By EMGoodClass.GoodClassCode,EMGoodGrade.GoodGradeCode,GoodDesignCode,EMGoodColor.GoodColorName"
        dt = PublicVar.GetDataTable(strSql, PublicVar.Conn)
        fgProDesign.Rows.Count = 1
        fgProDesign.Rows.Count = dt.Rows.Count + 1
        ' There are six columns: the row number, then design, colour, discount, season and grade.
        ' The on-screen order follows these indexes, not the order in which captions are set
        ' below.
        fgProDesign.Cols.Count = 6
        fgProDesign.Cols(1).Name = "DesignCode"
        fgProDesign.Cols(2).Name = "Color"
        fgProDesign.Cols(3).Name = "DiscFormula"
        fgProDesign.Cols(4).Name = "Season"
        fgProDesign.Cols(5).Name = "Grade"
        fgProDesign.Cols("Season").Caption = "Season"
        fgProDesign.Cols("DesignCode").Caption = "Design"
        fgProDesign.Cols("Color").Caption = "Color"
        fgProDesign.Cols("Grade").Caption = "Grade"
        fgProDesign.Cols("DiscFormula").Caption = "Discount"
        For Each dr As DataRow In dt.Rows
            fgProDesign(dt.Rows.IndexOf(dr) + 1, 0) = dt.Rows.IndexOf(dr) + 1
            ' The Season column shows the goods class code.
            fgProDesign(dt.Rows.IndexOf(dr) + 1, "Season") = dr("GoodClassCode")
            fgProDesign(dt.Rows.IndexOf(dr) + 1, "DesignCode") = dr("GoodDesignCode")
            fgProDesign(dt.Rows.IndexOf(dr) + 1, "Color") = dr("GoodColorName")
            fgProDesign(dt.Rows.IndexOf(dr) + 1, "Grade") = dr("GoodGradeCode")
            fgProDesign(dt.Rows.IndexOf(dr) + 1, "DiscFormula") = dr("GoodDiscFormula")
        Next
        fgProDesign.AutoSizeCols()

        dt.Dispose()
    End Sub

    ''' <summary>
    ''' The whole form is filled once, at load, from the setpriceid value at that moment.
    ''' </summary>
    Private Sub FrmProDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowProDetail()
    End Sub

End Class
End Namespace
