Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the current sale and returns -1 when the payment dialog is cancelled. Otherwise it
    ''' writes the header, payment, point, line and stock rows in one transaction. It then assigns
    ''' shelves, sets the ship status, links a coupon and prints. No Return is reached on that path,
    ''' so the caller receives the Integer default of 0.
    ''' </summary>
    Private Function SaveSale(ByVal saleType As String) As Integer
        Dim Cmd As New SqlClient.SqlCommand
        Dim DocNo As String
        Dim i As Integer
        Dim DS As New DataSet

        Dim MultiPayment As Boolean = False
        Dim sInv As String
        Dim SaleDate As Date
        Dim sSQL,sPayNote As String
        Dim point As Long
        Dim POSSlipPrint As FrmPOSPaidNew
        Dim POSSlipPrintEDC As FrmPOSPaidEDC

        'keep  image
        Dim img() As Byte
        Dim mstream As IO.MemoryStream

        Dim SOInvID As Integer
        Dim DA_Shelf As SqlClient.SqlDataAdapter
        Dim Dtb_Shelf As DataTable
        Dim shelf As Shelf
        Dim dr As DataRow
        Dim drf() As DataRow
        Dim dtb_SO As DataTable
        Dim arr() As String
        Dim amtQty, amt As Decimal
        Dim i2 As Integer
        ' In self-cashier mode the customer pays through a dialog before anything is numbered or
        ' written. Cancelling either dialog returns -1 with no database work done.
        If POSOpt.SelfCashier Then
            ' Only a "cash" sale carries the on-top rounding into its dialog. Every other sale
            ' type uses the EDC dialog with both rounding values forced to 0.
            If saleType = "cash" Then
                POSSlipPrint = New FrmPOSPaidNew()
                ' The Using block disposes the dialog at End Using, and also when Return -1 leaves
                ' from inside it.
                Using POSSlipPrint
                POSSlipPrint.NetAmnt = SO.NetBill
                POSSlipPrint.OnTopRound = POSOpt.OnTopRound
                POSSlipPrint.RoundAmnt = SO.RoundingAmnt
                POSSlipPrint.StartPosition = FormStartPosition.CenterScreen
                POSSlipPrint.ShowDialog()
                If POSSlipPrint.DialogResult = Windows.Forms.DialogResult.OK Then
                    'เก็บค่าลง SO
                    SO.CashAmnt = POSSlipPrint.CashRecv
                    SO.ChangeAmnt = POSSlipPrint.CashChange
                    SO.CreditCardAmnt = POSSlipPrint.CardRecv
                    SO.CouponAmnt = POSSlipPrint.CouponRecv
                    SO.PaymentID = POSSlipPrint.PaymentID
                    SO.PaymentRefNo = POSSlipPrint.PaymentRefNo
                    SO.PaymentAmnt = POSSlipPrint.PaymentAmnt
                    SO.PaymentText = POSSlipPrint.PaymentText
                    SO.PaymentisPoint = POSSlipPrint.PaymentisPoint
                    SO.PointBalanceYesterday = POSSlipPrint.PointBalance
                    If POSSlipPrint.MemID > 0 Then SO.MemberID = POSSlipPrint.MemID
                Else
                    Return -1
                End If
                End Using
            Else
                POSSlipPrintEDC = New FrmPOSPaidEDC()
                Using POSSlipPrintEDC
                POSSlipPrintEDC.NetAmnt = SO.NetBill
                POSSlipPrintEDC.OnTopRound = 0
                POSSlipPrintEDC.RoundAmnt = 0
                POSSlipPrintEDC.StartPosition = FormStartPosition.CenterScreen
                POSSlipPrintEDC.ShowDialog()
                If POSSlipPrintEDC.DialogResult = Windows.Forms.DialogResult.OK Then
                    'เก็บค่าลง SO
                    SO.CashAmnt = POSSlipPrintEDC.CashRecv
                    SO.ChangeAmnt = POSSlipPrintEDC.CashChange
                    SO.CreditCardAmnt = POSSlipPrintEDC.CardRecv
                    SO.CouponAmnt = POSSlipPrintEDC.CouponRecv
                    SO.PaymentID = POSSlipPrintEDC.PaymentID
                    SO.PaymentRefNo = POSSlipPrintEDC.PaymentRefNo
                    SO.PaymentAmnt = POSSlipPrintEDC.PaymentAmnt
                    SO.PaymentText = POSSlipPrintEDC.PaymentText
                    SO.PaymentisPoint = POSSlipPrintEDC.PaymentisPoint
                    SO.PointBalanceYesterday = POSSlipPrintEDC.PointBalance
                    If POSSlipPrintEDC.MemID > 0 Then SO.MemberID = POSSlipPrintEDC.MemID
                Else
                    Return -1
                End If
                End Using
            End If
        Else
            ' Without self-cashier only slot 0 of the payment arrays is set, as payment ID 1. Any
            ' other slots keep what SO already held.
            SO.PaymentID(0) = 1
            ' The cash line is the amount due, after the rounding, as the bill's NetAmnt.
            SO.PaymentAmnt(0) = SO.NetBill - SO.RoundingAmnt
            SO.PaymentRefNo(0) = ""
        End If

        'BillNo
        SOInvID = GetNewSOInvID()
        DocNo = GetNewDocNo("BL", Me.DTSaleDate.Value)
        ' sInv is built from the number before the "BL" prefix is added. For example, number X12
        ' at branch "BK-01" gives sInv "INVX12/BK01" and DocNo "BLX12".
        sInv = "INV" & DocNo & "/" & PublicVar.CurBranchShort.Replace("-", "")
        DocNo = "BL" & DocNo
        SaleDate = DTSaleDate.Value

        ' The bill discount is read back from the label text, so that text must parse as a number
        ' or CSng throws.
        SO.BillDiscAmnt = CSng(LblBillDiscAmnt.Text)
        ' Rounding is kept only for cash sales. For any other type it becomes 0, so each later
        ' NetBill - RoundingAmnt equals NetBill.
        SO.RoundingAmnt = IIf(saleType = "cash", SO.RoundingAmnt, 0)
        With SO
            'Insert to SOInvHD
            sSQL = "INSERT INTO SOInvHD (SOInvID,CustID,MemberID,ARID,BrchID,EmpID,VATGroupID,ExchRate,PostID"
            sSQL += ",DocuDate,DocuNo,VATType,VATRate,GoodType,CreditDays,PrintTime,CreditEndDate,SumIncludeAmnt,SumExcludeAmnt"
            sSQL += ",SumGoodAmnt,BaseDiscAmnt,BillDiscFormula,BillDiscAmnt,BillAftrDiscAmnt,AdvnAmnt,AftrAdvnAmnt,TotaExcludeAmnt,TotaBaseAmnt"
            sSQL += ",VATAmnt,NetAmnt,NetAmntTxt,RoundingAmnt,CashAmnt,ChangeAmnt,CreditCardAmnt,CouponAmnt,CommisAmnt,DocuStatus,PostGL,DueDate,DocuType,InvNo,InvDate,DocuFlag,MultiCurrency"
            sSQL += ",RemaAmnt,BillAmnt,InvoiceType,StockEffc,LastInvAmnt,CurrentInvAmnt,Sign,ResvAmnt1,ResvAmnt2,ResvAmnt3,ResvAmnt4"
            sSQL += ",CutAdvnFlag,CreditStartDate,TempRecpAmnt,ReplaceFlag,LastRevExchRate,CustName,SaleType,RefeFlag,AdvnGainLost"
            sSQL += ",SumBaseAdvance,CKCreditTerm,RefeAdvnFlag,ClearAdvnFlag,RevFlag,ComName,OnTopID,OnTopCode,Savetime,POSVersion"
            sSQL += ",BillTAXID,BillBrchTxt,ContactName,BillAddr1,BillAddr2,District,Amphur,Province,PostCode,Tel,Fax,Email,BillRemark"
            sSQL += ",ShipName,ShipAddr,ShipDistrict,ShipAmphur,ShipProvince,ShipPostalCode,ShipTel,ShipEmail,ShipRemark,ShipStatusID"
            sSQL += ",BrchOnlineID,PaymentSlip,OrderNoRef"
            sSQL += ",CalPoint"
            sSQL += ") VALUES("
            sSQL &= SOInvID
            sSQL += "," & .CustID
            sSQL += "," & .MemberID
            sSQL += "," & .CustID
            sSQL += "," & .BrchID
            sSQL += ",NULL"
            sSQL += "," & .VatGroupID
            sSQL += ",1"
            sSQL += ",NULL"
            ' Dates are written as month/day/year text with no zero padding. The server must read
            ' them month first for DocuDate and the other date columns to be right.
            sSQL += ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"
            sSQL += ",'" & DocNo & "'"
            sSQL += "," & .VATType
            sSQL += "," & .VatRate
            sSQL += ",1"
            sSQL += ",0" 'CreditDays
            sSQL += ",0"
            sSQL += ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"

            sSQL += "," & .Netsale 'SumIncludeAmnt
            sSQL += ",0" 'SumExcludeAmnt
            sSQL += "," & .Netsale + CSng(0)  'SumGoodAmnt
            ' The discount includes VAT, so multiplying by 100/(100+VatRate) gives its pre-VAT
            ' base. For example, 53.5 at 7% gives 50.00.
            sSQL += "," & System.Math.Round(.BillDiscAmnt * 100 / (100 + .VatRate), 2)
            ' Free-text values go in as parameters, while numbers are concatenated straight into
            ' the SQL.
            SetTextParam(Cmd, "@BillDiscFormula", .BillDiscFormula)
            sSQL += ",@BillDiscFormula"
            sSQL += "," & .BillDiscAmnt
            ' The amount due after rounding, with VAT taken out. For example, NetBill 1070,
            ' rounding 0 and VAT 7 give 1000.00. The next value for TotaExcludeAmnt is the same
            ' figure.
            sSQL += "," & System.Math.Round((.NetBill - .RoundingAmnt) * 100 / (100 + .VatRate), 2)
            sSQL += ",0" 'AdvnAmnt
            sSQL += "," & System.Math.Round(((.NetBill - .RoundingAmnt) * 100 / (100 + .VatRate) - CDbl(0)), 2)

            sSQL += ",0"
            sSQL += "," & .AmntExVat()
            sSQL += "," & System.Math.Round(.VatAmount, 2)
            ' Arithmetic binds tighter than &, so the subtraction happens before concatenation.
            ' NetBill 100.25 with rounding 0.25 appends ",100".
            sSQL += "," & .NetBill - .RoundingAmnt
            sSQL += ",''"
            sSQL += "," & .RoundingAmnt
            sSQL += "," & .CashAmnt
            sSQL += "," & .ChangeAmnt
            sSQL += "," & .CreditCardAmnt
            sSQL += "," & .CouponAmnt
            sSQL += ",0" 'Com Amnt
            sSQL += ",'N'"
            sSQL += ",'N'"
            sSQL += ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"
            sSQL += ",107"
            sSQL += ",'" & sInv & "'"
            sSQL += ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"
            sSQL += ",'N'"
            sSQL += ",'N'"

            sSQL += "," & .NetBill - .RoundingAmnt 'Remamnt
            sSQL += ",0" 'billamnt
            sSQL += ",'I'"
            sSQL += ",'Y'"
            sSQL += ",0" 'Last Inv
            sSQL += ",0" 'Current Inv
            sSQL += ",1" 'Sign 
            sSQL += "," & .AmntExVat()
            sSQL += ",0"
            sSQL += ",0"
            sSQL += ",0"
            sSQL += ",'N'"

            sSQL += ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'"
            sSQL += ",0"
            sSQL += ",'N'"
            sSQL += ",1"
            SetTextParam(Cmd, "@CustName", .CustName)
            sSQL += ",@CustName"
            sSQL += ",1" 'ชนิดการขาย
            sSQL += ",'N'"
            sSQL += ",0"
            sSQL += ",0"
            sSQL += ",'Y'"
            sSQL += ",'N'"
            sSQL += ",'N'"
            sSQL += ",'N'"
            sSQL += ",'" & PublicVar.GetComputerName() & "'"
            sSQL += "," & .OnTopID
            SetTextParam(Cmd, "@OnTopCode", .OnTopCode)
            sSQL += ",@OnTopCode"
            sSQL += ",GETDATE()"
            sSQL += ",'" & PublicVar.POS_Version & "'"
            ' These three are added with AddWithValue rather than SetTextParam. That works because
            ' Cmd is new on each call and each name is added only once.
            Cmd.Parameters.AddWithValue("@BillTaxID", Me.TxtBillTaxID.Text.Trim)
            Cmd.Parameters.AddWithValue("@BillTaxBrch", Me.TxtBillTaxBrch.Text.Trim)
            Cmd.Parameters.AddWithValue("@BillRemark", Me.TxtBillRemark.Text.Trim)
            Cmd.Parameters.AddWithValue("@ShipDistrict", Me.CmbShipDistrict.Text.ToString)
            Cmd.Parameters.AddWithValue("@ShipAmphur", Me.CmbShipAmphur.Text.ToString)
            Cmd.Parameters.AddWithValue("@ShipProvince", Me.CmbShipProvince.Text.ToString)
            SetTextParam(Cmd, "@CustBillTaxID", .BillTaxID)
            SetTextParam(Cmd, "@CustBillBrch", .BillBrchTxt)
            SetTextParam(Cmd, "@BillAddr1", .BillAddr1)
            SetTextParam(Cmd, "@BillAddr2", .BillAddr2)
            SetTextParam(Cmd, "@District", .District)
            SetTextParam(Cmd, "@Amphur", .Amphur)
            SetTextParam(Cmd, "@Province", .Province)
            SetTextParam(Cmd, "@PostCode", .PostCode)
            SetTextParam(Cmd, "@ContTel", .ContTel)
            SetTextParam(Cmd, "@ContFax", .ContFax)
            SetTextParam(Cmd, "@ContEmail", .ContEmail)
            ' Both branches fill the same 13 billing columns, BillTAXID through BillRemark. When
            ' the box is checked, the tax ID and branch come from the text boxes and the contact
            ' and first address line from the ship fields. District, Amphur, Province, PostCode
            ' and Tel also come from the ship controls. BillAddr2, Fax and Email stay with the
            ' customer's values.
            If Me.ChkUseBillContact.Checked Then
                sSQL += ",@BillTaxID"
                sSQL += ",@BillTaxBrch"
                sSQL += ",'" & Me.TxtShipName.Text.ToString.Replace("'", "''") & "'"
                sSQL += ",'" & Me.TxtShipAddr.Text.ToString.Replace("'", "''") & "'"
                sSQL += ",@BillAddr2"
                sSQL += ",@ShipDistrict"
                sSQL += ",@ShipAmphur"
                sSQL += ",@ShipProvince"
                sSQL += ",'" & Me.TxtShipPostalCode.Text.ToString.Replace("'", "''") & "'"
                sSQL += ",'" & Me.TxtShipTel.Text.ToString.Replace("'", "''") & "'"
                sSQL += ",@ContFax"
                sSQL += ",@ContEmail"
                sSQL += ",@BillRemark"
            Else
                sSQL += ",@CustBillTaxID"
                sSQL += ",@CustBillBrch"
                ' When the bill contact is not used, ContactName is the fixed text 'Cash' and the
                ' customer's stored address is used.
                sSQL += ",'Cash'"
                sSQL += ",@BillAddr1"
                sSQL += ",@BillAddr2"
                sSQL += ",@District"
                sSQL += ",@Amphur"
                sSQL += ",@Province"
                sSQL += ",@PostCode"
                sSQL += ",@ContTel"
                sSQL += ",@ContFax"
                sSQL += ",@ContEmail"
                sSQL += ",@BillRemark"
            End If
            'ship
            sSQL += ",'" & Me.TxtShipName.Text.ToString.Replace("'", "''") & "'"
            sSQL += ",'" & Me.TxtShipAddr.Text.ToString.Replace("'", "''") & "'"
            sSQL += ",@ShipDistrict"
            sSQL += ",@ShipAmphur"
            sSQL += ",@ShipProvince"
            sSQL += ",'" & Me.TxtShipPostalCode.Text.ToString.Replace("'", "''") & "'"
            sSQL += ",'" & Me.TxtShipTel.Text.ToString.Replace("'", "''") & "'"
            sSQL += ",'" & Me.TxtShipEmail.Text.ToString.Replace("'", "''") & "'"
            sSQL += ",'" & Me.TxtShipRemark.Text.ToString.Replace("'", "''") & "'"
            ' ShipStatusID starts at 2 for a benefit branch, otherwise 0. It can become 1 after
            ' commit if any line is cut from another branch.
            sSQL &= "," & IIf(PublicVar.CurBranchBenefit, 2, 0)
            ' BrchOnlineID takes the selected channel's value, or 1000 when no channel is
            ' selected.
            If Me.CmbOnlineChannel.SelectedIndex <> -1 Then
                sSQL &= "," & Me.CmbOnlineChannel.SelectedValue
            Else
                sSQL += ",1000"
            End If
            If Not (Me.PictureBox1.Image Is Nothing) Then
                mstream = New IO.MemoryStream
                ' The picture is stored in its own RawFormat as a byte array. Without a picture,
                ' PaymentSlip is NULL.
                Me.PictureBox1.Image.Save(mstream, PictureBox1.Image.RawFormat)
                img = mstream.ToArray
                Cmd.Parameters.AddWithValue("@Picture", img)
                sSQL += ",@Picture"
            Else
                sSQL += ",NULL"
            End If

            Cmd.Parameters.AddWithValue("@OrderNoRef", TxtOrderNoRef.Text.Trim)
            sSQL += ",@OrderNoRef"
            ' CalPoint is written as 0.
            sSQL += ",0" 'no calculate

            sSQL += ")"
        End With

        Cmd.Connection = PublicVar.Conn
        ' The header, payment channel, point, line and stock inserts all run in this one
        ' transaction on the shared connection. Any exception rolls all of them back and rethrows
        ' to the caller.
        Cmd.Transaction = PublicVar.Conn.BeginTransaction()
        Try
        Cmd.CommandText = sSQL
        Cmd.ExecuteNonQuery()

        sPayNote = ""
        sSQL = ""
        ' One multi-row INSERT carries every payment slot. Each slot's reference number gets its
        ' own parameter name, @PaymentRefNo0, @PaymentRefNo1 and so on. A single-slot array has
        ' UBound 0 and gives exactly one row.
        For i = 0 To UBound(SO.PaymentID)
            sSQL += "("
            sSQL &= SOInvID          'SOInvID
            sSQL += "," & SO.PaymentID(i)  'paymentID
            sSQL += "," & SO.PaymentAmnt(i) 'paidamnt
            SetTextParam(Cmd, "@PaymentRefNo" & i, SO.PaymentRefNo(i))
            sSQL += ",@PaymentRefNo" & i  'paymentRefNo
            sSQL += ")"
            ' A comma separates value groups, except after the last one, so the final statement
            ' stays valid.
            If i < UBound(SO.PaymentID) Then
                sSQL += ","
            End If
            ' Each slot adds one note line: the payment text, three tabs, then the amount to two
            ' decimals. PaymentText and PaymentAmnt must be at least as long as PaymentID.
            sPayNote &= IIf(sPayNote <> "", vbNewLine, "") & SO.PaymentText(i) & StrDup(3, vbTab) & Format(SO.PaymentAmnt(i), "n2")
        Next
        sSQL = "INSERT INTO SOInvPaymentChannel (SOInvID,PaymentID,PaidAmnt,PaymentRefNo) VALUES " & sSQL
        Cmd.CommandText = sSQL
        Cmd.ExecuteNonQuery()

        point = 0
        ' Every slot paid by points writes a point transaction with Sign -1 against SO.MemberID.
        ' The paid amount is recorded as the normal points.
        For i = 0 To UBound(SO.PaymentID)
            If SO.PaymentisPoint(i) = True Then
                sSQL = "INSERT INTO AMMemberPointTrans (MemberID,RefDocuID,RefDocuDate,RefDocuType,RefDocuNo,BrchID,Sign,NetSales,PointRatio,PointNormal,PointExtra,Remark,LastUpdated"
                sSQL += ") VALUES("
                sSQL &= SO.MemberID
                sSQL += "," & SOInvID
                ' This table takes its date as year-month-day text, unlike the month/day/year text
                ' used above.
                sSQL += ",'" & DTSaleDate.Value.Year & "-" & DTSaleDate.Value.Month & "-" & DTSaleDate.Value.Day & "'"
                sSQL += ",107"
                sSQL += ",'" & DocNo & "'"
                sSQL += "," & SO.BrchID
                sSQL += ",-1"
                sSQL += ",0"
                sSQL += ",1"
                sSQL += "," & SO.PaymentAmnt(i)
                sSQL += ",0"
                sSQL += ",''"
                sSQL += ",GETDATE()"
                sSQL += ")"
                Cmd.CommandText = sSQL
                Cmd.ExecuteNonQuery()
                point += SO.PaymentAmnt(i)
            End If
        Next

        ' The remaining point balance is always appended, even when no points were used. For
        ' example, a balance of 500 with 120 points paid shows 380, written in n0 format.
        sPayNote &= IIf(sPayNote <> "", vbNewLine, "") & "คะแนนคงเหลือ   " & Format(SO.PointBalanceYesterday - point, "n0") & "   คะแนน"
        SetTextParam(Cmd, "@PaymentText", sPayNote)
        ' The header is inserted before the note is built, so PaymentText is filled in afterwards
        ' by this update.
        sSQL = "UPDATE SOInvHD SET PaymentText=@PaymentText WHERE SOInvID=" & SOInvID
        Cmd.CommandText = sSQL
        Cmd.ExecuteNonQuery()

        'Insert to SOInvDT
        For i = 1 To Me.fgSaleRow.Rows.Count - 1
            ' SetTextParam replaces the previous row's parameters, so the same three names can be
            ' reused on every line.
            SetTextParam(Cmd, "@GoodDiscFormula", Me.fgSaleRow(i, "Discount"))
            SetTextParam(Cmd, "@AutoDiscFormula", Me.fgSaleRow(i, "AutoDiscFormula"))
            SetTextParam(Cmd, "@FreeFlag", Me.fgSaleRow(i, "FreeFlag"))
            sSQL = "INSERT INTO SOInvDT (SOInvID,ListNo,LocaID,GoodName,InveID,GoodID,GoodGradeID,GoodQty1,GoodUnitID2,GoodStockRate1"
            sSQL += ",GoodQty2,GoodCompareQty,GoodStockRate2,GoodStockUnitID,GoodStockQty,GoodPrice1,GoodPrice2"
            sSQL += ",GoodCost,GoodAmnt,GoodDiscFomula,GoodDiscAmnt,VATType,TotaExcludeAmnt,LotFlag,SerialFlag,StockFlag"
            sSQL += ",AutoDiscFormula,AutoDiscAmnt"
            sSQL += ",FreeFlag,DocuType,RefeNo,RefID,RefListNo,GoodFlag,ExpireFlag,GoodDiscFomula1,RefeDocuType,CostFlag"
            sSQL += ",GPRate,GPRateEx,NetforGP,SetPriceID,CutBrchID,ShipFlag"
            sSQL += ",RemaGoodStockQty"
            sSQL += ") VALUES("
            sSQL &= SOInvID                        'SOInvID
            sSQL += "," & i.ToString               'ListNo
            sSQL &= "," & Me.fgSaleRow(i, "CutLocaID")            'LocaID
            sSQL &= ",'" & Convert.ToString(Me.fgSaleRow(i, "Name")).Replace("'", "''") & "'" 'GoodName
            sSQL &= "," & Me.fgSaleRow(i, "CutInveID")            'InveID
            sSQL &= "," & Me.fgSaleRow(i, "ID")                   'GoodID
            sSQL &= "," & Me.fgSaleRow(i, "GradeID")              'GradeID
            sSQL += ",0"                           'GoodQty1 ** เป็น dblqty1
            sSQL &= "," & Me.fgSaleRow(i, "UnitID")               'GoodUnitID2
            sSQL += ",0"                             'GoodStockRate1 ** เป็น dblrate1*
            sSQL &= "," & Me.fgSaleRow(i, "Qty")                     'GoodQty2
            sSQL += ",0"                             'GoodCompareQty
            sSQL += ",1"                             'GoodStockRate2
            sSQL &= "," & Me.fgSaleRow(i, "UnitID")               'GoodStockUnitID
            sSQL += ",1"                           'GoodStockQty
            sSQL += ",0"                                 'GoodPrice1
            sSQL &= "," & Me.fgSaleRow(i, "Price")                'GoodPrice2
            sSQL += ",0"                            'GoodCost
            sSQL &= "," & Me.fgSaleRow(i, "NetPrice")                'GoodAmnt
            ' The discount formula is stored only when the line has a discount amount. A zero
            ' discount stores NULL.
            If Me.fgSaleRow(i, "DiscAmnt") = 0 Then    'GoodDiscFomula
                sSQL += ",NULL"
            Else
                sSQL &= ",@GoodDiscFormula"
            End If
            sSQL &= "," & Me.fgSaleRow(i, "DiscAmnt")  'GoodDiscAmnt
            sSQL += "," & SO.VATType               'VATType
            sSQL &= "," & Me.fgSaleRow(i, "AmntExVAT")        'TotaExcludeAmnt
            sSQL += ",'N'"                               'LotFlag
            sSQL += ",'N'"                               'SerialFlag
            sSQL &= "," & Me.fgSaleRow(i, "StockFlag")                'StockFlag
            sSQL &= ",@AutoDiscFormula"    'AutoDiscFormula
            sSQL &= "," & Me.fgSaleRow(i, "AutoDiscAmnt")           'AutoDiscAmnt
            sSQL &= ",@FreeFlag"           'FreeFlag
            sSQL += ",107"                             'DocuType
            sSQL += ",NULL"            'RefeNo  ** varchar*
            sSQL += ",NULL"                        'RefID
            sSQL += ",NULL"                     'RefListNo
            sSQL += ",'G'"
            sSQL += ",'N'"                               'ExpireFlag
            sSQL += ",NULL"            'GoodDiscFomula1 
            sSQL += ",NULL"                       'RefeDocuType
            sSQL += ",'N'"                               'CostFlag
            sSQL += ",NULL"                                 'GPRate
            sSQL += ",NULL"                               'GPRateEx
            sSQL += ",NULL"                             'NetforGP
            ' SetPriceID is kept only for lines priced from "Camp". Every other line stores 0.
            sSQL &= "," & IIf(Convert.ToString(Me.fgSaleRow(i, "FromPrice")) = "Camp", Me.fgSaleRow(i, "SetPriceID"), 0)                        'Camp
            sSQL &= "," & Me.fgSaleRow(i, "CutBrchID")                'CutBrchID
            ' A line cut from another branch is flagged 'P' and sets MultiPayment, which later
            ' sets ShipStatusID to 1. A benefit branch flags every line 'P' without setting
            ' MultiPayment.
            If Me.fgSaleRow(i, "CutBrchID") <> PublicVar.CurBranch Then
                sSQL += ",'P'"                               'ShipFlag
                MultiPayment = True
            ElseIf PublicVar.CurBranchBenefit Then
                sSQL += ",'P'"
            Else
                sSQL += ",'N'"
            End If
            ' The remaining stock quantity starts equal to the sold quantity.
            sSQL &= "," & Me.fgSaleRow(i, "Qty")                 'RemaGoodStockQty

            sSQL += ")"
            Cmd.CommandText = sSQL
            Cmd.ExecuteNonQuery()

            ' Only lines with StockFlag -1 write a stock movement. Other lines exist only in
            ' SOInvDT.
            If Me.fgSaleRow(i, "StockFlag") = -1 Then
                'Insert to ICStockDetail
                sSQL = "INSERT INTO ICStockDetail (GoodID,GoodGradeID,CustID,GoodUnitID2,BrchID,GoodName,InveID,LocaID,GoodStockUnitID"
                sSQL += ",GoodCompareQty,JobFlag,GoodStockRate1,GoodStockRate2,DocuType,DocuTypeCode,GoodQty1,GoodQty2"
                sSQL += ",GoodPrice1,GoodPrice2,GoodStockQty,GoodAddCost,GoodAddFlag,GoodCost,GoodAmnt,RemaQty,DocuDate"
                sSQL += ",DocuNo,ListNo,DocuID,FreeFlag,StockFlag,LandedAmnt,GoodDiscFormula,GoodDiscAmnt,VATType,VATRate"
                sSQL += ",VATAmnt,LotFlag,ExpireFlag,SerialFlag,AdjustFlag,PostFlag,CostFlag,AdjustCost,MultiCurrFlag"
                sSQL += ",MultiCurrRate,MultiCurrAmnt,AddCostSign,ResvAmnt1,ResvAmnt2,SaveTime,StockCalcFlag,OmniFlag"
                sSQL += ") VALUES("
                sSQL &= Me.fgSaleRow(i, "ID")       'GoodID
                sSQL &= "," & Me.fgSaleRow(i, "GradeID")    	'GoodGradeID
                sSQL += "," & Me.SO.CustID     	'CustID
                sSQL &= "," & Me.fgSaleRow(i, "UnitID")         'GoodUnitID2
                sSQL &= "," & Me.fgSaleRow(i, "CutBrchID")               'BrchID
                sSQL &= ",'" & Convert.ToString(Me.fgSaleRow(i, "Name")).Replace("'", "''") & "'"    'GoodName
                sSQL &= "," & Me.fgSaleRow(i, "CutInveID")      'InveID
                sSQL &= "," & Me.fgSaleRow(i, "CutLocaID")     	'LocaID
                sSQL &= "," & Me.fgSaleRow(i, "UnitID")         'GoodStockUnitID
                sSQL += ",0"        'GoodCompareQty
                sSQL += ",'N'"            'JobFlag
                sSQL += ",1"       	'GoodStockRate1
                sSQL += ",1"      	'GoodStockRate2
                sSQL += ",107"          'DocuType
                sSQL += ",0"        'DocuTypeCode
                sSQL += ",0"       	'GoodQty1
                sSQL &= "," & Me.fgSaleRow(i, "Qty")        'GoodQty2
                sSQL += ",0"       	'GoodPrice1
                sSQL &= "," & Me.fgSaleRow(i, "Price")      'GoodPrice2
                sSQL += ",1"     	'GoodStockQty
                sSQL += ",0"      	'GoodAddCost
                sSQL += ",'N'"     	'GoodAddFlag
                sSQL += ",0"         'GoodCost
                sSQL &= "," & Me.fgSaleRow(i, "NetPrice")   	'GoodAmnt
                ' The movement is stored as a negative remaining quantity, so selling 3 writes -3.
                sSQL &= "," & (Me.fgSaleRow(i, "Qty") * -1)   	'RemaQty
                sSQL += ",'" & DTSaleDate.Value.Month & "/" & DTSaleDate.Value.Day & "/" & DTSaleDate.Value.Year & "'" 'DocuDate
                sSQL += ",'" & DocNo & "'"         'DocuNo
                sSQL += "," & i               'ListNo
                sSQL += "," & SOInvID         	'DocuID
                sSQL &= ",@FreeFlag"           'FreeFlag
                sSQL &= "," & Me.fgSaleRow(i, "StockFlag")		 'StockFlag
                sSQL += ",0"        'LandedAmnt
                If Me.fgSaleRow(i, "DiscAmnt") = 0 Then    'GoodDiscFormula
                    sSQL += ",NULL"
                Else
                    sSQL &= ",@GoodDiscFormula"
                End If
                sSQL &= "," & Me.fgSaleRow(i, "DiscAmnt")  	'GoodDiscAmnt
                sSQL += "," & SO.VATType     	'VATType
                sSQL += "," & SO.VatRate        'VatRate
                sSQL &= "," & Me.fgSaleRow(i, "VatAmnt")       	'VATAmnt
                sSQL += ",'N'"   	'LotFlag
                sSQL += ",'N'"   'ExpireFlag
                sSQL += ",'N'"      'SerialFlag
                sSQL += ",'N'"     'AdjustFlag
                sSQL += ",'N'"          'PostFlag
                sSQL += ",'N'"         'CostFlag
                sSQL += ",0"   'AdjustCost
                sSQL += ",'N'"  	'MultiCurrFlag
                sSQL += ",0"    	'MultiCurrRate
                sSQL += ",0"   'MultiCurrAmnt
                sSQL += ",0"   'AddCostSign
                sSQL += ",0"     'ResvAmnt1
                sSQL += ",0"   'ResvAmnt2
                sSQL += ",GETDATE()"        'SaveTime
                sSQL += ",'N'"    'StockCalcFlag
                ' OmniFlag is 1 when the stock is cut from a branch other than the current one,
                ' otherwise 0.
                If Me.fgSaleRow(i, "CutBrchID") <> PublicVar.CurBranch Then
                    sSQL += ",1"  'Branch
                Else
                    sSQL += ",0"
                End If
                sSQL += ")"
                Cmd.CommandText = sSQL
                Cmd.ExecuteNonQuery()
            End If
        Next
        Cmd.Transaction.Commit()
        Catch
        Cmd.Transaction.Rollback()
        Throw
        End Try
        ' The committed transaction is detached from Cmd so that the later commands run on their
        ' own. None of the work below is undone if it fails.
        Cmd.Transaction = Nothing
        'Move stock
        If PublicVar.CurBranchBenefit Then
            shelf = New Shelf
            dtb_SO = New DataTable
            DA_Shelf = New SqlClient.SqlDataAdapter("SELECT * FROM ICStockDetail WHERE 0<>0", PublicVar.Conn)
            Dtb_Shelf = New DataTable
            DA_Shelf.Fill(Dtb_Shelf)

            sSQL = "SELECT * FROM ICStockDetail"
            sSQL += " WHERE DocuID = " & SOInvID
            sSQL += " AND DocuType=107"
            sSQL += " ORDER BY ListNo"
            ' This reads back the stock rows just committed for the sale, ordered by ListNo.
            dtb_SO = PublicVar.GetDataTable(sSQL, PublicVar.Conn)

            Try
                ' Every row's ShelfID is reset to 0 first, so a row whose good is found on no
                ' shelf keeps 0.
                Cmd.CommandText = "UPDATE ICStockDetail SET ShelfID=0 WHERE DocuID=" & SOInvID & " AND DocuType=107"
                Cmd.ExecuteNonQuery()

                ' Errors in this block are shown in a message box and not rethrown. The sale stays
                ' saved and the function goes on to printing.
                For Each dr In dtb_SO.Rows
                    Dim dtb As New DataTable
                    ReDim arr(0)

                    arr(0) = dr("GoodID").ToString
                    dtb = shelf.FindGoods(arr, PublicVar.CurBranch, False)

                    amtQty = dr("GoodQty2")
                    amt = 0
                    drf = dtb.Select("GoodID=" & dr("GoodID"))
                    ' The line quantity is spread over the shelves in the order FindGoods returns
                    ' them. Each shelf that takes a share overwrites the same row's ShelfID, so
                    ' the row ends with the last shelf used. For example, qty 5 over shelves
                    ' holding 3 and 4 gives 3 then 2, and the row keeps the second shelf.
                    For i2 = 0 To drf.Length - 1
                        amt = 0
                        If amtQty > drf(i2)("SumQty") Then
                            amt = drf(i2)("SumQty")
                            amtQty -= drf(i2)("SumQty")
                        Else
                            amt = amtQty
                            amtQty = 0
                        End If
                        If amt > 0 Then
                            Cmd.CommandText = "UPDATE ICStockDetail SET ShelfID=" & drf(i2)("ShelfID") & " WHERE stockdetailid=" & dr("stockdetailid")
                            Cmd.ExecuteNonQuery()
                        End If
                        ' The loop stops once the quantity is fully placed. A quantity larger than
                        ' all shelves together leaves the rest unplaced.
                        If amtQty = 0 Then Exit For
                    Next
                Next
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical)
            End Try
        End If
        'จบการขาย
        If MultiPayment = True Then
            sSQL = "UPDATE SOInvHD SET ShipStatusID=1 WHERE SOInvID=" & SOInvID
            Cmd.CommandText = sSQL
            Cmd.ExecuteNonQuery()
        End If
        ' The slip is printed only when slip printing is enabled and a slip printer name is set.
        ' The coupon link is made only on this path.
        If POSOpt.Print_Slip And Me.Printer_Slip_Name <> "" Then
            If POSOpt.CouponCode = True Then
                Dim CouponCode As String = GetCouponCode()
                ' The coupon code links both ways: the coupon row gets the sale key and the sale
                ' header gets the code.
                sSQL = "UPDATE POSCoupon SET SOInvID=" & SOInvID
                sSQL += " WHERE CouponCode='" & CouponCode & "'"
                Cmd.Connection = PublicVar.Conn
                Cmd.CommandText = sSQL
                Cmd.ExecuteNonQuery()
                sSQL = "UPDATE SOInvHD SET CouponCode='" & CouponCode & "'"
                sSQL += " WHERE SOInvID=" & SOInvID
                Cmd.Connection = PublicVar.Conn
                Cmd.CommandText = sSQL
                Cmd.ExecuteNonQuery()
            End If
            Dim SlipStub As Integer = 0
            ' PrintSaleSlip receives 2 when the stub option is on, otherwise 1.
            If POSOpt.Print_Slip_Stub Then
                SlipStub = 2
            Else
                SlipStub = 1
            End If
            Call PrintSaleSlip(SOInvID, False, SlipStub)
        End If
        If POSOpt.Print_Inv Then
            ' The invoice report opens modally for the new sale and is disposed once it closes.
            Dim frmRpt As New FrmShowReport
            frmRpt.RptName = "Invoice"
            frmRpt.StrVal = "ต้นฉบับ"
            frmRpt.DocuID = SOInvID
            frmRpt.StartPosition = FormStartPosition.CenterScreen
            frmRpt.ShowDialog(Me)
            frmRpt.Dispose()
        End If

        Cmd.Dispose()
    End Function

    ''' <summary>
    ''' This removes any parameter with the same name before adding, so one command can be reused
    ''' across loop iterations without duplicate-name errors. Values go through Convert.ToString, so
    ''' Nothing and DBNull become empty text, never a database NULL.
    ''' </summary>
    Private Shared Sub SetTextParam(ByVal cmd As SqlClient.SqlCommand, ByVal name As String, ByVal value As Object)
        If cmd.Parameters.Contains(name) Then cmd.Parameters.RemoveAt(name)
        cmd.Parameters.AddWithValue(name, Convert.ToString(value))
    End Sub
End Class

End Namespace
