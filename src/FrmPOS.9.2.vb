' Partial code for the point-of-sale form. It holds a per-bill record with VAT helpers, a small
' REST request wrapper, and a shipping address cascade that runs from postcode to province, amphur
' and district. It also handles slip image selection, member lookup and a lost-opportunity dialog.
' Member lookup takes a QR token, an ID, a card number, a mobile number or an email, and writes
' member and on-top privilege fields into the shared SO object. Handlers that change SO's discount
' fields set or reset them as a group and then call CalUpdate so the totals are recomputed.
Imports Newtonsoft.Json

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Per-bill state. It holds sales and retail totals per grade group, payments, member and
    ''' on-top discount settings, VAT settings and the tax-invoice address. Clear restores the
    ''' defaults for a new bill.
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
        ''' <summary>
        ''' The payment arrays are parallel, so one payment uses the same index in each array. Clear
        ''' resizes PaymentID, PaymentText, PaymentAmnt, PaymentRefNo and PaymentisPoint to one
        ''' element each.
        ''' </summary>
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

        Private pos_opt As New POSOption

        ''' <summary>
        ''' NetBill includes VAT. The method removes RoundingAmnt and divides by 1 + rate/100,
        ''' rounded to 2 places. For example, NetBill 107.5, RoundingAmnt 0.5 and VatRate 7 give 107
        ''' / 1.07 = 100.00.
        ''' </summary>
        Public Function AmntExVat() As Single
            Return Math.Round((NetBill - RoundingAmnt) / (1 + (VatRate / 100)), 2)
        End Function
        ''' <summary>
        ''' Computed as a remainder, so AmntExVat + VatAmount equals NetBill − RoundingAmnt. For
        ''' example, NetBill 100 at 7% gives an ex-VAT amount of 93.46 (from 93.4579), so VAT is
        ''' 6.54.
        ''' </summary>
        Public Function VatAmount() As Single
            Return NetBill - RoundingAmnt - Math.Round((NetBill - RoundingAmnt) / (1 + (VatRate / 100)), 2)
        End Function

        ''' <summary>
        ''' Resets the bill to a walk-in sale for the current branch and customer from PublicVar,
        ''' with VAT type 2, rate 7 and group 2. The contact label is the same one CmdClearMemberID
        ''' restores.
        ''' </summary>
        Public Sub Clear()
            DocuDate = Date.Today
            DocuID = 0
            BrchID = PublicVar.CurBranch
            Netsale = 0
            Retail = 0
            BillDiscFormula = ""
            BillDiscAmnt = 0
            OnTopID = 0
            OnTopCode = ""
            MinNetSale = 0
            ForACC = False
            ForKB1 = False
            ForGradeS = False
            ForGradeSPC = False
            FullPrice = False
            LimitUse = False
            RoundingAmnt = 0
            ' ReDim (0) leaves one element at index 0, not an empty array.
            ReDim PaymentID(0)
            ReDim PaymentText(0)
            ReDim PaymentAmnt(0)
            ReDim PaymentRefNo(0)
            ReDim PaymentisPoint(0)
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

    Private Class JWT
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Always returns an empty string.
        ''' </summary>
        Public Function GetToken() As String
            Return ""
        End Function

        ''' <summary>
        ''' Sends the token both in the query string and in a JSON body through
        ''' RESTAPI.WebClientREST_API. The raw response text is returned unchanged.
        ''' </summary>
        Public Function GetData(ByVal endpoint As String, ByVal token As String) As String
            Dim _res As String = ""

            Dim get_header As New Dictionary(Of String, String)
            Dim get_uri_param(0) As String
            Dim uri_param As String = ""
            Dim get_payload As New Dictionary(Of String, String)
            Dim payload As String = ""

            'header
            get_header.Add("methodname", "")

            'query string param
            get_uri_param = {"action=get_user", "token=" & token}
            If Not get_uri_param Is Nothing Then
                ' Gives "action=get_user&token=" followed by the token text as given.
                uri_param = Join(get_uri_param, "&")
            End If

            'payload
            get_payload.Add("token", token)
            ' Newtonsoft serializes the dictionary as a JSON object with a single "token"
            ' property.
            payload = JsonConvert.SerializeObject(get_payload)

            Dim rest_api As New RESTAPI
            _res = rest_api.WebClientREST_API(endpoint, get_header, uri_param, payload)

            Return _res
        End Function
    End Class

    ''' <summary>
    ''' On Enter, loads the provinces for the typed postcode. An empty result shows an error and
    ''' stops. Otherwise the province list is bound and the province handler is called directly,
    ''' because a programmatic DataSource change does not raise SelectionChangeCommitted, and
    ''' without the call the amphur list would not refresh.
    ''' </summary>
    Private Sub TxtShipPostcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        'Address
        'ส่งสินค้า
        If e.KeyChar = Chr(Keys.Enter) Then
            Dim dt As DataTable
            dt = LoadProvince(TxtShipPostalCode.Text.Trim)
            If dt.Rows.Count = 0 Then
                MsgBox("รหัสไปรษณีย์ไม่ถูกต้อง", MsgBoxStyle.Critical)
                dt.Dispose()
                Exit Sub
            End If
            CmbShipProvince.DataSource = dt
            ' Province_ID is the value member, so SelectedValue passed to LoadAmphur is the ID,
            ' not the name.
            CmbShipProvince.ValueMember = "Province_ID"
            CmbShipProvince.DisplayMember = "Province_Name"
            CmbShipProvince_SelectionChangeCommitted(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Refills the amphur list for the chosen province. With no province selected it does nothing.
    ''' </summary>
    Private Sub CmbShipProvince_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbShipProvince.SelectionChangeCommitted
        If CmbShipProvince.SelectedIndex = -1 Then Exit Sub
        Dim dt As DataTable
        dt = LoadAmphur(CmbShipProvince.SelectedValue)
        CmbShipAmphur.DataSource = dt
        ' The amphur name is both value and display, so LoadDistrict receives the name.
        CmbShipAmphur.ValueMember = "Amphur"
        CmbShipAmphur.DisplayMember = "Amphur"
        ' Clears the selection so the user has to pick an amphur explicitly, which then fires the
        ' district handler.
        CmbShipAmphur.SelectedIndex = -1
    End Sub

    ''' <summary>
    ''' Refills the district list for the chosen amphur, keyed by amphur name.
    ''' </summary>
    Private Sub CmbShipAmphur_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbShipAmphur.SelectionChangeCommitted
        If CmbShipAmphur.SelectedIndex = -1 Then Exit Sub
        Dim dt As DataTable
        dt = LoadDistrict(CmbShipAmphur.SelectedValue)
        CmbShipDistrict.DataSource = dt
        CmbShipDistrict.ValueMember = "District"
        CmbShipDistrict.DisplayMember = "District"
        CmbShipDistrict.SelectedIndex = -1
    End Sub


#Region "Upload Slip"
    ''' <summary>
    ''' Opens the slip upload form modally, centred on the screen.
    ''' </summary>
    Private Sub ToolStripUploadSlip_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripUploadSlip.Click
        Dim i As New FrmSlipUpload
        i.StartPosition = FormStartPosition.CenterScreen
        i.ShowDialog()
    End Sub

    Private Sub CmdBrowse_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBrowse.Click
        Dim open As New OpenFileDialog()
        open.Title = "Select your Image."
        open.Filter = "Image Files|*.gif;*.jpg;*.png;*.bmp;"
        open.RestoreDirectory = False
        If open.ShowDialog() = DialogResult.OK Then
            Dim oldImg As Image = PictureBox1.Image
            ' Image.FromFile keeps the file open until the image is disposed. The new image is
            ' assigned before the old one is disposed, so the PictureBox never holds a disposed
            ' image.
            PictureBox1.Image = Image.FromFile(open.FileName)
            If oldImg IsNot Nothing Then oldImg.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation and does nothing when there is no image. The box is cleared before
    ''' disposal so it never paints a disposed image.
    ''' </summary>
    Private Sub CmdClearImg_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClearImg.Click
        If PictureBox1.Image Is Nothing Then Return
        If MsgBox("ต้องการเคลียร์รูปภาพ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        Dim oldImg As Image = PictureBox1.Image
        PictureBox1.Image = Nothing
        oldImg.Dispose()
    End Sub
#End Region

#Region "Member Search"
    ''' <summary>
    ''' Picks a member through the selection dialog. Any on-top privilege and TokenID from an
    ''' earlier QR token are wiped, so no discount carries over to the new member, and then totals
    ''' are recalculated. Unlike the text search, this path does not set BillContactName or
    ''' LblMemberType.
    ''' </summary>
    Private Sub CmdMemberSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdMemberSearch.Click
        Dim i As New FrmSelectMember
        If i.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim em As Member
            em = New Member(i.MemID)
            LblBuyer.Text = em("FirstName") & " " & em("LastName")
            With SO
                .MemberID = i.MemID
                .BillDiscFormula = ""
                .OnTopID = 0
                .OnTopCode = ""
                .MinNetSale = 0
                .ForACC = False
                .ForKB1 = False
                .ForGradeS = False
                .ForGradeSPC = False
                .FullPrice = False
                .LimitUse = False
                .TokenID = 0
            End With
            LblOnTopDesc.Text = "[]"
            LblBillDiscFormula.Text = "-"
            CalUpdate()
        End If
    End Sub

    ''' <summary>
    ''' One input is matched against the member ID, card number, mobile and email with OR. Val reads
    ''' leading digits only, so "12ab" compares MemberID=12, and text with no leading digits
    ''' compares MemberID=0. Single quotes are doubled in the text comparisons.
    ''' </summary>
    Public Function FindMember(ByVal Find As String) As DataTable
        Dim SQLFind As String
        SQLFind = "SELECT EMMember.*,EMBrch.BrchCode,EMMemberType.*"
        SQLFind = SQLFind & " FROM EMMember"
        SQLFind = SQLFind & " INNER JOIN EMMemberType ON EMMember.MemberTypeID=EMMemberType.MemberTypeID"
        SQLFind = SQLFind & " INNER JOIN EMBrch ON EMMember.RegBrchID=EMBrch.BrchID"
        SQLFind = SQLFind & " WHERE EMMember.MemberID=" & Val(Find.ToString)
        SQLFind = SQLFind & " OR EMMember.MemberCardNo='" & Replace(Find.ToString, "'", "''") & "'"
        SQLFind = SQLFind & " OR EMMember.Mobile='" & Replace(Find.ToString, "'", "''") & "'"
        SQLFind = SQLFind & " OR EMMember.Email='" & Replace(Find.ToString, "'", "''") & "'"
        Dim dt As DataTable = GetDataTable(SQLFind, Conn)
        Return dt
    End Function

    ''' <summary>
    ''' Returns on-top privileges for the member's type whose date window contains the database
    ''' server's current time, with both ends inclusive. Several rows can come back.
    ''' </summary>
    Public Function GetMemberPrivillege(ByVal member_id As Long) As DataTable
        Dim sql As String = ""
        sql = "SELECT EMOnTop.* FROM EMOnTop"
        sql &= " INNER JOIN EMMember ON EMOnTop.MemberTypeID=EMMember.MemberTypeID"
        sql &= " WHERE EMMember.MemberID=" & member_id
        sql &= " AND EMOnTop.DateStart<=GETDATE()"
        sql &= " AND EMOnTop.DateEnd>=GETDATE()"
        Dim dt As DataTable = GetDataTable(sql, Conn)
        Return dt
    End Function

    ''' <summary>
    ''' Finds a QR token row along with the owning member's card number. A token with no matching
    ''' member row returns nothing.
    ''' </summary>
    Public Function GetDataToken(ByVal token As String) As DataTable
        Dim dt As New DataTable
        Dim sql As String = ""
        sql = "SELECT AMMemberToken.*, EMMember.MemberCardNo FROM AMMemberToken"
        sql &= " INNER JOIN EMMember ON AMMemberToken.MemberID=EMMember.MemberID"
        sql &= " WHERE TokenNo='" & Replace(token, "'", "''") & "'"
        dt = GetDataTable(sql, Conn)
        Return dt
    End Function

    ''' <summary>
    ''' On Enter with non-blank text, any input IsNumeric accepts takes the ID, card, mobile or
    ''' email path. Anything else is treated as a QR token.
    ''' </summary>
    Private Sub TxtMemberSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtMemberSearch.KeyPress
        If e.KeyChar <> Chr(Keys.Enter) Then Exit Sub
        If TxtMemberSearch.Text.Trim = "" Then Exit Sub
        Dim em As Member
        Dim idF As Long = 0

        If Not IsNumeric(TxtMemberSearch.Text.Trim) Then 'case token id
            Dim tk As String = TxtMemberSearch.Text.Trim
            Dim len_tk As Integer = tk.Length
            Dim dtToken As New DataTable
            dtToken = GetDataToken(tk)
            If dtToken.Rows.Count = 0 Then
                MsgBox("QR Code ไม่ถูกต้อง", MsgBoxStyle.Critical)
                TxtMemberSearch.Clear()
                Return
            End If

            'check expire
            Dim tk_expire As Date = dtToken.Rows(0)("Expire")
            ' Expiry is checked against the local clock, while privilege dates use the server
            ' clock.
            If tk_expire < Date.Now Then
                MsgBox("QR Code หมดอายุ", MsgBoxStyle.Critical)
                TxtMemberSearch.Clear()
                Return
            End If

            Dim mem_id As Long = dtToken.Rows(0)("MemberID")
            ' MemberCardNo is read as text, so a card number may hold any characters.
            Dim memcard_no As String = dtToken.Rows(0)("MemberCardNo").ToString()
            Dim token_id As Long = dtToken.Rows(0)("TokenID")

            'Get Member Privillege By Token
            Dim dt As DataTable
            dt = GetMemberPrivillege(mem_id)
            ' When no privilege row exists, the SO discount fields keep whatever values they
            ' already had.
            If dt.Rows.Count > 0 Then
                Dim ontopID As Long
                Dim DiscFormula As String
                Dim MinNetSale As Single
                Dim OnTopCode As String
                Dim GradeS As String
                Dim GradeSPC As String
                Dim ACC As String
                Dim KB1 As String
                Dim FullPrice As String
                Dim LimitUse As String
                ' Only the first privilege row is applied. The flag columns are read into Strings
                ' and converted implicitly to Boolean, so a DBNull in any of them throws.
                ontopID = dt.Rows(0)("OnTopID")
                DiscFormula = dt.Rows(0)("DiscFormula")
                MinNetSale = dt.Rows(0)("MinNetSale")
                OnTopCode = dt.Rows(0)("OnTopName")
                KB1 = dt.Rows(0)("KB1")
                GradeS = dt.Rows(0)("GradeS")
                GradeSPC = dt.Rows(0)("GradeSPC")
                ACC = dt.Rows(0)("Acc")
                FullPrice = dt.Rows(0)("FullPrice")
                LimitUse = dt.Rows(0)("LimitUse")

                With SO
                    .BillDiscFormula = DiscFormula
                    .OnTopID = ontopID
                    .MinNetSale = MinNetSale
                    .ForACC = ACC
                    .ForKB1 = KB1
                    .ForGradeS = GradeS
                    .ForGradeSPC = GradeSPC
                    .FullPrice = FullPrice
                    .LimitUse = LimitUse
                    .TokenID = token_id
                End With
                ' The privilege name is shown in LblOnTopDesc. SO.OnTopCode is not assigned here.
                LblOnTopDesc.Text = OnTopCode
                LblBillDiscFormula.Text = DiscFormula
                ' Recalculates so the new discount formula and grade flags take effect before the
                ' member identity is set below.
                CalUpdate()
                dt.Dispose()
            End If


            idF = mem_id
        Else 'case regis main member number or mobile
            Dim dt As DataTable = FindMember(TxtMemberSearch.Text.Trim)
            ' Exactly one match is used directly. Zero or several matches open the selection
            ' dialog prefilled with the search text.
            If dt.Rows.Count = 1 Then
                idF = dt.Rows(0)("MemberID")
            Else
                Dim i As New FrmSelectMember
                i.TxtSearch.Text = TxtMemberSearch.Text.Trim
                If i.ShowDialog = Windows.Forms.DialogResult.OK Then
                    idF = i.MemID
                End If
            End If
            dt.Dispose()
        End If

        ' Reached with 0 when the dialog is cancelled, in which case the search text is left in
        ' the box.
        If idF = 0 Then Exit Sub
        em = New Member(idF)
        LblBuyer.Text = em("FirstName") & " " & em("LastName")
        LblMemberType.Text = em("MemberTypeName")
        ' Only the member identity and contact name change here. No CalUpdate follows, so totals
        ' reflect only the privilege step above.
        With SO
            .MemberID = em("MemberID")
            .BillContactName = em("FirstName") & " " & em("LastName")
        End With
        TxtMemberSearch.Text = ""
    End Sub

    ''' <summary>
    ''' Returns the bill to a walk-in sale. It clears the member, every on-top field, TokenID, the
    ''' discount labels and the on-top code box, then recalculates. The contact label matches
    ''' Bill.Clear's default.
    ''' </summary>
    Private Sub CmdClearMemberID_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdClearMemberID.Click
        SO.MemberID = 0
        SO.BillContactName = "เงินสด"
        LblBuyer.Text = "เงินสด"
        LblMemberType.Text = ""

        With SO
            .BillDiscFormula = ""
            .TokenID = 0
            .OnTopID = 0
            .OnTopCode = ""
            .MinNetSale = 0
            .ForACC = False
            .ForKB1 = False
            .ForGradeS = False
            .ForGradeSPC = False
            .FullPrice = False
            .LimitUse = False
        End With

        LblOnTopDesc.Text = "[]"
        LblBillDiscFormula.Text = "-"
        LblBillDiscAmnt.Text = ""
        TxtOnTopCode.Text = ""
        CalUpdate()
    End Sub
#End Region

#Region "Lost Oppo"
    Private Sub ToolStripLostOppo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripLostOppo.Click
        Dim i As New FrmLostOppo
        ' The current branch is passed in the dialog's param collection under the key "BrchID".
        i.param.Add("BrchID", PublicVar.CurBranch)
        i.ShowDialog()
    End Sub
#End Region

End Class
End Namespace
