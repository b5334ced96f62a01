' Shows price-set records from a caller-supplied DataTable in a C1FlexGrid and returns the record
' the user picks. The caller assigns dt_setprice before showing the form; Load lays out the
' columns and fills one grid row per table row, below the caption row. Double-click or Enter
' stores the matching table index in rowindex and closes with OK.
Namespace POS
Public Class FrmSelectSetPrice

    Public dt_setprice As DataTable
    Public rowindex As Integer
    Private Sub fgSetPrice_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgSetPrice.DoubleClick
        If fgSetPrice.Rows.Count < 1 Then
            Exit Sub
        End If
        ' Row 0 is the caption row and -1 means no current row, so neither selects a record.
        If fgSetPrice.Row < 1 Then
            Exit Sub
        End If
        ' Grid row 1 holds table row 0, so for example grid row 3 gives rowindex 2.
        rowindex = fgSetPrice.Row - 1
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub fgSetPrice_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fgSetPrice.KeyPress
        If e.KeyChar = Microsoft.VisualBasic.ChrW(13) Then
            fgSetPrice_DoubleClick(sender, e)
        End If

    End Sub

    Private Sub FrmSelectSetPrice_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The form disposes the table it was given when it closes.
        If dt_setprice IsNot Nothing Then dt_setprice.Dispose()
    End Sub

    Private Sub FrmSelectSetPrice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fgSetPrice.Rows.Count = 1
        fgSetPrice.Cols.Count = 7
        fgSetPrice.Cols(1).Name = "ID"
        fgSetPrice.Cols(2).Name = "DocNo"
        fgSetPrice.Cols(3).Name = "Desc"
        fgSetPrice.Cols(4).Name = "DateStart"
        fgSetPrice.Cols(5).Name = "DateEnd"
        fgSetPrice.Cols(6).Name = "DiscFormula"

        fgSetPrice.Cols("ID").Visible = False
        fgSetPrice.Cols("DocNo").Caption = "รหัสโปร"
        fgSetPrice.Cols("Desc").Caption = "ชื่อโปร"
        fgSetPrice.Cols("DateStart").Caption = "Start"
        fgSetPrice.Cols("DateEnd").Caption = "End"
        fgSetPrice.Cols("DiscFormula").Caption = "Discount"

        If dt_setprice IsNot Nothing Then LoadSetPrice(fgSetPrice, dt_setprice)
    End Sub

    Private Sub LoadSetPrice(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid, ByVal dt As DataTable)
        ' This is the caption row plus one row per table row; an empty table leaves only the
        ' caption row.
        fg.Rows.Count = dt.Rows.Count + 1
        For Each row As DataRow In dt.Rows
            ' IndexOf plus one gives the grid row below the caption row.
            fg(dt.Rows.IndexOf(row) + 1, "ID") = row("SetPriceID")
            fg(dt.Rows.IndexOf(row) + 1, "DocNo") = row("DocuNo")
            fg(dt.Rows.IndexOf(row) + 1, "Desc") = row("Remark1")
            fg(dt.Rows.IndexOf(row) + 1, "DateStart") = Format(row("BeginDate"), "dd/MM/yyyy")
            fg(dt.Rows.IndexOf(row) + 1, "DateEnd") = Format(row("EndDate"), "dd/MM/yyyy")
            fg(dt.Rows.IndexOf(row) + 1, "DiscFormula") = row("GoodDiscFormula")
        Next
        fg.AutoSizeCols()
    End Sub
End Class
End Namespace
