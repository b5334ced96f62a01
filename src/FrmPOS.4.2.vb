' Sets up the sale-line grid on the point-of-sale form and works out identifiers for new sales
' invoice headers. Setgrid resets the grid to a single header row and 31 named columns. It hides
' the bookkeeping columns and makes the price columns read-only decimals. GetNewSOInvID and
' GetNewDocNo both read the SOInvHD table over the shared PublicVar.Conn connection. The first
' derives the next numeric key from the current maximum. The second derives a running number per
' document prefix, branch and month.
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports Newtonsoft.Json.Linq
Imports System.Management
Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    Private Sub Setgrid()

        ' Setting the row count to 1 keeps only the fixed header row, so any sale lines from a
        ' previous sale are dropped before the columns are rebuilt.
        fgSaleRow.Rows.Count = 1
        fgSaleRow.Cols.Count = 31
        fgSaleRow.Clear()
        ' Later code refers to these columns by name, so each name must stay unique, and indices 0
        ' to 30 must match the 31 columns set above.
        fgSaleRow.Cols(0).Name = "ID"
        fgSaleRow.Cols(1).Name = "Item"
        fgSaleRow.Cols(2).Name = "FromPrice"
        fgSaleRow.Cols(3).Name = "Grade"
        fgSaleRow.Cols(4).Name = "Barcode"
        fgSaleRow.Cols(5).Name = "Code"
        fgSaleRow.Cols(6).Name = "Name"
        fgSaleRow.Cols(7).Name = "Qty"
        fgSaleRow.Cols(8).Name = "Price"
        fgSaleRow.Cols(9).Name = "Discount"
        fgSaleRow.Cols(10).Name = "NetPrice"
        fgSaleRow.Cols(11).Name = "UnitID"
        fgSaleRow.Cols(12).Name = "DiscAmnt"
        fgSaleRow.Cols(13).Name = "AutoDiscBase"
        fgSaleRow.Cols(14).Name = "AutoDiscAmnt"
        fgSaleRow.Cols(15).Name = "AutoDiscFormula"
        fgSaleRow.Cols(16).Name = "Free"
        fgSaleRow.Cols(17).Name = "FreeFlag"
        fgSaleRow.Cols(18).Name = "AmntExVAT"
        fgSaleRow.Cols(19).Name = "VatAmnt"
        fgSaleRow.Cols(20).Name = "PriceBase"
        fgSaleRow.Cols(21).Name = "GradeID"
        fgSaleRow.Cols(22).Name = "SetPriceID"
        fgSaleRow.Cols(23).Name = "DiscLock"
        fgSaleRow.Cols(24).Name = "StockFlag"
        fgSaleRow.Cols(25).Name = "SeriesID"
        fgSaleRow.Cols(26).Name = "DivID"
        fgSaleRow.Cols(27).Name = "CutBrchName"
        fgSaleRow.Cols(28).Name = "CutBrchID"
        fgSaleRow.Cols(29).Name = "CutInveID"
        fgSaleRow.Cols(30).Name = "CutLocaID"
        ' The hidden columns keep per-line keys, unit and grade IDs, discount working values, VAT
        ' splits and source location IDs next to the visible figures.
        fgSaleRow.Cols("ID").Visible = False
        fgSaleRow.Cols("UnitID").Visible = False
        fgSaleRow.Cols("DiscAmnt").Visible = False
        fgSaleRow.Cols("AutoDiscBase").Visible = False
        fgSaleRow.Cols("AutoDiscAmnt").Visible = False
        fgSaleRow.Cols("AutoDiscFormula").Visible = False
        fgSaleRow.Cols("Free").Visible = False
        fgSaleRow.Cols("FreeFlag").Visible = False
        fgSaleRow.Cols("Name").Visible = False
        fgSaleRow.Cols("AmntExVAT").Visible = False
        fgSaleRow.Cols("VatAmnt").Visible = False
        fgSaleRow.Cols("PriceBase").Visible = False
        fgSaleRow.Cols("GradeID").Visible = False
        fgSaleRow.Cols("SetPriceID").Visible = False
        fgSaleRow.Cols("DiscLock").Visible = False
        fgSaleRow.Cols("StockFlag").Visible = False
        fgSaleRow.Cols("SeriesID").Visible = False
        fgSaleRow.Cols("DivID").Visible = False
        fgSaleRow.Cols("CutBrchID").Visible = False
        fgSaleRow.Cols("CutInveID").Visible = False
        fgSaleRow.Cols("CutLocaID").Visible = False
     
        fgSaleRow.Cols("Item").Caption = "Item"
        fgSaleRow.Cols("FromPrice").Caption = "FrmPrice"
        fgSaleRow.Cols("Grade").Caption = "Grade"
        fgSaleRow.Cols("Barcode").Caption = "Barcode"
        fgSaleRow.Cols("Code").Caption = "Code"
        fgSaleRow.Cols("Qty").Caption = "Qty"
        fgSaleRow.Cols("Price").Caption = "@"
        fgSaleRow.Cols("Discount").Caption = "Discount"
        fgSaleRow.Cols("AutoDiscBase").Caption = "AutoDiscBase"
        fgSaleRow.Cols("AutoDiscFormula").Caption = "AutoDiscFormula"
        fgSaleRow.Cols("AutoDiscAmnt").Caption = "AutoDiscAmnt"
        fgSaleRow.Cols("NetPrice").Caption = "NetPrice"
        fgSaleRow.Cols("Free").Caption = "Free"
        fgSaleRow.Cols("CutBrchName").Caption = "คลัง"
        fgSaleRow.Cols("Grade").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        fgSaleRow.Cols("Item").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        fgSaleRow.Cols("FromPrice").TextAlign = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter
        ' Item, grade, code and price cells are filled by code, not typed, so only quantity,
        ' discount and the location column stay editable among the visible ones.
        fgSaleRow.Cols("Item").AllowEditing = False
        fgSaleRow.Cols("Grade").AllowEditing = False
        fgSaleRow.Cols("Barcode").AllowEditing = False
        fgSaleRow.Cols("Code").AllowEditing = False
        fgSaleRow.Cols("Price").AllowEditing = False
        fgSaleRow.Cols("NetPrice").AllowEditing = False
        ' A Decimal type with the "n2" format shows two decimal places with group separators and
        ' keeps the arithmetic on these cells exact.
        fgSaleRow.Cols("Price").DataType = GetType(Decimal)
        fgSaleRow.Cols("Price").Format = "n2"
        fgSaleRow.Cols("Netprice").DataType = GetType(Decimal)
        fgSaleRow.Cols("NetPrice").Format = "n2"
        fgSaleRow.Cols("AmntExVAT").DataType = GetType(Decimal)
        fgSaleRow.Cols("AmntExVAT").Format = "n2"
        fgSaleRow.Cols("VatAmnt").DataType = GetType(Decimal)
        fgSaleRow.Cols("VatAmnt").Format = "n2"
        fgSaleRow.Cols("Free").DataType = GetType(Boolean)
        fgSaleRow.Styles.Alternate.BackColor = Color.AliceBlue
        ' A ComboList of "..." puts an ellipsis button in the cell, which raises the grid's
        ' CellButtonClick event instead of opening a drop-down list.
        fgSaleRow.Cols("Discount").ComboList = "..."
        fgSaleRow.Cols("CutBrchName").ComboList = "..."
    End Sub
    Private Function GetNewSOInvID() As Long
        Dim cm As New SqlCommand
        ' ISNULL turns an empty table's NULL maximum into 0, so the first invoice ID is 1.
        cm.CommandText = "Select ISNULL(MAX(SOInvID),0) AS MaxID From SOInvHD"
        cm.Connection = PublicVar.Conn
        Dim Ret As Long
        ' ExecuteScalar needs PublicVar.Conn to be open already, because this method never opens
        ' or closes it.
        Ret = CType(cm.ExecuteScalar, Long)
        Ret = Ret + 1
        cm.Dispose()
        cm = Nothing
        Return Ret
    End Function
    Private Function GetNewDocNo(ByVal DocPrefix As String, ByVal DocDate As Date) As String
        Dim strSQL As String
        Dim dt As DataTable
        Dim Ret As String = ""
        strSQL = ""
        Dim Run As Integer
        Dim settlement As String
        Dim StrFilter As String = ""

        StrFilter = "SELECT TOP (1) DocuNo"
        StrFilter = StrFilter & " FROM SOInvHD"
        ' Doubling single quotes keeps the prefix inside the SQL literal, and the trailing %
        ' matches every number that starts with the prefix.
        StrFilter = StrFilter & " WHERE DocuNo LIKE '" & Replace(DocPrefix, "'", "''") & "%'"
        StrFilter = StrFilter & " AND YEAR(DocuDate) =" & DocDate.Year.ToString()
        StrFilter = StrFilter & " AND MONTH(DocuDate) =" & DocDate.Month.ToString()
        StrFilter = StrFilter & " AND BrchID =" & PublicVar.CurBranch
        ' Descending text order puts the highest existing number for this prefix, year, month and
        ' branch first, so TOP (1) returns it.
        StrFilter = StrFilter & " ORDER BY DocuNo DESC"
        dt = PublicVar.GetDataTable(StrFilter, PublicVar.Conn)
        If dt.Rows.Count = 0 Then
            Run = 1
        Else
            ' Val reads the leading digits of the last four characters. For example, "0041" gives
            ' 41 and a run of 42. A non-numeric suffix gives 0, so the run starts again at 1.
            Run = Val(Strings.Right(dt.Rows(0)("DocuNo"), 4)) + 1
        End If
        ' Pads the run to four digits, so 42 becomes "0042". A run above 9999 makes the pad count
        ' negative, and the String constructor then throws.
        settlement = New String("0", 4 - Len(Run.ToString())) + Run.ToString()
        ' The result is a dash, then the year minus 2000 as a number, then the two-digit month,
        ' then the padded run. The prefix is used only in the search.
        Ret = "-" & (DocDate.Year - 2000).ToString & Format(DocDate, "MM") & settlement
        dt.Dispose()
        Return Ret
    End Function
End Class
End Namespace
