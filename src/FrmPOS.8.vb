' Event handlers for the sale grid on the point-of-sale form. Editing the Free, Discount or Qty
' cell of a row recalculates that row's discount columns, then CalUpdate runs. StartEdit stores
' the cell's old value in ValBeforeEdit, and AfterEdit uses it to restore bad input and to rescale
' money discounts when the quantity changes. Saving adds up quantities per product ID, checks
' stock unless negative stock is allowed, calls SaveSale("cash"), clears the screen and reloads
' the branch sales grid. The remaining handlers reset the timer on mouse movement, show context
' menus, open detail dialogs, and check whether an on-top code has already been used.
Option Strict Off
Option Explicit On
Imports Newtonsoft.Json.Linq
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Drawing2D

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after a cell edit is committed and works out the discount by which column was edited. A
    ''' rejected value is put back from ValBeforeEdit and the sub exits before CalUpdate, so totals
    ''' are only recomputed for accepted edits.
    ''' </summary>
    Private Sub fgSaleRow_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaleRow.AfterEdit
        Dim lDiscAmnt As Single = 0, dAmnt As Single = 0
        Dim sProDisc As String = "", sDisc As String
        Dim sOrigForm As String, sLastDisc As Single, mlDiscAmnt As Single

        Select Case e.Col
            Case fgSaleRow.Cols("Free").Index
                ' A ticked Free box discounts the whole line. For example, Price 50 and Qty 2 give
                ' DiscAmnt 100 and NetPrice 0. Unticking restores Price from PriceBase and clears
                ' the discount.
                If fgSaleRow.Item(e.Row, e.Col) Then
                    sender(e.Row, "NetPrice") = 0
                    sender(e.Row, "Discount") = "100%"
                    sender(e.Row, "DiscAmnt") = CSng(sender(e.Row, "Price")) * CSng(sender(e.Row, "Qty"))
                    sender(e.Row, "AmntExVAT") = 0
                    sender(e.Row, "VatAmnt") = 0
                    sender(e.Row, "FreeFlag") = "Y"
                Else
                    sender(e.Row, "Price") = sender(e.Row, "PriceBase")
                    sender(e.Row, "Discount") = ""
                    sender(e.Row, "DiscAmnt") = 0
                    sender(e.Row, "FreeFlag") = "N"
                End If
                ' Both branches clear the automatic discount, so after Free is toggled the row no
                ' longer carries an auto-discount.
                sender(e.Row, "AutoDiscFormula") = ""
                sender(e.Row, "AutoDiscAmnt") = 0
            Case fgSaleRow.Cols("Discount").Index
                ' The entered text is trimmed, and a Nothing cell counts as empty.
                sDisc = If(sender.Item(e.Row, e.Col) IsNot Nothing, sender.Item(e.Row, e.Col).ToString().Trim, "")
                dAmnt = CSng(sender.Item(e.Row, "Price")) * CSng(sender.Item(e.Row, "Qty"))
                '1. ดูว่า discount ที่ user แก้ไขใส่ค่าเป็น % หรือ ตัวเงิน
                If Not IsNumeric(sDisc) Then
                    ' Text containing "%" is a percentage of the line gross (Price × Qty). The
                    ' rounded result goes only into DiscAmnt, and the cell keeps the percent text.
                    ' If PercentToDecimal returned 0.1, a 60 line would get 6.
                    If InStr(sDisc, "%") > 0 Then
                        'ส่วนลดเปอร์เซ็น คิดเป็นเงิน (คือจะไม่พิมพ์เลขคำนวณลงใน Discount)
                        mlDiscAmnt = PercentToDecimal(sDisc)
                        sender(e.Row, "DiscAmnt") = CSng(Math.Round(dAmnt * mlDiscAmnt, 2))
                    Else
                        If sDisc = "" Then
                            sender(e.Row, "DiscAmnt") = 0
                        Else
                            ' Any other non-numeric text is rejected.
                            MsgBox("Not valid value!", MsgBoxStyle.Critical)
                            sender(e.Row, e.Col) = ValBeforeEdit
                            Exit Sub
                        End If
                    End If

                Else
                    ' A plain number is a money discount for the whole line, not per unit. Zero
                    ' empties the Discount cell and sets DiscAmnt to 0.
                    If Val(sDisc) = 0 Then
                        lDiscAmnt = 0
                        sender(e.Row, e.Col) = ""
                    Else
                        lDiscAmnt = Val(sDisc)
                    End If

                    sender(e.Row, "DiscAmnt") = CSng(Math.Round(lDiscAmnt, 2))  'เงิน
                End If

            ' Qty must be numeric and greater than 0. The GoTo sends a non-positive number down
            ' the same rejection path as non-numeric text.
            Case fgSaleRow.Cols("Qty").Index
                If IsNumeric(sender.Item(e.Row, e.Col)) Then
                    If Val(sender.Item(e.Row, e.Col)) > 0 Then
                    Else
                        GoTo NotValidQty
                    End If
                Else
NotValidQty:
                    MsgBox("ค่าที่ใส่ไม่ใช่ตัวเลข หรือต้องมากกว่า 0", MsgBoxStyle.Critical)
                    sender(e.Row, e.Col) = ValBeforeEdit
                    Exit Sub
                End If

                Dim lQty As Single = sender.Item(e.Row, "Qty") 'หด.ใหม่
                ' The old quantity falls back to 1 when ValBeforeEdit is not a positive number.
                ' This keeps the per-unit division further down from dividing by zero.
                Dim lQtyOld As Single = If(IsNumeric(ValBeforeEdit) AndAlso CSng(ValBeforeEdit) > 0, CSng(ValBeforeEdit), 1) 'หด.เก่า

                Dim sPrice As Single = sender.Item(e.Row, "Price")
                sProDisc = If(sender.Item(e.Row, "FromPrice") IsNot Nothing, sender.Item(e.Row, "FromPrice").ToString, "")
                ' Campaign-priced rows are rebuilt from the original promotion formula. A percent
                ' formula is reapplied to the new gross. Otherwise OrigProDiscAmnt is treated as a
                ' per-unit amount, so 5 with a new Qty of 3 gives 15, and a zero result leaves
                ' Discount empty.
                If sProDisc = "Camp" Then
                    sOrigForm = If(sender.Item(e.Row, "OrigProDiscFormula") IsNot Nothing, sender.Item(e.Row, "OrigProDiscFormula").ToString.Trim, "")
                    sLastDisc = Val(sender.Item(e.Row, "OrigProDiscAmnt"))
                    If InStr(sOrigForm, "%") > 0 Then
                        mlDiscAmnt = PercentToDecimal(sOrigForm)
                        sender(e.Row, "DiscAmnt") = CSng(Math.Round(sPrice * lQty * mlDiscAmnt, 2))
                        sender(e.Row, "Discount") = sOrigForm
                    Else
                        sLastDisc = Math.Round(sLastDisc * lQty, 2)
                        sender(e.Row, "DiscAmnt") = sLastDisc   'เงิน
                        sender(e.Row, "Discount") = IIf(sLastDisc > 0, sLastDisc.ToString, "")    'ถ้าออกศูนย์ ให้เป็นค่าว่าง
                    End If
                Else
                    'ส่วนลดรูปแบบต่างๆ
                    sDisc = If(sender.Item(e.Row, "AutoDiscBase") IsNot Nothing, sender.Item(e.Row, "AutoDiscBase").ToString.Trim, "")
                    ' The auto-discount base is used only when it is non-empty and the sale is not
                    ' both on-top (OnTopID not 0) and FullPrice.
                    If sDisc <> "" AndAlso (SO.OnTopID <> 0 AndAlso SO.FullPrice) = False Then
                        If InStr(sDisc, "%") > 0 Then
                            'ส่วนลดเปอร์เซ็น
                            sender(e.Row, "AutoDiscAmnt") = CSng(Math.Round(sPrice * lQty * PercentToDecimal(sDisc), 2))
                            sender(e.Row, "AutoDiscFormula") = sDisc
                        Else
                            'ส่วนลดตัวเงิน
                            lDiscAmnt = Val(sDisc)
                            ' A money auto-discount is per unit, so it is multiplied by the new
                            ' quantity. The formula text is then set to the resulting amount.
                            sender(e.Row, "AutoDiscAmnt") = CSng(Math.Round(lDiscAmnt * lQty, 2))   'เงิน
                            sender(e.Row, "AutoDiscFormula") = sender(e.Row, "AutoDiscAmnt").ToString
                        End If
                        ' The auto-discount values are copied into the visible Discount and
                        ' DiscAmnt columns.
                        sender(e.Row, "DiscAmnt") = sender(e.Row, "AutoDiscAmnt")
                        sender(e.Row, "Discount") = sender(e.Row, "AutoDiscFormula")
                    Else 'ส่วนลดรายการ
                        'กรณีแก้ Qty ผ่าน FlexGrid
                        sDisc = If(sender.Item(e.Row, "Discount") IsNot Nothing, sender.Item(e.Row, "Discount").ToString.Trim, "")
                        If InStr(sDisc, "%") > 0 Then
                            'ส่วนลดเปอร์เซ็น คิดเป็นเงิน (คือจะไม่พิมพ์เลขคำนวณลงใน Discount)
                            mlDiscAmnt = PercentToDecimal(sDisc)
                            sender(e.Row, "DiscAmnt") = CSng(Math.Round(sPrice * lQty * mlDiscAmnt, 2))
                        Else
                            'ส่วนลดตัวเงิน
                            If sDisc = "" Then
                                sender(e.Row, "DiscAmnt") = 0
                            Else
                                ' A money line discount is first turned into a per-unit amount
                                ' using the old quantity, then scaled to the new one. For example,
                                ' 30 at old Qty 3 is 10 per unit, so new Qty 5 gives 50.
                                lDiscAmnt = CSng(Val(sDisc)) / lQtyOld  'แปลง lDiscAmnt เทียบเป็น 1 Unit
                                sLastDisc = Math.Round(lDiscAmnt * lQty, 2)  'คูณกลับตามจำนวน Qty หลัง Edit
                                sender(e.Row, "Discount") = sLastDisc.ToString   'เงิน
                                sender(e.Row, "DiscAmnt") = sLastDisc
                            End If
                        End If
                    End If

                End If
        End Select

        ' Reached only when no edit was rejected. The columns are resized to fit the new values,
        ' and then the totals are recalculated.
        sender.AutoSizeCols()

        Call CalUpdate()

    End Sub

    Private Sub fgSaleRow_MouseMove(sender As Object, e As MouseEventArgs) Handles fgSaleRow.MouseMove 'Update:28.08.2011
        ' Any mouse movement over the grid restarts the form's timer.
        Call ResetTimer()
    End Sub

    Private Sub fgSaleRow_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgSaleRow.MouseUp
        ' Row 0 is the header, so fewer than 2 rows means the bill has no items and no menu is
        ' shown.
        If fgSaleRow.Rows.Count < 2 Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Right Then
            MnuRCfgSale.Show(fgSaleRow, New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub fgSaleRow_StartEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaleRow.StartEdit
        ' The old value is recorded only for editable Discount and Qty cells. For the Free column
        ' ValBeforeEdit is left unchanged, which is fine because the Free branch of AfterEdit
        ' never reads it.
        If fgSaleRow.Cols(e.Col).AllowEditing Then
            Select Case e.Col
                Case fgSaleRow.Cols("Free").Index
                Case fgSaleRow.Cols("Discount").Index
                    ValBeforeEdit = fgSaleRow.Item(e.Row, e.Col)
                Case fgSaleRow.Cols("Qty").Index
                    ValBeforeEdit = fgSaleRow.Item(e.Row, e.Col)
            End Select
        End If
    End Sub

    Private Sub CmdDelRow_Click(sender As Object, e As EventArgs) Handles CmdDelRow.Click
        If fgSaleRow.Rows.Count < 2 Then
            MsgBox("No item to delete", MsgBoxStyle.Critical)
            Exit Sub
        End If
        Dim nRow As Integer

        ' The item number entered is the grid row index. Val turns cancelled or non-numeric input
        ' into 0, which exits, and numbers outside 1 to the last row are ignored.
        nRow = Val(InputBox("Enter item no.", "", "0"))
        If nRow = 0 Then
            Exit Sub
        End If
        If nRow < 0 OrElse nRow >= fgSaleRow.Rows.Count Then
            Exit Sub
        End If
        fgSaleRow.RemoveItem(nRow)
        Call CalUpdate()
    End Sub

    Private Sub CmdSave_Click(sender As Object, e As EventArgs) Handles CmdSave.Click
        If fgSaleRow.Rows.Count < 2 Then
            Exit Sub
        End If
        ' The three arrays start with one placeholder at index 0. Real products are appended from
        ' index 1, which is why the stock check loop starts at 1.
        Dim mProductID(0) As Long, mCode(0) As String, mQty(0) As Single, bFound As Boolean, lQty As Single
        Dim r As Integer, k As Integer
        ' Rows with the same product ID are merged and their quantities summed, so stock is
        ' checked once per product against the total sold on this bill.
        For r = 1 To fgSaleRow.Rows.Count - 1
            bFound = False
            For k = 0 To mProductID.GetUpperBound(0)
                If mProductID(k) = Val(fgSaleRow.Item(r, "ID")) Then
                    mQty(k) += CSng(fgSaleRow.Item(r, "Qty"))
                    bFound = True
                    Exit For
                End If
            Next
            If Not bFound Then
                ReDim Preserve mProductID(mProductID.GetUpperBound(0) + 1)
                ReDim Preserve mCode(mCode.GetUpperBound(0) + 1)
                ReDim Preserve mQty(mQty.GetUpperBound(0) + 1)
                mProductID(mProductID.GetUpperBound(0)) = Val(fgSaleRow.Item(r, "ID"))
                mCode(mCode.GetUpperBound(0)) = fgSaleRow.Item(r, "Code")
                mQty(mQty.GetUpperBound(0)) = fgSaleRow.Item(r, "Qty")
            End If
        Next

        ' Unless selling into negative stock is allowed, each product is checked with
        ' HasStockRemain for the POS inventory and the sale date. The first product that fails
        ' shows its code and stops the save.
        If Not POSOpt.MinusCanSale Then
            For k = 1 To mProductID.GetUpperBound(0)
                If Not HasStockRemain(mProductID(k), mQty(k), POSOpt.InveID, DTSaleDate.Value) Then
                    MsgBox("ไม่สามารถทำรายการติดลบได้!" & vbNewLine & mCode(k), vbCritical)
                    Exit Sub
                End If
            Next
        End If

        ' A non-zero return from SaveSale stops here, so the bill stays on screen and nothing is
        ' cleared.
        If SaveSale("cash") <> 0 Then Exit Sub
        Call ClearScreen()
        ' After a successful save the screen is cleared and the branch sales grid is reloaded.
        Call ShowBrchSale(ServerTime, fgBranchSale)
        MsgBox("Success", MsgBoxStyle.Information)

    End Sub


    Private Sub CmdExit_Click(sender As Object, e As EventArgs) Handles CmdExit.Click
        Call Me.Close()
    End Sub

    Private Sub fgBranchSale_DoubleClick(sender As Object, e As EventArgs) Handles fgBranchSale.DoubleClick

    End Sub

    Private Sub fgBranchSale_MouseMove(sender As Object, e As MouseEventArgs) Handles fgBranchSale.MouseMove
        Call ResetTimer()
    End Sub

    Private Sub fgBranchSale_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgBranchSale.MouseUp
        ' Same header rule as the sale grid: the menu appears only when data rows exist.
        If sender.Rows.Count < 2 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MnuRCInfo.Show(CType(sender, System.Windows.Forms.Control), New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub RefreshMenuItem1_Click(sender As Object, e As EventArgs) Handles RefreshMenuItem1.Click
        Call RefreshInfo()
    End Sub

    Private Sub CmdCancel_Click(sender As Object, e As EventArgs) Handles CmdCancel.Click
        ' The confirmation defaults to No. Answering Yes discards all scanned items on this bill.
        If MsgBox("ต้องการลบข้อมูลการยิงของบิลนี้?", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2) = vbNo Then Exit Sub
        Call ClearScreen()
    End Sub
    Private Sub fgNewsFeed_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgNewsFeed.DoubleClick
        Dim frm As New FrmNewsDetail
        frm.StartPosition = FormStartPosition.CenterScreen
        ' The news ID is taken from column 3 of the currently selected row.
        frm.NewsID = sender(sender.row, 3)
        frm.ShowDialog()
    End Sub

    Private Sub fgNewsFeed_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgNewsFeed.MouseMove
        ResetTimer()
    End Sub

    Private Sub fgNewsFeed_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles fgNewsFeed.MouseUp
        If sender.Rows.Count < 2 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MnuRCInfo.Show(sender, New Point(e.X, e.Y))
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when a type-107 invoice already uses this on-top ID and code, and the
    ''' first matching row's LimitUse is true. The code is trimmed, and single quotes are doubled so
    ''' it fits inside the SQL string literal.
    ''' </summary>
    Function ChkDupOnTopCode(ByVal OnTopID As Long, ByVal OnTopChk As String) As Boolean
        Dim Rst As DataTable
        Dim Qstr As String
        Dim Retval As Boolean = False
        Qstr = "SELECT EMOnTop.LimitUse,SOInvHD.* FROM SOInvHD" & _
               " INNER JOIN EMOnTop ON SOInvHD.OnTopID=EMOnTop.OnTopID" & _
               " Where SOInvHD.OnTopID=" & OnTopID & _
               " AND SOInvHD.OnTopCode='" & OnTopChk.Trim.Replace("'", "''") & "'" & _
               " AND SOInvHD.Docutype=107"
        Rst = GetDataTable(Qstr, Conn)
        If Rst.Rows.Count > 0 Then
            If Rst.Rows(0).Item("LimitUse") Then
                Retval = True
            Else
                Retval = False
            End If
        Else
            Retval = False
        End If
        ' The query result is disposed before returning, whichever branch set the result.
        Rst.Dispose()
        Return Retval
    End Function


    Private Sub fgCurPromotion_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgCurPromotion.DoubleClick
        If fgCurPromotion.Rows.Count < 2 Then Exit Sub
        Dim frm As New FrmProDetail
        ' Opens the promotion detail for the DocuID of the selected row, but only when the grid
        ' has data rows below the header.
        frm.setpriceid = fgCurPromotion.Item(fgCurPromotion.Row, "DocuID")
        frm.ShowDialog()
    End Sub
End Class
End Namespace
