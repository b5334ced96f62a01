' A goods lookup dialog. Load sets up the grid. A search lists the goods whose code contains the
' typed text, with their barcode and first price. Double-clicking a result copies that row into
' the public fields and closes the form with OK. Pressing Enter in the text box runs the same
' search as the button.
Namespace POS
Public Class FrmSelectDesign

    ''' <summary>
    ''' Results handed back to the caller; they are set only when a row is double-clicked.
    ''' </summary>
    Public GoodID As Long, GoodCode As String, Barcode As String, Retail As Single
    Private Sub FrmSelectDesign_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'กำหนดค่าเริ่มต้นให้กับ FlexGrid
        fgDesign.Cols.Count = 5
        fgDesign.Rows.Count = 1
        ' Columns are named so later code can address cells by name; column 0 stays unnamed, and
        ' ID is hidden below.
        fgDesign.Cols(1).Name = "ID"
        fgDesign.Cols(2).Name = "Code"
        fgDesign.Cols(3).Name = "Barcode"
        fgDesign.Cols(4).Name = "Retail"
        fgDesign(0, "Code") = "Code"
        fgDesign(0, "Barcode") = "Barcode"
        fgDesign(0, "Retail") = "Retail"
        fgDesign.Cols("ID").Visible = False

        fgDesign.Cols("Retail").Format = "n2"
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click
        If Trim(TxtDesign.Text) = "" Then Exit Sub

        Dim SQL As String
        ' The inner joins give one row per unit and price pairing, so a good with several of
        ' either appears more than once.
        SQL = "Select EMGood.* ,EMGoodMultiUnit.Barcode,EMGoodMultiPrice.GoodPrice1 From EMGood"
        SQL &= " INNER JOIN EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID"
        SQL &= " INNER JOIN EMGoodMultiPrice ON EMGood.GoodID=EMGoodMultiPrice.GoodID"
        ' Doubling apostrophes keeps a quote in the search text from ending the SQL literal.
        SQL &= " Where GoodCode Like '%" & Replace(Trim(TxtDesign.Text), "'", "''") & "%'"
        SQL &= " Order By GoodCode"

        Dim dt As DataTable = GetDataTable(SQL, Conn)
        ' Row 0 is the header, so 3 matches give 4 rows, and any earlier results are overwritten
        ' or dropped.
        fgDesign.Rows.Count = dt.Rows.Count + 1
        Dim dr As DataRow
        For Each dr In dt.Rows
            ' IndexOf is zero-based, so adding 1 skips the header.
            fgDesign(dt.Rows.IndexOf(dr) + 1, "ID") = dr.Item("GoodID")
            fgDesign(dt.Rows.IndexOf(dr) + 1, "Code") = dr.Item("GoodCode")
            fgDesign(dt.Rows.IndexOf(dr) + 1, "Barcode") = dr.Item("BarCode")
            fgDesign(dt.Rows.IndexOf(dr) + 1, "Retail") = dr.Item("GoodPrice1")
        Next
        fgDesign.AutoSizeCols()
        TxtDesign.Clear()
        dt.Dispose()

    End Sub

    Private Sub fgDesign_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgDesign.DoubleClick
        ' With only the header left there is nothing to pick.
        If fgDesign.Rows.Count < 2 Then Exit Sub
        GoodID = fgDesign(sender.row, "ID")
        GoodCode = fgDesign(sender.row, "Code")
        Barcode = fgDesign(sender.row, "Barcode")
        Retail = fgDesign(sender.row, "Retail")
        ' Setting DialogResult ends ShowDialog with OK, so the caller knows the fields were
        ' filled.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TxtDesign_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDesign.KeyPress
        Select Case e.KeyChar
            ' Chr(13) is Enter.
            Case Chr(13)
                CmdSearch_Click(sender, e)
        End Select
    End Sub

End Class
End Namespace
