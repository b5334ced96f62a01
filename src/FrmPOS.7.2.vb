' Handles editing of sale line rows in the fgSaleRow grid and recalculates each row's net price,
' discount and VAT columns. StartEdit saves the cell's value in ValBeforeEdit so AfterEdit can put
' it back when the input is rejected. AfterEdit then rewrites the dependent columns of that row
' and calls CalUpdate. Mouse handlers reset the timer and open the row context menu. Row deletion
' also ends with CalUpdate, so totals follow every change to the rows.
Imports System.Math
Imports System.Data.SqlClient
Imports Newtonsoft
Imports C1.Win.C1FlexGrid

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reacts only to the Free, Discount and Qty columns, writing the other columns of the same
    ''' row.
    ''' </summary>
    Private Sub fgSaleRow_AfterEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaleRow.AfterEdit
        ' FixDisc and PercDisc start at zero. The un-free branch below uses them without changing
        ' them, so its net price is Price times Qty.
        Dim FixDisc As Single = 0
        Dim PercDisc As Single = 0
        Dim AutoDiscBase As String = ""
        Dim AutoDiscFormula As String = ""
        Dim AutoDiscAmnt As Single = 0
        Dim c As Integer = e.Col


        Select Case c
            Case fgSaleRow.Cols("Free").Index
                If fgSaleRow(e.Row, e.Col) Then 'เป็นสินค้าของแถม

                    ' A free item keeps its base price but is fully discounted. DiscAmnt equals
                    ' PriceBase, so the line adds nothing to net or VAT.
                    sender(e.Row, "NetPrice") = 0
                    sender(e.Row, "Discount") = "100%"
                    sender(e.Row, "DiscAmnt") = sender(e.Row, "PriceBase")
                    sender(e.Row, "AmntExVAT") = 0
                    sender(e.Row, "VatAmnt") = 0
                    sender(e.Row, "FreeFlag") = "Y"

                Else

                    ' Unticking Free restores the price. For example, with Price 50 and Qty 3 the
                    ' net is 150 and DiscAmnt is 0.
                    sender(e.Row, "Price") = sender(e.Row, "PriceBase")

                    'คำนวณ NetPrice  
                    sender(e.Row, "NetPrice") = Round((sender(e.Row, "Price") * sender(e.Row, "Qty")) * (1 - PercDisc) - FixDisc, 2)

                    'คำนวณส่วนลด
                    sender(e.Row, "Discount") = 0
                    sender(e.Row, "DiscAmnt") = Round(sender(e.Row, "Price") * sender(e.Row, "Qty") - sender(e.Row, "NetPrice"), 2)

                    'VAT Calculation
                    sender(e.Row, "AmntExVAT") = Round(sender(e.Row, "NetPrice") * 100 / (100 + SO.VatRate), 2)
                    ' The VAT is backed out of a VAT-inclusive net. With SO.VatRate 7 and a net of
                    ' 150, AmntExVAT is 140.19 and VatAmnt is 9.81.
                    sender(e.Row, "VatAmnt") = Round(sender(e.Row, "NetPrice") - sender(e.Row, "AmntExVAT"), 2)

                    sender(e.Row, "FreeFlag") = "N"

                End If

                ' Toggling Free clears any automatic discount on the row, whichever way it was
                ' set.
                sender(e.Row, "AutoDiscFormula") = ""
                sender(e.Row, "AutoDiscAmnt") = 0

            Case fgSaleRow.Cols("Discount").Index

                ' Text containing "%" is a percentage of Price times Qty. For example, if
                ' PercentToDecimal gives 0.1, a 50 by 3 line gets a discount of 15.
                If Not IsNumeric(sender(e.Row, e.Col)) Then
                    If InStr(sender(e.Row, e.Col), "%") > 0 Then
                        PercDisc = PercentToDecimal(sender(e.Row, e.Col))
                        sender(e.Row, "DiscAmnt") = Round(sender(e.Row, "Price") * sender(e.Row, "Qty") * PercDisc, 2)
                    Else

                        ' An empty cell means no discount. Any other text is rejected, the old
                        ' value is restored, and the sub exits before CalUpdate.
                        If sender(e.Row, e.Col) = "" Then
                            PercDisc = 0
                        Else
                            MsgBox("Not valid value!", MsgBoxStyle.Critical)
                            sender(e.Row, e.Col) = ValBeforeEdit
                            Exit Sub
                        End If

                        sender(e.Row, "DiscAmnt") = Round(PercDisc, 2)
                    End If
                Else

                    ' A typed 0 is shown as an empty cell. Other numbers are written directly as
                    ' DiscAmnt, without multiplying by Qty.
                    If sender(e.Row, e.Col) = "0" Then
                        FixDisc = 0
                        sender(e.Row, e.Col) = ""
                    Else
                        FixDisc = sender(e.Row, e.Col)
                    End If
                    sender(e.Row, "DiscAmnt") = FixDisc
                End If

            Case fgSaleRow.Cols("Qty").Index
                ' Bad input is replaced by ValBeforeEdit. Processing then continues, so the
                ' discounts are recomputed with the restored quantity.
                If Not IsNumeric(sender(e.Row, e.Col)) Then
                    MsgBox("ค่าที่ใส่ไม่ใช่ตัวเลข", MsgBoxStyle.Critical)
                    sender(e.Row, e.Col) = ValBeforeEdit
                End If

                AutoDiscBase = sender(e.Row, "AutoDiscBase")
                If InStr(AutoDiscBase, "%") > 0 Then
                    'คำนวณส่วนลด Auto 
                    sender(e.Row, "AutoDiscAmnt") = Round(sender(e.Row, "Price") * sender(e.Row, "Qty") * PercentToDecimal(AutoDiscBase), 2)
                    sender(e.Row, "AutoDiscFormula") = AutoDiscBase
                Else
                    'คำนาณตามจำนวนที่ Free Goods จาก Promotion 
                    sender(e.Row, "AutoDiscAmnt") = Round(CSng(IIf(AutoDiscBase = "", 0, AutoDiscBase)) * CSng(sender(e.Row, "Qty")), 2)
                    sender(e.Row, "AutoDiscFormula") = Round(CSng(IIf(AutoDiscBase = "", 0, AutoDiscBase)) * sender(e.Row, "Qty"), 2).ToString
                End If


                'คำนวณส่วนลด 
                'กรณีที่เท่ากับค่า Auto Disc 
                If AutoDiscBase <> "" Then
                    ' A non-empty automatic base overrides any manually entered discount on a
                    ' quantity change.
                    sender(e.Row, "DiscAmnt") = sender(e.Row, "AutoDiscAmnt")
                    sender(e.Row, "Discount") = sender(e.Row, "AutoDiscFormula")
                    'กรณีที่ไม่เท่ากับค่า Auto Disc 
                Else

                    ' Otherwise the manual discount is re-applied to the new quantity. On this
                    ' path a fixed value counts per unit and is multiplied by Qty.
                    If InStr(sender(e.Row, "Discount"), "%") > 0 Then
                        PercDisc = PercentToDecimal(sender(e.Row, "Discount"))
                        sender(e.Row, "DiscAmnt") = Round(sender(e.Row, "Price") * sender(e.Row, "Qty") * PercDisc, 2)
                    Else
                        If sender(e.Row, "Discount") = "" Then
                            PercDisc = 0
                        Else
                            FixDisc = CSng(sender(e.Row, "Discount"))
                            sender(e.Row, "DiscAmnt") = FixDisc * sender(e.Row, "Qty")
                        End If
                    End If

                End If

        End Select

        ' Runs after every AfterEdit that passes validation, including edits to columns not
        ' matched above.
        sender.AutoSizeCols()
        Call CalUpdate()
    End Sub


    Private Sub fgSaleRow_MouseMove(sender As Object, e As MouseEventArgs) Handles fgSaleRow.MouseMove
        ' Any mouse movement over the grid restarts the timer.
        Call ResetTimer()
    End Sub

    Private Sub fgSaleRow_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles fgSaleRow.MouseUp
        ' With fewer than two rows there is nothing beyond the first row, so no menu is offered.
        If fgSaleRow.Rows.Count < 2 Then Exit Sub

        If e.Button = Windows.Forms.MouseButtons.Right Then
            MnuRCfgSale.Show(fgSaleRow, New System.Drawing.Point(e.X, e.Y))
        End If

    End Sub


    Private Sub fgSaleRow_StartEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgSaleRow.StartEdit
        If fgSaleRow.Cols(e.Col).AllowEditing = False Then Exit Sub

        Dim c As Integer = e.Col
        Select Case c
            Case fgSaleRow.Cols("Free").Index
                Exit Sub
            Case fgSaleRow.Cols("Discount").Index
                ' Stores the value before editing, which AfterEdit restores when the new Discount
                ' or Qty is invalid.
                ValBeforeEdit = fgSaleRow(e.Row, e.Col)
            Case fgSaleRow.Cols("Qty").Index
                ValBeforeEdit = fgSaleRow(e.Row, e.Col)
        End Select

    End Sub

    Private Sub CmdDelRow_Click(sender As System.Object, e As System.EventArgs)
        Dim ItemNo As Integer
        If fgSaleRow.Rows.Count < 2 Then
            MsgBox("No item to delete", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' Val turns non-numeric input into 0, so a cancelled or bad entry exits like an explicit
        ' 0. This also keeps row 0 from being removed.
        ItemNo = Val(InputBox("Enter item no.", "", "0"))
        If ItemNo = 0 Then Exit Sub
        If ItemNo < 0 OrElse ItemNo >= fgSaleRow.Rows.Count Then Exit Sub
        fgSaleRow.RemoveItem(ItemNo)
        ' Recomputes totals after the row is gone.
        Call CalUpdate()
    End Sub
End Class
End Namespace
