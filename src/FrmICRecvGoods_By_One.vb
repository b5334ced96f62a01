' Receives a transfer-out stock document at the current branch and can also undo that receipt. A
' search loads the source header (DocuType 710, DocuTypeCode 2) together with its transfer record,
' checks that the destination branch is CurBranch, and fills the labels and the grid with grouped
' goods, prices and totals. CmdTrfIn calls SaveTrfIn, which marks the source as done and writes a
' receiving header (DocuTypeCode 1) plus copies of its transfer and detail rows that point back
' through RefDocuID. CancelTrfIn deletes those copies and resets the source. Both buttons depend
' on DocuID, DocuDate and dt_StockHD, which a successful search sets, and each action reruns the
' search so the screen shows the saved state.
Imports System.Data.SqlClient

Namespace POS
Public Class FrmICRecvGoods_By_One

    ''' <summary>
    ''' ID and date of the loaded source header. CmdTrfIn checks the receive date against DocuDate,
    ''' and both buttons pass DocuID on.
    ''' </summary>
    Dim DocuID As Int64
    Dim DocuDate As Date

    ''' <summary>
    ''' One joined row for the loaded document. SaveTrfIn reads DocRefID, BoxNo, DocuNo, Remark1,
    ''' BrchID, DestInveID and DestLocaID from it.
    ''' </summary>
    Dim dt_StockHD As New DataTable

    ''' <summary>
    ''' The next header ID is the table's current maximum plus one, so an empty table gives 1. It is
    ''' read before SaveTrfIn inserts anything.
    ''' </summary>
    Public Function GetICStockHDID() As Int64
        Dim dt As DataTable
        Dim sql As String

        sql = "Select ISNULL(MAX(DocuID),0) From ICStockHD"
        dt = GetDataTable(sql, Conn)

        ' For example, if the highest DocuID is 41, the new one is 42.
        GetICStockHDID = dt.Rows(0).Item(0) + 1

        dt.Dispose()
    End Function

    Public Function GetICStockHDNo() As String
        Dim dt As DataTable
        Dim sql As String
        Dim MaxRunNo As Integer
        Dim RunNo As String
        ' The year minus 2000 gives two digits and the month is zero-padded, so year part 25 and
        ' month 07 give the prefix BOXI-2507.
        Dim NoPrefix As String = "BOXI-" & (Today.Year - 2000).ToString & Format(Today, "MM")

        ' Reads the last four characters of every number issued with this month's prefix, which
        ' SaveTrfIn keeps in AppvDocuNo. The counter therefore restarts at 0001 each month, and an
        ' empty month yields 0 + 1.
        sql = "SELECT ISNULL(MAX(RIGHT(AppvDocuNo, 4)), 0) AS MaxRunNo"
        sql &= " FROM ICStockHD"
        ' Each underscore matches one character, so only numbers with exactly four characters
        ' after the prefix are counted.
        sql &= " WHERE AppvDocuNo LIKE '" & NoPrefix & "____'"
        dt = GetDataTable(sql, Conn)
        ' Val turns the four-character text into a number. For example, "0007" becomes 7, and the
        ' next number is 8.
        MaxRunNo = Val(dt.Rows(0).Item("MaxRunNo")) + 1

        ' Left-pads the counter with zeros to four digits, so 8 becomes "0008".
        RunNo = New String("0", 4 - Len(MaxRunNo.ToString)) & MaxRunNo.ToString

        GetICStockHDNo = NoPrefix & RunNo
    End Function

    ''' <summary>
    ''' FindDocuID is text because it comes from the search box or the find dialog. The button
    ''' handlers pass the Int64 DocuID, which converts implicitly.
    ''' </summary>
    Private Sub SearchTrfOutDoc(ByVal FindDocuID As String, ByVal Brchid As Int64, ByVal fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim da As New DataTable
        Dim sql As String
        Dim dr As DataRow
        Dim FindID As Int64

        ' Input that isn't a number gets the same "document not found" message as an empty result,
        ' and no query is run.
        If Not Int64.TryParse(FindDocuID, FindID) Then
            MsgBox("ไม่พบเอกสาร", MsgBoxStyle.Critical)
            Exit Sub
        End If

        sql = "Select ICStockHD.*,AMICTrfDoc.BrchID AS SrcBrchID,AMICTrfDoc.DestBrchID,EMBrch.BrchCode AS SrcBrch,EMBrch_1.BrchCode AS DestBrch"
        sql &= ",AMICTrfDoc.DestInveID,AMICTrfDoc.DestLocaID From ICStockHD"
        sql &= " INNER JOIN AMICTrfDoc ON ICStockHD.DocRefID=AMICTrfDoc.TrfDocuID"
        sql &= " INNER JOIN EMBrch ON AMICTrfDoc.BrchID=EMBrch.BrchID"
        sql &= " INNER JOIN EMBrch AS EMBrch_1 ON AMICTrfDoc.DestBrchID=EMBrch_1.BrchID"
        sql &= " Where ICStockHD.DocuID = " & FindID
        ' Only headers with DocuTypeCode 2 qualify. The receiving headers that SaveTrfIn writes
        ' use code 1, so they can't be loaded as a source.
        sql &= " AND ICStockHD.DocuType=710"
        sql &= " AND ICStockHD.DocuTypeCode=2"
        Dim found As DataTable = GetDataTable(sql, Conn)

        If found.Rows.Count = 0 Then
            MsgBox("ไม่พบเอกสาร", MsgBoxStyle.Critical)
            found.Dispose()
            Exit Sub
        End If

        ' The check is against CurBranch, not the Brchid argument. A document bound for another
        ' branch is rejected, and the message names its destination.
        If found.Rows(0).Item("DestBrchID") <> CurBranch Then
            MsgBox("เอกสารนี้ไม่ตรงกับสาขาที่ระบุ <" & found.Rows(0).Item("DestBrch") & ">", MsgBoxStyle.Critical)
            found.Dispose()
            Exit Sub
        End If

        ' These are set only once the document passes both checks, so the document shown stays the
        ' one CmdTrfIn and CmdCancelTrfIn act on.
        dt_StockHD = found
        DocuID = dt_StockHD.Rows(0).Item("DocuID")
        DocuDate = dt_StockHD.Rows(0).Item("DocuDate")

        ' Fetches the source header and any receiving headers that reference it. Sorting by
        ' DocuTypeCode descending puts the source (2) in row 0 and a receiving header (1) after
        ' it.
        sql = "Select ICStockHD.* From ICStockHD"
        sql &= " Where ICStockHD.DocuID=" & DocuID
        sql &= " OR ICStockHD.RefDocuID=" & DocuID
        sql &= " Order By ICStockHD.DocuTypeCode DESC"
        da = GetDataTable(sql, Conn)

        LblDocNo.Text = da.Rows(0).Item("DocuNo")
        LblTrfOutDate.Text = da.Rows(0).Item("DocuDate")

        ' Status Y is what SaveTrfIn writes to the source. In that case row 1 is the receiving
        ' header, whose PermitDate holds the chosen receive date.
        If da.Rows(0).Item("DocuStatus") = "Y" Then
            LblDocStatus.Text = "โอนของแล้ว"
            LblDocStatus.ForeColor = Color.Blue

            LblTrfInDate.Text = da.Rows(1).Item("PermitDate")

            CmdTrfIn.Enabled = False
            CmdCancelTrfIn.Enabled = True
            TxtTrfInDate.Enabled = False
            TxtTrfInDate.Value = da.Rows(1).Item("PermitDate")
        Else
            LblDocStatus.Text = "รอโอน"
            LblDocStatus.ForeColor = Color.Red
            LblTrfInDate.Text = ""

            ' Enables only receiving, never cancelling, and defaults the receive date to today.
            CmdTrfIn.Enabled = True
            CmdCancelTrfIn.Enabled = False
            TxtTrfInDate.Enabled = True
            TxtTrfInDate.Value = Date.Today
        End If

        ' Sums GoodQty2 per good and unit. Because every join is an inner join, a good without a
        ' class, grade, type or price row drops out of the grid.
        sql = "Select EMGood.GoodID,EMGood.GoodCode,EMGoodUnit.GoodUnitCode,ICStockTransfer.GoodUnitID2,Sum(ICStockTransfer.GoodQty2) AS SumGoodQty2"
        sql &= ",EMGoodGrade.GoodGradeCode,EMGoodGrade.DiscPer,EMGoodClass.GoodClassCode,EMGoodType.GoodTypeName,EMGoodMultiPrice.GoodPrice1 From ICStockHD"
        sql &= " INNER JOIN ICStockTransfer ON ICStockHD.DocuID=ICStockTransfer.DocuID"
        sql &= " INNER JOIN EMGood ON ICStockTransfer.GoodID=EMGood.GoodID"
        sql &= " INNER JOIN EMGoodUnit ON ICStockTransfer.GoodUnitID2=EMGoodUnit.GoodUnitID"
        sql &= " INNER JOIN EMGoodClass ON EMGood.GoodClassID=EMGoodClass.GoodClassID"
        sql &= " INNER JOIN EMGoodGrade ON EMGood.GoodGradeID=EMGoodGrade.GoodGradeID"
        sql &= " INNER JOIN EMGoodType ON EMGood.GoodTypeID=EMGoodType.GoodTypeID"
        sql &= " INNER JOIN EMGoodMultiPrice ON EMGood.GoodID=EMGoodMultiPrice.GoodID"
        sql &= " Where ICStockHD.DocuID=" & DocuID
        sql &= " Group By EMGood.GoodID,EMGood.GoodCode,ICStockTransfer.GoodUnitID2,EMGoodUnit.GoodUnitCode,EMGoodGrade.GoodGradeCode"
        sql &= ",EMGoodGrade.DiscPer,EMGoodClass.GoodClassCode,EMGoodType.GoodTypeName,EMGoodMultiPrice.GoodPrice1"
        sql &= " Order By EMGoodClass.GoodClassCode,EMGood.GoodCode"
        da = GetDataTable(sql, Conn)

        ' Dropping to the header row first clears old data and any earlier subtotal row. The grid
        ' is then sized to one row per good.
        fg.Rows.Count = 1
        fg.Rows.Count = da.Rows.Count + 1

        fg.SubtotalPosition = C1.Win.C1FlexGrid.SubtotalPositionEnum.BelowData

        For Each dr In da.Rows

            ' Grid row 0 is the header, so data row n goes to grid row n + 1.
            fg(da.Rows.IndexOf(dr) + 1, "No") = da.Rows.IndexOf(dr) + 1
            fg(da.Rows.IndexOf(dr) + 1, "GoodID") = dr.Item("GoodID")
            fg(da.Rows.IndexOf(dr) + 1, "GoodCode") = "(" & dr.Item("GoodClassCode") & ") " & dr.Item("GoodCode") & " (" & dr.Item("GoodTypeName") & ") (" & dr.Item("GoodGradeCode") & ")"
            fg(da.Rows.IndexOf(dr) + 1, "Qty") = Format(dr.Item("SumGoodQty2"), "#,##0")
            fg(da.Rows.IndexOf(dr) + 1, "Unit") = dr.Item("GoodUnitCode")
            fg(da.Rows.IndexOf(dr) + 1, "GoodUnitID") = dr.Item("GoodUnitID2")
            fg(da.Rows.IndexOf(dr) + 1, "GoodPrice") = Format(dr.Item("GoodPrice1"), "#,##0.00")
            ' DiscPer is a fraction. For example, 0.15 displays as "15 %".
            fg(da.Rows.IndexOf(dr) + 1, "Disc") = (dr.Item("DiscPer") * 100).ToString & " %"
            ' The amount is price × quantity × (1 − discount). For example, 200 × 3 × (1 − 0.1)
            ' shows as 540.00.
            fg(da.Rows.IndexOf(dr) + 1, "GoodAmnt") = Format(dr.Item("GoodPrice1") * dr.Item("SumGoodQty2") * (1 - dr.Item("DiscPer")), "#,##0.00")

        Next

        ' Group -1 with SubtotalPosition BelowData adds one grand-total row under the data for Qty
        ' and for GoodAmnt.
        fg.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, -1, "", "Qty", "Total")
        fg.Subtotal(C1.Win.C1FlexGrid.AggregateEnum.Sum, -1, "", "GoodAmnt", "Total")

        fg.AutoSizeCols()

    End Sub

    ''' <summary>
    ''' The steps run in this order: get the new ID and number, mark the source as done, insert the
    ''' receiving header, copy the transfer rows, zero the source's remaining quantities, then copy
    ''' the detail rows with the destination stock location. dt_StockHD must already hold the
    ''' document passed in.
    ''' </summary>
    Private Sub SaveTrfIn(ByVal SaveDocuID As Int64)
        Dim cmd As New SqlClient.SqlCommand
        Dim da As SqlDataAdapter
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim sql As String
        Dim cmdsave As New SqlClient.SqlCommandBuilder
        Dim ds As New DataSet
        Dim NewDocuDate As Date
        Dim NewDocuID As Int64
        Dim StockHDNo As String

        NewDocuID = GetICStockHDID()
        StockHDNo = GetICStockHDNo()

        cmd.Connection = Conn

        ' SearchTrfOutDoc reads DocuStatus 'Y' to show the transferred state and to switch which
        ' button is enabled.
        sql = "UPDATE ICStockHD SET TransferFlag='Y'"
        sql &= ",DocuStatus='Y'"
        sql &= " Where DocuID=" & SaveDocuID
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        ' The header keeps the source's DocuDate and takes the chosen receive date as PermitDate.
        ' The detail rows below use the permit date.
        NewDocuDate = dt_StockHD.Rows(0).Item("DocuDate")
        Dim NewPermitDate As Date = TxtTrfInDate.Value

        sql = "INSERT INTO ICStockHD (DocuID,BrchID,DocRefID,BoxNo,DocuType,DocuTypeCode,DocuDate,DocuNo,Remark1,StockFlag,TransferFlag,RemaAmnt,ICFlag,GLFlag,DocuStatus"
        sql &= ",PermitDate,AppvFlag,RefDocuID,AppvDocuNo,AppvRemark1,CancelFlag,AddCostFlag,RefBrchID,PostGL,JobFlag,JCFlag,AlertFlag,ComName,SaveUser) VALUES("
        sql &= NewDocuID
        sql &= "," & CurBranch
        sql &= "," & dt_StockHD.Rows(0).Item("DocRefID")
        sql &= "," & dt_StockHD.Rows(0).Item("BoxNo")
        sql &= ",710"
        sql &= ",1"
        ' Dates are written as month/day/year literals with no time part.
        sql &= ",'" & NewDocuDate.Month & "/" & NewDocuDate.Day & "/" & NewDocuDate.Year & "'"                     'DocuDate
        sql &= ",@DocuNo"                           'DocuNo
        sql &= ",@Remark1"                               'Remark
        sql &= ",1"                               'StockFlag
        sql &= ",'Y'"                               'TransferFlag
        sql &= ",0"                               'RemaAmnt
        sql &= ",'N'"                               'ICFlag
        sql &= ",'N'"                               'GLFlag
        sql &= ",'N'"                               'DocuStatus
        sql &= ",'" & NewPermitDate.Month & "/" & NewPermitDate.Day & "/" & NewPermitDate.Year & "'"         'PermitDate
        sql &= ",'C'"                               'AppvFlag
        ' This back-link is how SearchTrfOutDoc and CancelTrfIn find the receiving header.
        sql &= "," & SaveDocuID                    'RefDocuID
        ' The generated month-based number is stored here, which is where GetICStockHDNo looks for
        ' the last counter.
        sql &= ",'" & StockHDNo & "'"               'AppvDocuNo
        sql &= ",@Remark1"               'AppvRemark1
        sql &= ",'N'"                               'CancelFlag
        sql &= ",'N'"                               'AddCostFlag
        sql &= "," & dt_StockHD.Rows(0).Item("BrchID")    'RefBrchID
        sql &= ",'N'"                               'PostGL
        sql &= ",1"                               'JobFlag
        sql &= ",'N'"                               'JCFlag
        sql &= ",'N'"                               'AlertFlag
        sql &= ",'" & GetComputerName() & "'"       'ComName
        sql &= ",''"                               'SaveUser
        sql &= ")"
        cmd.CommandText = sql
        ' Appending "" turns a null DocuNo or Remark1 into an empty string.
        cmd.Parameters.AddWithValue("@DocuNo", dt_StockHD.Rows(0).Item("DocuNo") & "")
        cmd.Parameters.AddWithValue("@Remark1", dt_StockHD.Rows(0).Item("Remark1") & "")
        cmd.ExecuteNonQuery()
        ' Clearing the parameters keeps the later UPDATE on the same command from carrying them.
        cmd.Parameters.Clear()

        'Save StockTransfer
        sql = "Select * From ICStockTransfer"
        sql &= " Where DocuID=" & SaveDocuID
        sql &= " Order By ListNo"
        dt = GetDataTable(sql, Conn)
        ' The 0<>0 filter returns no rows but still gives the adapter the table's schema. Fill
        ' then creates an empty table with matching columns, and the command builder can produce
        ' an INSERT from it.
        da = New SqlDataAdapter("Select * From ICStockTransfer Where 0<>0", Conn)
        da.Fill(ds, "ICStockTransfer")

        For Each dr In dt.Rows
            Dim drNew As DataRow
            drNew = ds.Tables("ICStockTransfer").NewRow
            ' Copies by column position. This works because both tables come from SELECT * on the
            ' same table.
            For i As Int32 = 0 To dt.Columns.Count - 1
                drNew(i) = dr(i)
            Next i

            drNew("DocuID") = NewDocuID
            drNew("SrceFlag") = "Y"
            drNew("StockFlag") = 1
            drNew("PostStock") = "Y"
            drNew("GoodRemaQty2") = dr.Item("GoodRemaQty2")
            drNew("GoodStockRemaQty") = dr.Item("GoodStockRemaQty")
            drNew("RefDocuID") = SaveDocuID
            drNew("RefListNo") = dr.Item("ListNo")
            drNew("RefDocuType") = 710

            ds.Tables("ICStockTransfer").Rows.Add(drNew)

            ' Update runs on every pass. Rows already posted become Unchanged, so each pass
            ' inserts only the row just added.
            cmdsave = New SqlClient.SqlCommandBuilder(da)
            da.Update(ds, "ICStockTransfer")
        Next

        ' The source's remaining quantities drop to zero. CancelTrfIn restores them to GoodQty2.
        sql = "UPDATE ICStockTransfer Set GoodRemaQty2=0"
        sql &= ",GoodStockRemaQty=0"
        sql &= " Where DocuID=" & SaveDocuID
        cmd.CommandText = sql
        cmd.ExecuteNonQuery()

        'Save StockDetail
        sql = "Select * From ICStockDetail"
        sql &= " Where DocuID=" & SaveDocuID
        sql &= " AND DocuType=710"
        sql &= " Order By ListNo"
        dt = GetDataTable(sql, Conn)
        da = New SqlDataAdapter("Select * From ICStockDetail Where 0<>0", Conn)
        ' The same DataSet gets a second table, so the ICStockTransfer rows above are not posted
        ' again.
        da.Fill(ds, "ICStockDetail")

        For Each dr In dt.Rows
            Dim drNew As DataRow
            drNew = ds.Tables("ICStockDetail").NewRow
            For i As Int32 = 0 To dt.Columns.Count - 1
                drNew(i) = dr(i)
            Next i

            drNew("DocuID") = NewDocuID
            drNew("BrchID") = CurBranch
            drNew("InveID") = dt_StockHD.Rows(0).Item("DestInveID")
            drNew("LocaID") = dt_StockHD.Rows(0).Item("DestLocaID")
            drNew("DocuTypeCode") = 1
            ' Flips the sign of the copied quantity, so a copied value of -5 becomes 5.
            drNew("RemaQty") = drNew("RemaQty") * -1
            drNew("DocuDate") = NewPermitDate
            drNew("DocuNo") = StockHDNo
            drNew("DocuID") = NewDocuID
            drNew("StockFlag") = 1
            drNew("SaveTime") = Now

            ds.Tables("ICStockDetail").Rows.Add(drNew)

            cmdsave = New SqlClient.SqlCommandBuilder(da)
            da.Update(ds, "ICStockDetail")

        Next

        ds.Dispose()
        dt.Dispose()

        da.Dispose()
        cmdsave.Dispose()
        cmd.Dispose()

    End Sub

    ''' <summary>
    ''' Handles every header whose RefDocuID is the cancelled ID: it deletes that header's detail
    ''' and transfer rows, then the header itself. If there is no such header, the loop never runs
    ''' and the source keeps status Y.
    ''' </summary>
    Private Sub CancelTrfIn(ByVal CancelDocuID As Int64)
        Dim cmd As New SqlClient.SqlCommand
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim sql As String

        sql = "Select * From ICStockHD"
        sql &= " Where RefDocuID=" & CancelDocuID
        sql &= " Order by DocuID"
        dt = GetDataTable(sql, Conn)

        cmd.Connection = Conn

        For Each dr In dt.Rows
            ' Child rows are removed before their header row.
            sql = "DELETE From ICStockDetail"
            sql &= " Where DocuID=" & dr.Item("DocuID")
            sql &= " AND DocuType=710"
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "DELETE From ICStockTransfer"
            sql &= " Where DocuID=" & dr.Item("DocuID")
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "DELETE From ICStockHD"
            sql &= " Where DocuID=" & dr.Item("DocuID")
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            ' Puts back the remaining quantities that SaveTrfIn zeroed and sets the status to 'N',
            ' so the search shows the document as waiting again. Both updates touch the source
            ' only.
            sql = "UPDATE ICStockTransfer Set GoodRemaQty2=GoodQty2"
            sql &= ",GoodStockRemaQty=GoodQty2"
            sql &= " Where DocuID=" & CancelDocuID
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()

            sql = "UPDATE ICStockHD Set TransferFlag='N'"
            sql &= ",DocuStatus='N'"
            sql &= " Where DocuID=" & CancelDocuID
            cmd.CommandText = sql
            cmd.ExecuteNonQuery()
        Next

        cmd.Dispose()
        dt.Dispose()

    End Sub

    ''' <summary>
    ''' Each accepted scan appends a new row with Qty 1. Scanning the same good twice gives two
    ''' rows, not a larger quantity.
    ''' </summary>
    Private Sub InsertToGrid(ByVal Barcode As String, ByRef fg As C1.Win.C1FlexGrid.C1FlexGrid)
        Dim gd As New Goods(Barcode)

        If Not gd.Found() Then
            MsgBox("ไม่พบสินค้า", MsgBoxStyle.Critical)
            Exit Sub
        End If

        'ChkLockGoodsID
        If ChkLockGoods(gd.GetGoodData("GoodID"), GetServerTime) = True Then
            MsgBox("สินค้ารุ่นนี้ถูกระงับการเติมของ ไม่สามารถเติมได้", MsgBoxStyle.Critical)
            Exit Sub
        End If

        fg.Rows.Count += 1
        fg(fg.Rows.Count - 1, "No") = fg.Rows.Count - 1
        fg(fg.Rows.Count - 1, "GoodID") = gd.GetGoodData("GoodID")
        fg(fg.Rows.Count - 1, "GoodCode") = gd.GetGoodData("GoodCode")
        fg(fg.Rows.Count - 1, "GoodName") = gd.GetGoodData("GoodName1")
        fg(fg.Rows.Count - 1, "Qty") = 1
        fg(fg.Rows.Count - 1, "Unit") = gd.GetGoodData("GoodUnitCode")
        fg(fg.Rows.Count - 1, "GoodUnitID") = gd.GetGoodData("GoodUnitID")
        fg.SetCellStyle(fg.Rows.Count - 1, fg.Cols("Qty").Index, "Qty")
        fg.AutoSizeCols()

    End Sub

    ''' <summary>
    ''' Returns True when any design-grade header covering this good's design has IssueDate on or
    ''' before the date and EffectDate on or after it. Only the date part is sent, so the time in
    ''' TrfDate doesn't matter.
    ''' </summary>
    Public Function ChkLockGoods(ByVal GoodID As Int64, ByVal TrfDate As Date) As Boolean
        'FindGoodID
        Dim dt As DataTable
        Dim sql As String
        Dim Count As Integer

        sql = "Select * From AMSetDesignGradeHD"
        sql &= " INNER JOIN AMSetDesignGradeDT ON AMSetDesignGradeHD.DocuID=AMSetDesignGradeDT.DocuID"
        sql &= " INNER JOIN EMGoodDesign ON AMSetDesignGradeDT.GoodDesignID=EMGoodDesign.GoodDesignID"
        sql &= " INNER JOIN EMGood ON EMGoodDesign.GoodDesignID=EMGood.GoodDesignID"
        sql &= " Where GoodID=" & GoodID
        sql &= " AND AMSetDesignGradeHD.IssueDate<='" & TrfDate.Month & "/" & TrfDate.Day & "/" & TrfDate.Year & "'"
        sql &= " AND AMSetDesignGradeHD.EffectDate>='" & TrfDate.Month & "/" & TrfDate.Day & "/" & TrfDate.Year & "'"
        dt = GetDataTable(sql, Conn)
        Count = dt.Rows.Count
        dt.Dispose()

        If Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    Private Sub TxtSearchDocNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtSearchDocNo.KeyPress

        ' Only the Enter key (character 13) starts a search. The box is cleared afterwards whether
        ' or not a document was found.
        If e.KeyChar <> Microsoft.VisualBasic.ChrW(13) Then Exit Sub

        SearchTrfOutDoc(TxtSearchDocNo.Text, CurBranch, fgTrfItem)

        TxtSearchDocNo.Text = ""

    End Sub

    Private Sub FrmICRecvGoods_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Keeps only the header row and lays out the ten columns by name.
        fgTrfItem.Rows.Count = 1
        ' These names are the keys InsertToGrid and SearchTrfOutDoc write to. GoodID and GoodUnitID
        ' stay hidden but keep their values.
        fgTrfItem.Cols.Count = 10
        fgTrfItem.Cols(0).Name = "No"
        fgTrfItem.Cols(1).Name = "GoodID"
        fgTrfItem.Cols(2).Name = "GoodCode"
        fgTrfItem.Cols(3).Name = "GoodName"
        fgTrfItem.Cols(4).Name = "Qty"
        fgTrfItem.Cols(5).Name = "Unit"
        fgTrfItem.Cols(6).Name = "GoodUnitID"
        fgTrfItem.Cols(7).Name = "GoodPrice"
        fgTrfItem.Cols(8).Name = "Disc"
        fgTrfItem.Cols(9).Name = "GoodAmnt"
        fgTrfItem.Cols("GoodID").Visible = False
        fgTrfItem.Cols("GoodUnitID").Visible = False

        fgTrfItem.Cols("No").Caption = "No"
        fgTrfItem.Cols("GoodCode").Caption = "รหัสสินค้า"
        fgTrfItem.Cols("GoodName").Caption = "รายละเอียด"
        fgTrfItem.Cols("Qty").Caption = "จำนวน"
        fgTrfItem.Cols("Unit").Caption = "หน่วย"

    End Sub

    Private Sub FrmICRecvGoods_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        ' Puts the grid just under the barcode box, lines it up with GroupBox1, and leaves a
        ' 50-pixel margin at the bottom of the form.
        fgTrfItem.Top = TxtBarcode.Top + TxtBarcode.Height + 5
        fgTrfItem.Left = GroupBox1.Left
        fgTrfItem.Width = GroupBox1.Width
        fgTrfItem.Height = Me.Height - fgTrfItem.Top - 50

    End Sub

    Private Sub CmdTrfIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdTrfIn.Click

        ' Rejects a receive date earlier than the source document's date. Equal dates are allowed.
        If DocuDate > TxtTrfInDate.Value Then
            MsgBox("วันที่โอนเข้ามาก่อนวันที่ยิงออก ไม่สามารถบันทึกได้", MsgBoxStyle.Critical)
            Exit Sub
        End If

        If MsgBox("ต้องการโอนสินค้าเข้าหน้าร้าน", MsgBoxStyle.Question + vbYesNo) = vbNo Then
            Exit Sub
        End If

        ' SaveTrfIn reads the loaded dt_StockHD. The search that follows reloads the labels,
        ' buttons and grid from the database.
        SaveTrfIn(DocuID)
        SearchTrfOutDoc(DocuID, CurBranch, fgTrfItem)
        MsgBox("บันทึกเรียบร้อย", MsgBoxStyle.Information)

    End Sub

    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim TrfDocID As String

        ' Uses the dialog's default instance. FindTrfDocID is read only when the dialog wasn't
        ' cancelled.
        FrmICFindDocIn.ShowDialog()

        If FrmICFindDocIn.DialogResult = Windows.Forms.DialogResult.Cancel Then Exit Sub

        TrfDocID = FrmICFindDocIn.FindTrfDocID

        SearchTrfOutDoc(TrfDocID, CurBranch, fgTrfItem)

    End Sub

    Private Sub CmdCancelTrfIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancelTrfIn.Click

        If MsgBox("ต้องการยกเลิกโอนสินค้าเข้าหน้าร้าน", MsgBoxStyle.Question + vbYesNo) = vbNo Then
            Exit Sub
        End If

        ' Runs after confirmation only. The search that follows shows the document as waiting
        ' again, provided a receiving header was found and removed.
        CancelTrfIn(DocuID)
        SearchTrfOutDoc(DocuID, CurBranch, fgTrfItem)
        MsgBox("ยกเลิกเรียบร้อย", MsgBoxStyle.Information)

    End Sub

    Private Sub TxtBarcode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBarcode.KeyPress

        If e.KeyChar <> Microsoft.VisualBasic.ChrW(13) Then Exit Sub

        ' Only the length is checked. Anything other than exactly 13 characters is rejected before
        ' the goods lookup runs, and the text is left in the box.
        If TxtBarcode.Text.Length <> 13 Then
            MsgBox("บาร์โค้ดไม่ถูกต้อง", MsgBoxStyle.Critical)
            Exit Sub
        End If

        InsertToGrid(TxtBarcode.Text, fgTrfItem)

        TxtBarcode.Clear()

    End Sub

End Class
End Namespace
