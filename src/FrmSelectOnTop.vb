' Shows the on-top promotions that are valid today for this branch in a grid, and returns the
' chosen one as a pipe-delimited string. On load, the grid columns are set up and LoadOnTop fills
' the grid from the database. BenefitSale must be set before the form loads, because it decides
' whether member or non-member promotions are queried. Double-clicking a row or pressing Enter
' packs that row into OnTopDetail and sets DialogResult to OK. Flag columns pass through the grid
' as the letters P and O, and the selection handler turns them back into booleans.
Imports C1.Win.C1FlexGrid

Namespace POS
Public Class FrmSelectOnTop

    ''' <summary>
    ''' Holds the result after a selection, as ten fields joined by pipes, such as
    ''' "5|formula|500|name|True|False|False|True|False|True".
    ''' </summary>
    Public OnTopDetail As String
    Public BenefitSale As Boolean = False

    Private Sub FrmSelectOnTop_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With fgOnTop
            ' One row leaves only the header row. Column 0 gets no name, so named columns start at
            ' index 1.
            .Rows.Count = 1
            .Cols.Count = 15

            fgOnTop.Cols(1).Name = "ID"
            fgOnTop.Cols(2).Name = "Code"
            fgOnTop.Cols(3).Name = "Name"
            fgOnTop.Cols(4).Name = "Desc"
            fgOnTop.Cols(5).Name = "DateStart"
            fgOnTop.Cols(6).Name = "DateEnd"
            fgOnTop.Cols(7).Name = "DiscFormula"
            fgOnTop.Cols(8).Name = "MinNetSale"
            fgOnTop.Cols(9).Name = "KB1"
            fgOnTop.Cols(10).Name = "GradeS"
            fgOnTop.Cols(11).Name = "GradeSPC"
            fgOnTop.Cols(12).Name = "ACC"
            fgOnTop.Cols(13).Name = "FullPrice"
            fgOnTop.Cols(14).Name = "LimitUse"

            .Cols("ID").Visible = False
            .Cols("Code").Caption = "Code"
            .Cols("Name").Caption = "Name"
            .Cols("Desc").Caption = "Description"
            .Cols("DateStart").Caption = "Start"
            .Cols("DateEnd").Caption = "End"
            .Cols("DiscFormula").Caption = "Discount"
            .Cols("MinNetSale").Caption = "ยอดขั้นต่ำ"
            .Cols("KB1").Caption = "KB1"
            .Cols("GradeS").Caption = "สินค้า S"
            .Cols("GradeSPC").Caption = "สินค้า SPC"
            .Cols("ACC").Caption = "ACC"
            .Cols("FullPrice").Caption = "จากราคาเต็ม"
            .Cols("LimitUse").Caption = "ใช้ซ้ำ"

            .Cols("MinNetSale").Format = "n2"

            .Cols("KB1").TextAlign = TextAlignEnum.CenterCenter
            .Cols("GradeS").TextAlign = TextAlignEnum.CenterCenter
            .Cols("GradeSPC").TextAlign = TextAlignEnum.CenterCenter
            .Cols("ACC").TextAlign = TextAlignEnum.CenterCenter
            .Cols("FullPrice").TextAlign = TextAlignEnum.CenterCenter
            .Cols("LimitUse").TextAlign = TextAlignEnum.CenterCenter

            ' Flag cells hold P or O, which this font draws as symbols instead of letters.
            .Cols("KB1").Style.Font = New Font("Wingdings 2", 16, FontStyle.Bold)
            .Cols("GradeS").Style.Font = New Font("Wingdings 2", 16, FontStyle.Bold)
            .Cols("GradeSPC").Style.Font = New Font("Wingdings 2", 16, FontStyle.Bold)
            .Cols("ACC").Style.Font = New Font("Wingdings 2", 16, FontStyle.Bold)
            .Cols("FullPrice").Style.Font = New Font("Wingdings 2", 16, FontStyle.Bold)
            .Cols("LimitUse").Style.Font = New Font("Wingdings 2", 16, FontStyle.Bold)
        End With
        LoadOnTop(fgOnTop)
    End Sub

    Private Sub LoadOnTopBenefit(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)

    End Sub
    Private Sub LoadOnTop(ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        ' The left join returns one row per branch link, and ISNULL turns a promotion with no
        ' links into branch 0. The filter keeps only active promotions whose start and end dates
        ' surround the current server time.
        Dim S As String = "Select EMOnTop.*, ISNULL(EMOnTopBrch.BrchID,0) AS BrchID From EMOnTop"
        S &= " LEFT OUTER JOIN EMOnTopBrch ON EMOnTop.OnTopID = EMOnTopBrch.OnTopID"
        S &= " WHERE EMOnTop.DateStart<=GETDATE() AND EMOnTop.DateEnd>=GETDATE()"

        S &= " AND EMOnTop.Active=1"


        ' The member flag must match BenefitSale, so member promotions and ordinary promotions
        ' never appear in the same list.
        If BenefitSale Then
            S &= " AND EMOnTop.ForMember=1"
        Else
            S &= " AND EMOnTop.ForMember=0"
        End If


        S &= " ORDER BY EMOnTop.OnTopID"
        Dim Dt As DataTable = GetDataTable(S, Conn)

        ' Resetting to the header row means a repeated load replaces the rows instead of adding to
        ' them.
        fg.Rows.Count = 1
        For Each dr As DataRow In Dt.Rows
            ' A row is kept when the promotion applies to all branches or its linked branch equals
            ' CurBranch. For example, with CurBranch 3, the rows for branch 2 and branch 0 are
            ' skipped unless AllBrch is true.
            If dr("AllBrch") Or dr("BrchID") = CurBranch Then
                fg.Rows.Count += 1
                fg(fg.Rows.Count - 1, "ID") = dr("OnTopID")
                fg(fg.Rows.Count - 1, "Code") = dr("OnTopCode")
                fg(fg.Rows.Count - 1, "Name") = dr("OnTopName")
                fg(fg.Rows.Count - 1, "Desc") = dr("OnTopDesc")
                fg(fg.Rows.Count - 1, "DateStart") = Format(dr("DateStart"), "dd/MM/yyyy")
                fg(fg.Rows.Count - 1, "DateEnd") = Format(dr("DateEnd"), "dd/MM/yyyy")
                fg(fg.Rows.Count - 1, "DiscFormula") = dr("DiscFormula")
                fg(fg.Rows.Count - 1, "MinNetSale") = dr("MinNetSale")
                ' True becomes P and false becomes O. The double-click handler compares against P
                ' to recover the boolean.
                fg(fg.Rows.Count - 1, "KB1") = IIf(dr("KB1"), "P", "O")
                fg(fg.Rows.Count - 1, "GradeS") = IIf(dr("GradeS"), "P", "O")
                fg(fg.Rows.Count - 1, "GradeSPC") = IIf(dr("GradeSPC"), "P", "O")
                fg(fg.Rows.Count - 1, "ACC") = IIf(dr("ACC"), "P", "O")
                fg(fg.Rows.Count - 1, "FullPrice") = IIf(dr("FullPrice"), "P", "O")
                fg(fg.Rows.Count - 1, "LimitUse") = IIf(dr("LimitUse"), "P", "O")
            End If
        Next

        fg.AutoSizeCols()
    End Sub

    Private Sub fgOnTop_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgOnTop.DoubleClick
        Dim KB1 As Boolean = False, GradeS As Boolean = False
        Dim GradeSPC As Boolean = False, ACC As Boolean = False, FullPrice As Boolean = False
        Dim LimitUse As Boolean = False


        ' Row below 1 means the header row or no selection, so nothing is returned.
        If fgOnTop.Rows.Count < 1 Then Exit Sub
        If fgOnTop.Row < 1 Then Exit Sub

        If fgOnTop(fgOnTop.Row, "KB1") = "P" Then KB1 = True
        If fgOnTop(fgOnTop.Row, "GradeS") = "P" Then GradeS = True
        If fgOnTop(fgOnTop.Row, "GradeSPC") = "P" Then GradeSPC = True
        If fgOnTop(fgOnTop.Row, "ACC") = "P" Then ACC = True
        If fgOnTop(fgOnTop.Row, "FullPrice") = "P" Then FullPrice = True
        If fgOnTop(fgOnTop.Row, "LimitUse") = "P" Then LimitUse = True

        ' The field order here is ID, discount, minimum sale, name, then the six flags.
        ' Boolean.ToString gives True or False.
        OnTopDetail = fgOnTop(fgOnTop.Row, "ID")
        OnTopDetail &= "|" & fgOnTop(fgOnTop.Row, "DiscFormula")
        OnTopDetail &= "|" & fgOnTop(fgOnTop.Row, "MinNetSale")
        OnTopDetail &= "|" & fgOnTop(fgOnTop.Row, "Name")
        OnTopDetail &= "|" & KB1.ToString
        OnTopDetail &= "|" & GradeS.ToString
        OnTopDetail &= "|" & GradeSPC.ToString
        OnTopDetail &= "|" & ACC.ToString
        OnTopDetail &= "|" & FullPrice.ToString
        OnTopDetail &= "|" & LimitUse.ToString

        ' Setting DialogResult closes a form that was shown with ShowDialog, and tells the caller
        ' that OnTopDetail is filled.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub fgOnTop_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles fgOnTop.KeyPress
        ' Enter (character 13) reuses the double-click path, so keyboard and mouse selection give
        ' the same result.
        If e.KeyChar = ChrW(13) Then
            fgOnTop_DoubleClick(sender, e)
        End If
    End Sub
End Class
End Namespace
