Imports System.Data.SqlClient

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This lays out the sale-line grid with one header row and 35 named columns. Later lines
    ''' address columns by these names.
    ''' </summary>
    Private Sub Setgrid()
        fgSaleRow.Rows.Count = 1
        ' The count must match the names assigned to indexes 0 to 34.
        fgSaleRow.Cols.Count = 35

        fgSaleRow.Clear()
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
        fgSaleRow.Cols(31).Name = "OrigFromPrice"
        fgSaleRow.Cols(32).Name = "OrigProPrice"
        fgSaleRow.Cols(33).Name = "OrigProDiscFormula"
        fgSaleRow.Cols(34).Name = "OrigProDiscAmnt"

        ' Hidden columns still keep their per-row values; only their display is suppressed.
        fgSaleRow.Cols.Item("ID").Visible = False
        fgSaleRow.Cols.Item("UnitID").Visible = False
        fgSaleRow.Cols.Item("DiscAmnt").Visible = False
        fgSaleRow.Cols.Item("AutoDiscBase").Visible = False
        fgSaleRow.Cols.Item("AutoDiscAmnt").Visible = False
        fgSaleRow.Cols.Item("AutoDiscFormula").Visible = False
        fgSaleRow.Cols.Item("Free").Visible = False
        fgSaleRow.Cols.Item("FreeFlag").Visible = False
        fgSaleRow.Cols.Item("Name").Visible = False
        fgSaleRow.Cols.Item("AmntExVAT").Visible = False
        fgSaleRow.Cols.Item("VatAmnt").Visible = False
        fgSaleRow.Cols.Item("PriceBase").Visible = False
        fgSaleRow.Cols.Item("GradeID").Visible = False
        fgSaleRow.Cols.Item("SetPriceID").Visible = False
        fgSaleRow.Cols.Item("DiscLock").Visible = False
        fgSaleRow.Cols.Item("StockFlag").Visible = False
        fgSaleRow.Cols.Item("SeriesID").Visible = False
        fgSaleRow.Cols.Item("DivID").Visible = False
        fgSaleRow.Cols.Item("CutBrchID").Visible = False
        fgSaleRow.Cols.Item("CutInveID").Visible = False
        fgSaleRow.Cols.Item("CutLocaID").Visible = False
        fgSaleRow.Cols.Item("OrigFromPrice").Visible = False
        fgSaleRow.Cols.Item("OrigProPrice").Visible = False
        fgSaleRow.Cols.Item("OrigProDiscFormula").Visible = False
        fgSaleRow.Cols.Item("OrigProDiscAmnt").Visible = False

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

        fgSaleRow.Cols("Item").AllowEditing = False
        fgSaleRow.Cols("Grade").AllowEditing = False
        fgSaleRow.Cols("Barcode").AllowEditing = False
        fgSaleRow.Cols("Code").AllowEditing = False
        fgSaleRow.Cols("Price").AllowEditing = False
        fgSaleRow.Cols("NetPrice").AllowEditing = False
        fgSaleRow.Cols("Price").DataType = GetType(Decimal)
        fgSaleRow.Cols("Price").Format = "n2"
        fgSaleRow.Cols("NetPrice").DataType = GetType(Decimal)
        fgSaleRow.Cols("NetPrice").Format = "n2"
        fgSaleRow.Cols("AmntExVAT").DataType = GetType(Decimal)
        fgSaleRow.Cols("AmntExVAT").Format = "n2"
        fgSaleRow.Cols("VatAmnt").DataType = GetType(Decimal)
        fgSaleRow.Cols("VatAmnt").Format = "n2"
        fgSaleRow.Cols("Free").DataType = GetType(Boolean)
        fgSaleRow.Styles.Alternate.BackColor = System.Drawing.Color.AliceBlue
        ' A ComboList of "..." shows an ellipsis button in the cell instead of a drop-down list.
        fgSaleRow.Cols("Discount").ComboList = "..."
        fgSaleRow.Cols("CutBrchName").ComboList = "..."
    End Sub
    Private Function GetNewSOInvID() As Long
        Dim cmd As New SqlCommand
        ' ISNULL turns an empty table's NULL into 0, so the first invoice gets ID 1.
        cmd.CommandText = "Select ISNULL(MAX(SOInvID),0) AS MaxID From SOInvHD"
        cmd.Connection = Conn

        Dim curID As Long
        ' ExecuteScalar returns Object, which is converted to Long here by late conversion.
        curID = cmd.ExecuteScalar
        curID += 1

        cmd.Dispose()
        cmd = Nothing
        Return curID

    End Function
    Private Function GetNewDocNo(ByVal DocPrefix As String, ByVal DocDate As Date) As String
        Dim curdocnumber As String
        Dim dt As DataTable
        Dim strSQL As String
        Dim seq As Integer
        Dim seqstr As String
        curdocnumber = ""
        'Get Last docnumber
        strSQL = "SELECT TOP (1) DocuNo"
        strSQL = strSQL & " FROM SOInvHD"
        ' Doubling quotes keeps an apostrophe in the prefix inside the literal. The prefix is
        ' still a LIKE pattern, so % or _ in it act as wildcards.
        strSQL = strSQL & " WHERE DocuNo LIKE '" & Replace(DocPrefix, "'", "''") & "%'"
        strSQL = strSQL & " AND YEAR(DocuDate) =" & DocDate.Year.ToString
        strSQL = strSQL & " AND MONTH(DocuDate) =" & DocDate.Month.ToString
        ' The sequence is scoped by year, month and branch, so it restarts at 1 each month in each
        ' branch.
        strSQL = strSQL & " AND BrchID =" & CurBranch
        ' Within one branch and month, the numbers share a fixed-width tail, so descending text
        ' order also puts the highest sequence first.
        strSQL = strSQL & " ORDER BY DocuNo DESC"

        dt = GetDataTable(strSQL, Conn)

        If dt.Rows.Count = 0 Then
            seq = 1
        Else
            ' Val reads the last four characters of the highest number as the sequence. If they
            ' are not numeric, Val returns 0 and the sequence starts again at 1.
            seq = Val(Microsoft.VisualBasic.Right(dt.Rows(0)("DocuNo"), 4)) + 1
        End If

        '' Tambahkan 0 didepan nomor dokumen 
        seqstr = New String("0"c, 4 - Len(seq.ToString)) & seq.ToString

        ' The year minus 2000 gives two digits for years 2000 to 2099, followed by the two-digit
        ' month and the padded sequence. For example, month 3 with sequence 7 ends in "030007".
        curdocnumber = "-" & (DocDate.Year - 2000).ToString & Format(DocDate, "MM") & seqstr

        dt.Dispose()

        Return curdocnumber
    End Function

End Class
End Namespace
