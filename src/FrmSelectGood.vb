' Lets the user search goods by code and return one or more picked goods to the caller through
' four public parallel arrays. The caller sets Multi before showing the form, because Load reads
' it to decide whether the check column and OK button appear. A search fills the grid. In single
' mode a double-click returns one row. In multi mode the OK button returns every checked row.
' Either path sets DialogResult to OK before closing.
Namespace POS
Public Class FrmSelectGood
    ''' <summary>
    ''' Parallel arrays: the same index in GoodID, GoodCode, Barcode and Retail describes one chosen
    ''' good.
    ''' </summary>
    Public GoodID() As Long
    Public GoodCode() As String
    Public Barcode() As String
    Public Retail() As Single
    Public Multi As Boolean = False

    Private Sub FrmSelectGood_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        fgDesign.Cols.Count = 5
        fgDesign.Cols.Fixed = 0
        fgDesign.Rows.Count = 1

        fgDesign.Cols(0).Name = "Chk"
        fgDesign.Cols(1).Name = "ID"
        fgDesign.Cols(2).Name = "Code"
        fgDesign.Cols(3).Name = "Barcode"
        fgDesign.Cols(4).Name = "Retail"

        fgDesign(0, "Code") = "Code"
        fgDesign(0, "Barcode") = "Barcode"
        fgDesign(0, "Retail") = "Retail"

        fgDesign.Cols("Chk").DataType = GetType(Boolean)
        ' Check boxes matter only in multi-select mode, so the column is hidden otherwise.
        fgDesign.Cols("Chk").Visible = Multi
        fgDesign.Cols("ID").Visible = False
        fgDesign.Cols("Retail").Format = "n2"

        CmdOK.Visible = Multi
    End Sub

    Private Sub CmdSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearch.Click

        'ค้นหา
        'Design , Code  
        'Displayใน Grid

        If Trim(TxtDesign.Text) = "" Then Exit Sub
        ' The inner joins give one grid row for each unit-and-price combination, so a good with
        ' several units or prices appears more than once.
        Dim SqlStr As String = "Select EMGood.* ,EMGoodMultiUnit.Barcode,EMGoodMultiPrice.GoodPrice1 From EMGood"
        SqlStr &= " INNER JOIN EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID"
        SqlStr &= " INNER JOIN EMGoodMultiPrice ON EMGood.GoodID=EMGoodMultiPrice.GoodID"
        ' Doubling single quotes keeps a typed apostrophe inside the LIKE literal, and the
        ' surrounding % wildcards match the text anywhere in GoodCode.
        SqlStr &= " Where GoodCode Like '%" & Replace(Trim(TxtDesign.Text), "'", "''") & "%'"
        SqlStr &= " Order By GoodCode"

        Dim dt As DataTable = GetDataTable(SqlStr, Conn)

        ' Shrinking to the header row first drops the previous results, then the grid is sized to
        ' header plus one row per result.
        fgDesign.Rows.Count = 1
        fgDesign.Rows.Count = dt.Rows.Count + 1

        For Each dr As DataRow In dt.Rows
            ' Grid row 0 is the header, so data row n goes to grid row n+1.
            fgDesign(dt.Rows.IndexOf(dr) + 1, "Chk") = False
            fgDesign(dt.Rows.IndexOf(dr) + 1, "ID") = dr("GoodID")
            fgDesign(dt.Rows.IndexOf(dr) + 1, "Code") = dr("GoodCode")
            fgDesign(dt.Rows.IndexOf(dr) + 1, "Barcode") = dr("BarCode")
            fgDesign(dt.Rows.IndexOf(dr) + 1, "Retail") = dr("GoodPrice1")
        Next

        fgDesign.AutoSizeCols()
        TxtDesign.Clear()
        dt.Dispose()
    End Sub

    Private Sub fgDesign_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgDesign.DoubleClick
        If fgDesign.Rows.Count < 2 Then Exit Sub

        ' Single selection always returns arrays of exactly one element, replacing any earlier
        ' result.
        ReDim GoodID(0)
        ReDim GoodCode(0)
        ReDim Barcode(0)
        ReDim Retail(0)

        GoodID(0) = fgDesign( _
            sender.row, _
            "ID")
        GoodCode(0) = fgDesign( _
            sender.row, _
            "Code")
        Barcode(0) = fgDesign( _
            sender.row, _
            "Barcode")
        Retail(0) = fgDesign( _
            sender.row, _
            "Retail")

        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub TxtDesign_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtDesign.KeyPress
        ' Pressing Enter (character 13) in the search box runs the same search as the button.
        If e.KeyChar = Chr(13) Then
            CmdSearch_Click(sender, e)
        End If
    End Sub

    Private Sub CmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOK.Click
        If fgDesign.Rows.Count < 2 Then Exit Sub

        If Multi = True Then
            Dim index As Integer = 0
            For i As Integer = 1 To fgDesign.Rows.Count - 1
                If fgDesign.GetCellCheck(i, fgDesign.Cols("Chk").Index) = C1.Win.C1FlexGrid.CheckEnum.Checked Then
                    ' Arrays grow one slot per checked row; for example, with grid rows 2 and 5
                    ' checked, index ends at 2 and each array holds two elements in grid order.
                    ReDim Preserve GoodID(index)
                    ReDim Preserve GoodCode(index)
                    ReDim Preserve Barcode(index)
                    ReDim Preserve Retail(index)
                    GoodID(index) = fgDesign(i, "ID")
                    GoodCode(index) = fgDesign(i, "Code")
                    Barcode(index) = fgDesign(i, "Barcode")
                    Retail(index) = fgDesign(i, "Retail")
                    index += 1
                End If
            Next
            ' GoodID is still Nothing here only if no row was checked, and the form then stays
            ' open with a message.
            If IsNothing(GoodID) Then
                MsgBox("ยังไม่ได้เลือกสินค้า", MsgBoxStyle.Critical)
                Exit Sub
            End If
        Else
            GoodID(0) = fgDesign( _
                sender.row, _
                "ID")
            GoodCode(0) = fgDesign( _
                sender.row, _
                "Code")
            Barcode(0) = fgDesign( _
                sender.row, _
                "Barcode")
            Retail(0) = fgDesign( _
                sender.row, _
                "Retail")
        End If
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
End Namespace
