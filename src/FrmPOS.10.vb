' Handles member lookup and bill state for the point-of-sale form. Text typed into the member
' search box is resolved to a member, either through a QR token or through a numeric search. The
' result is passed to SetMemberAndBenefit. Clearing the member returns the sale to a cash buyer
' and drops any on-top promotion before CalUpdate recomputes. The nested Bill class holds one
' bill's totals, payments, promotion fields and billing details, and computes VAT from the net
' bill. The nested JWT class builds a REST request from an endpoint and token and returns the
' response text.
Option Strict Off
Imports MySql.Data.MySqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Collections.Generic
Imports Newtonsoft.Json
Imports System.Net

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Acts only on Enter with non-blank text. Non-numeric text is treated as QR token text and
    ''' checked with GetDataToken. Numeric text is searched with FindMember. Either path leaves
    ''' MbrID at 0 when no member is settled on.
    ''' </summary>
    Private Sub TxtMemberSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMemberSearch.KeyPress
        If e.KeyChar <> Chr(13) Then Exit Sub

        If TxtMemberSearch.Text.Trim = "" Then Exit Sub

        ' TokenID is set only on the QR path, so a numeric search always passes token 0 to
        ' SetMemberAndBenefit.
        Dim MbrID As Long = 0, TokenID As Long = 0

        If Not IsNumeric(TxtMemberSearch.Text.Trim) Then
            Dim qr_txt As String = TxtMemberSearch.Text.Trim
            Dim data As DataTable = GetDataToken(qr_txt)

            ' An unknown token shows an error, empties the box and stops before any member is set.
            If data.Rows.Count = 0 Then
                MsgBox("QR Code ไม่ถูกต้อง", MsgBoxStyle.Critical)
                TxtMemberSearch.Clear()
                Exit Sub
            End If

            ' Only the first token row is read. Its Expire is compared with the current date and
            ' time, so a token that expired earlier today is already rejected.
            Dim expire As Date = CDate(data.Rows(0)("Expire"))
            If expire < Date.Now Then
                MsgBox("QR Code หมดอายุ", MsgBoxStyle.Critical)
                TxtMemberSearch.Clear()
                Exit Sub
            End If

            MbrID = CLng(data.Rows(0)("MemberID"))
            TokenID = CLng(data.Rows(0)("TokenID"))
            data.Dispose()
        Else
            Dim data As DataTable = FindMember(TxtMemberSearch.Text.Trim)
            ' Exactly one match is used directly. Zero or several matches open FrmSelectMember,
            ' prefilled with the search text. Closing it without OK leaves MbrID at 0.
            If data.Rows.Count = 1 Then
                MbrID = CLng(data.Rows(0)("MemberID"))
            Else
                Dim winFrom As New FrmSelectMember
                winFrom.TxtSearch.Text = TxtMemberSearch.Text.Trim
                If winFrom.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    MbrID = winFrom.MemID
                End If
                winFrom.Dispose()
            End If
            data.Dispose()
        End If

        ' When no member was chosen, the search text stays in the box because the Clear call below
        ' is skipped.
        If MbrID = 0 Then Exit Sub
        SetMemberAndBenefit(MbrID, TokenID)
        TxtMemberSearch.Clear()
    End Sub

    ''' <summary>
    ''' Returns the sale to a cash buyer. It sets member 0, uses the same contact name that
    ''' Bill.Clear sets, and clears the on-top promotion and its labels and code box. CalUpdate then
    ''' recomputes totals without the member discount.
    ''' </summary>
    Private Sub CmdClearMemberID_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClearMemberID.Click
        SO.MemberID = 0
        SO.BillContactName = "เงินสด"
        LblBuyer.Text = "เงินสด"
        LblMemberType.Text = ""
        SO.ClearOnTop()
        LblOnTopDesc.Text = "[]"
        LblBillDiscFormula.Text = "-"
        LblBillDiscAmnt.Text = ""

        TxtOnTopCode.Text = ""
        CalUpdate()
    End Sub

    Private Sub ToolStripLostOppo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripLostOppo.Click
        Dim win As New FrmLostOppo
        ' The lost-opportunity form receives the current branch through its param dictionary under
        ' the key BrchID.
        win.param.Add("BrchID", PublicVar.CurBranch)
        win.ShowDialog()
    End Sub

    ''' <summary>
    ''' Netsale and Retail are kept as a total plus per-group amounts (A, S, SPC, KB1, ACC). The
    ''' Payment arrays are parallel, with one index per payment line.
    ''' </summary>
    Private Class Bill
        Public DocuDate As Date
        Public DocuID As Long
        Public BrchID As Integer
        Public Netsale As Single
        Public NetsaleA As Single
        Public NetsaleS As Single
        Public NetsaleSPC As Single
        Public NetsaleKB1 As Single
        Public NetsaleACC As Single
        Public NetSaleFullPrice As Single
        Public Retail As Single
        Public RetailA As Single
        Public RetailS As Single
        Public RetailSPC As Single
        Public RetailKB1 As Single
        Public RetailACC As Single
        Public CashAmnt As Single
        Public CreditCardAmnt As Single
        Public CouponAmnt As Single
        Public ChangeAmnt As Single
        Public BillDiscFormula As String
        Public BillDiscAmnt As Single
        Public OnTopID As Long
        Public OnTopCode As String
        Public MinNetSale As Single
        Public ForKB1 As Boolean
        Public ForGradeS As Boolean
        Public ForGradeSPC As Boolean
        Public ForACC As Boolean
        Public FullPrice As Boolean
        Public LimitUse As Boolean
        Public RoundingAmnt As Double
        Public PaymentID() As Long
        Public PaymentRefNo() As String
        Public PaymentText() As String
        Public PaymentAmnt() As Double
        Public PaymentEDCParam() As HypercomResult
        Public PaymentisPoint() As Boolean
        Public PointBalanceYesterday As Double
        Public TotalItem As Integer
        Public TotalItemFree As Integer
        Public NetBill As Single
        Public NetBillTxt As String
        Public CustID As Integer
        Public CustName As String
        Public MemberID As Integer
        Public MemberName As String
        Public TokenID As Long
        Public VATType As Integer
        Public VatRate As Single
        Public VatAmnt As Single
        Public VatGroupID As Integer
        Public BillTaxID As String
        Public BillContactName As String
        Public BillBrchTxt As String
        Public BillAddr1 As String
        Public BillAddr2 As String
        Public District As String
        Public Amphur As String
        Public Province As String
        Public PostCode As String
        Public ContTel As String
        Public ContFax As String
        Public ContEmail As String

        Dim pos_opt As New POSOption

        ''' <summary>
        ''' Subtracts RoundingAmnt and removes VAT using Decimal arithmetic, then rounds to 2 places
        ''' and narrows to Single. Example: NetBill 107, RoundingAmnt 0, VatRate 7 gives 107 / 1.07
        ''' = 100.00.
        ''' </summary>
        Public Function AmntExVat() As Single
            Return Math.Round((CDec(NetBill) - CDec(RoundingAmnt)) / (1 + (CDec(VatRate) / 100)), 2)
        End Function
        ''' <summary>
        ''' VAT is derived from AmntExVat rather than computed separately, so the two always add up
        ''' to the rounded net. Example: 107 − 100.00 = 7.00.
        ''' </summary>
        Public Function VatAmount() As Single
            Dim NetBillAfterRoundingAmnt As Decimal = CDec(NetBill) - CDec(RoundingAmnt)
            Return Math.Round(NetBillAfterRoundingAmnt - CDec(AmntExVat()), 2)
        End Function
        ''' <summary>
        ''' Removes the on-top promotion: its id, code, discount formula and amount, minimum net
        ''' sale and every eligibility flag. Both Clear and the clear-member button rely on it.
        ''' </summary>
        Public Sub ClearOnTop()
            OnTopID = 0
            OnTopCode = ""
            BillDiscFormula = ""
            BillDiscAmnt = 0
            MinNetSale = 0
            ForACC = False
            ForKB1 = False
            ForGradeS = False
            ForGradeSPC = False
            FullPrice = False
            LimitUse = False
        End Sub
        ''' <summary>
        ''' Resets the bill for a new sale. Branch and customer are taken from PublicVar, and VAT
        ''' defaults to type 2, rate 7 and group 2.
        ''' </summary>
        Public Sub Clear()
            DocuDate = Date.Today
            DocuID = 0
            BrchID = PublicVar.CurBranch
            Netsale = 0
            NetsaleA = 0
            NetsaleS = 0
            NetsaleSPC = 0
            NetsaleKB1 = 0
            NetsaleACC = 0
            NetSaleFullPrice = 0
            Retail = 0
            RetailA = 0
            RetailS = 0
            RetailSPC = 0
            RetailKB1 = 0
            RetailACC = 0
            CashAmnt = 0
            CreditCardAmnt = 0
            CouponAmnt = 0
            ChangeAmnt = 0
            ClearOnTop()
            RoundingAmnt = 0
            ' ReDim with upper bound 0 leaves each payment array with one slot at index 0, not
            ' empty. All six arrays stay the same length, which keeps them in step.
            ReDim PaymentID(0)
            ReDim PaymentText(0)
            ReDim PaymentAmnt(0)
            ReDim PaymentRefNo(0)
            ReDim PaymentisPoint(0)
            ReDim PaymentEDCParam(0)
            PointBalanceYesterday = 0
            NetBill = 0
            NetBillTxt = ""
            TotalItem = 0
            TotalItemFree = 0
            CustID = PublicVar.CurCustID
            CustName = PublicVar.CurCustName
            MemberID = 0
            MemberName = ""
            TokenID = 0
            VATType = 2
            VatRate = 7
            VatAmnt = 0
            VatGroupID = 2
            BillTaxID = ""
            BillContactName = "เงินสด"
            BillBrchTxt = ""
            BillAddr1 = ""
            BillAddr2 = ""
            District = ""
            Amphur = ""
            Province = ""
            PostCode = ""
            ContTel = ""
            ContFax = ""
            ContEmail = ""
        End Sub
    End Class

    ''' <summary>
    ''' GetData sends the token both in the query string and in a JSON body to
    ''' RESTAPI.WebClientREST_API, and returns whatever text comes back.
    ''' </summary>
    Private Class JWT
        Function GetToken() As String
            Dim token As String = ""

            Return token
        End Function

        Function GetData(ByVal endpoint As String, ByVal token As String) As String
            Dim data As String = ""

            Dim restParams As New Dictionary(Of String, String)
            Dim urlparams(0) As String
            Dim urlParamString As String = ""

            Dim bodyParams As New Dictionary(Of String, String)
            Dim bodyParamString As String = ""

            ' Assign Rest urlParams
            restParams.Add("methodname", "")
            ' Two slots joined with "&" give a query such as "action=get_user&token=abc".
            ReDim urlparams(1)
            urlparams(0) = "action=get_user"
            urlparams(1) = "token=" & token

            If Not urlparams Is Nothing Then
                urlParamString = Join(urlparams, "&")
            End If

            'Assign Rest bodyParams
            bodyParams.Add("token", token)

            ''Convert all bodyparams to json string
            bodyParamString = JsonConvert.SerializeObject(bodyParams)

            'Invoke RESTAPi
            Dim rest As New RESTAPI
            ' With token "abc", the body sent is {"token":"abc"}, and restParams carries only an
            ' empty methodname entry.
            data = rest.WebClientREST_API(endpoint, restParams, urlParamString, bodyParamString)

            Return data
        End Function
    End Class
End Class
End Namespace
