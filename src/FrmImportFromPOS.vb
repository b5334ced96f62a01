' Copies posted, non-cancelled POS sale receipts for a date range into the SOInvHD, SP_STKSaleDT
' and SP_STKTransDetail tables. On load the form reads POS connection settings from config.ini,
' writing defaults when the file or a key is missing, then opens ConnPOS and disables the import
' button if the connection is closed. CmdImport_Click passes the chosen date as both range ends to
' ImportSaleData. ImportSaleData does every read and write through ConnPOS and returns a text
' naming the lines whose goods lookup returned 0.
Imports System.IO
Imports System.Data.SqlClient

Namespace POS
Public Class FrmImportFromPOS
    Dim ConnPOS As New SqlConnection
    Private ConfigPOS As String = "POS"
    Private dbServerPOS As String
    Private dbNamePOS As String
    Private dbUserPOS As String
    Private dbPassPOS As String

    Dim POSOpt As New POSOption


    ''' <summary>
    ''' Next header ID is the highest DocID plus one, read from the SOInvHD the import writes
    ''' (ConnPOS); an empty table gives 1, and a highest ID of 41 gives 42.
    ''' </summary>
    Private Function GetNewSOInvID() As Long
        Dim Cmd As New SqlCommand
        Dim NewID As Long

        Cmd.CommandText = "Select ISNULL(MAX(DocID),0) AS MaxID From SOInvHD"
        Cmd.Connection = ConnPOS
        ' ISNULL in the query means the scalar is never DBNull, so the conversion to Long always
        ' gets a number; ConnPOS must already be open.
        NewID = Cmd.ExecuteScalar()
        NewID += 1
        Cmd.Dispose()
        Cmd = Nothing

        Return NewID


    End Function

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. it's becomes
    ''' it''s; Convert.ToString turns DBNull into an empty string.
    ''' </summary>
    Private Function SqlText(ByVal Value As Object) As String
        Return Replace(Convert.ToString(Value), "'", "''")
    End Function

    Function ImportSaleData(ByVal StartDate As Date, ByVal StopDate As Date) As String
        Dim Cmd As New SqlCommand
        Dim Sql As String
        Dim dtbl As DataTable, dtbl2 As DataTable, dtbl3 As DataTable
        Dim rc2 As DataRow
        Dim NewID As Long
        Dim SaleDate As Date
        Dim rc As DataRow
        Dim G As Goods
        Dim GoodID As Long
        Dim ErrStr As String = ""

        Cmd.Connection = ConnPOS
        Sql = "Select POSSaleHD.* From POSSaleHD"
        ' The join keeps a receipt when any of its lines matches the option's InveCode and
        ' LocaCode, and repeats the header row once per matching line.
        Sql &= " INNER JOIN POSSaleDT ON POSSaleHD.DocuID=POSSaleDT.DocuID"
        ' Dates go into the SQL as month/day/year text, so the server must read literals in that
        ' order; the same format is used for the inserted DocDate values.
        Sql &= " Where POSSaleHD.DocuDate Between '" & StartDate.Month & "/" & StartDate.Day & "/" & StartDate.Year _
                & "' AND '" & StopDate.Month & "/" & StopDate.Day & "/" & StopDate.Year & "'"
        Sql &= " AND POSSaleHD.PostBatchNo IS NOT NULL"
        Sql &= " AND POSSaleHD.DocuStatus<>'C'"
        Sql &= " AND POSSaleDT.InveCode='" & SqlText(POSOpt.InveCode) & "'"
        Sql &= " AND POSSaleDT.LocaCode='" & SqlText(POSOpt.LocaCode) & "'"
        Sql &= " Order By POSSaleHD.DocuID"

        dtbl = GetDataTable(Sql, ConnPOS)
        ' On no rows the message shows but the method carries on: the loop is skipped and an empty
        ' string is returned.
        If dtbl.Rows.Count = 0 Then MsgBox("ไม่พบข้อมูลยอดขาย", MsgBoxStyle.Critical)

        ' The maximum counts the repeated header rows too; the value rises for skipped rows as
        ' well, so the bar still ends full.
        ProgressBar1.Maximum = dtbl.Rows.Count
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0

        For Each rc In dtbl.Rows
            ' A receipt is skipped when the SOInvHD the import writes already holds its POS DocuID,
            ' from an earlier run or from an earlier line of this receipt.
            Sql = "Select * From SOInvHD"
            Sql &= " Where POS_DocID=" & rc("DocuID")
            dtbl2 = GetDataTable(Sql, ConnPOS)
            If dtbl2.Rows.Count = 0 Then
                ' One DocID links the header, its detail rows and its stock rows, so it is read
                ' before any of them is inserted.
                NewID = GetNewSOInvID()
                SaleDate = rc("DocuDate")
                Sql = "INSERT INTO SOInvHD (DocID,DocNo,DocDate,DocStatus,RetailAmnt,BillDiscFormula,BillDiscAmnt,NetSaleAmnt,POS_DocID,savetime)"
                Sql &= " VALUES ("
                Sql &= NewID
                Sql &= ",'" & SqlText(rc("DocuNo")) & "'"

                Sql &= ",'" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"

                Sql &= ",'" & SqlText(rc("DocuStatus")) & "'"
                Sql &= "," & rc("SumGoodAmnt")
                Sql &= ",'" & SqlText(rc("BillDiscFormula")) & "'"
                Sql &= "," & rc("BillDiscAmnt")
                Sql &= "," & rc("NetAmnt")
                Sql &= "," & rc("DocuID")
                Sql &= ",GETDATE()"
                Sql &= ")"

                Cmd.CommandText = Sql
                Cmd.ExecuteNonQuery()

                'Transfer Det
                Sql = "Select EMGood.GoodID,POSSaleDT.* From POSSaleHD"
                Sql &= " INNER JOIN POSSaleDT ON POSSaleHD.DocuID=POSSaleDT.DocuID"
                Sql &= " INNER JOIN EMGood ON POSSaleDT.GoodCode=EMGood.GoodCode"
                Sql &= " Where POSSaleDT.DocuID=" & rc("DocuID")
                Sql &= " Order By POSSaleDT.ListNo"
                dtbl3 = GetDataTable(Sql, ConnPOS)

                For Each rc2 In dtbl3.Rows
                    ' GoodID comes from the Goods lookup by code, not from the joined EMGood
                    ' column; when the lookup gives 0, the message reports the joined ID and the
                    ' row is still inserted with GoodID 0.
                    G = New Goods(rc2("GoodCode").ToString)
                    GoodID = G.GetGoodData("GoodID")
                    If GoodID = 0 Then
                        ErrStr &= "GoodID: " & rc2("GoodID") & " not found! " & vbCrLf
                    End If
                    Sql = "INSERT INTO SP_STKSaleDT (DocID,ListNo,GoodID,Qty,Retail,DiscFormula,DiscAmnt,NetSale)"
                    Sql &= " VALUES ("
                    Sql &= NewID
                    Sql &= "," & rc2("ListNo")
                    Sql &= "," & GoodID
                    Sql &= "," & rc2("GoodQty")
                    Sql &= "," & rc2("GoodPrice")
                    Sql &= ",'" & SqlText(rc2("GoodDiscFormula")) & "'"
                    Sql &= "," & rc2("GoodDiscAmnt")
                    Sql &= "," & rc2("GoodAmnt")
                    Sql &= ")"

                    Cmd.CommandText = Sql
                    Cmd.ExecuteNonQuery()

                    'Update Stock
                    Sql = "INSERT INTO SP_STKTransDetail (DocID,DocDate,DocNo,TransTypeID,InveID,ListNo,GoodID,Qty,Confirmed,SaveTime)"
                    Sql &= " VALUES("
                    Sql &= NewID
                    Sql &= ",'" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
                    Sql &= ",'" & SqlText(rc("DocuNo")) & "'"
                    Sql &= ",9"
                    Sql &= ",1002"
                    Sql &= "," & rc2("ListNo")
                    Sql &= "," & GoodID
                    Sql &= "," & rc2("GoodQty")
                    Sql &= ",1"
                    Sql &= ",GETDATE()"
                    Sql &= ")"
                    Cmd.CommandText = Sql
                    Cmd.ExecuteNonQuery()
                    ' Lets the form repaint and stay responsive while a long receipt list is
                    ' inserted.
                    Application.DoEvents()

                Next rc2
            Else
                'ไม่ต้องทำอะไร
            End If
            ProgressBar1.Value += 1

        Next rc

        dtbl.Dispose()

        Cmd.Dispose()
        Cmd = Nothing
        ProgressBar1.Visible = False

        Return ErrStr
    End Function

    ''' <summary>
    ''' The connection is only closed and disposed when it is open.
    ''' </summary>
    Private Sub FrmImportFromPOS_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If ConnPOS.State = ConnectionState.Open Then
            ConnPOS.Close()
            ConnPOS.Dispose()
        End If
    End Sub

    Private Sub FrmImportFromPOS_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        Dim CF As String = Application.StartupPath & "\config.ini"
        Dim INI As New IniFile
        Dim strw As StreamWriter

        ' Dir returns an empty string when the file is absent; an empty file is created first so
        ' INI.Load has something to read before the defaults are written.
        If Dir(CF, FileAttribute.Normal) = "" Then
            strw = New StreamWriter(CF, True)
            Using strw
            End Using

            INI.Load(CF, False)
            INI.AddSection(ConfigPOS)
            INI.SetKeyValue(ConfigPOS, "server", "(local)")
            INI.SetKeyValue(ConfigPOS, "db", "pos_am_fair")
            INI.SetKeyValue(ConfigPOS, "user", "sa")
            INI.SetKeyValue(ConfigPOS, "password", "<password>")
            INI.Save(CF)

        End If
        INI.Load(CF, False)
        dbServerPOS = INI.GetKeyValue(ConfigPOS, "server")
        dbNamePOS = INI.GetKeyValue(ConfigPOS, "db")
        dbUserPOS = INI.GetKeyValue(ConfigPOS, "user")
        dbPassPOS = INI.GetKeyValue(ConfigPOS, "password")

        ' If any one of the four keys is empty, all four are rewritten with defaults, replacing
        ' the values that were present.
        If dbServerPOS = "" Or dbNamePOS = "" Or dbUserPOS = "" Or dbPassPOS = "" Then
            INI.AddSection(ConfigPOS)
            INI.SetKeyValue(ConfigPOS, "server", "(local)")
            INI.SetKeyValue(ConfigPOS, "db", "pos_am_fair")
            INI.SetKeyValue(ConfigPOS, "user", "sa")
            INI.SetKeyValue(ConfigPOS, "password", "<password>")
            INI.Save(CF)
            dbServerPOS = "(local)"
            dbNamePOS = "pos_am_fair"
            dbUserPOS = "sa"
            dbPassPOS = "<password>"
        End If

        Try
            ' If this call throws, ConnPOS keeps the field's unopened connection, so the state
            ' check below disables CmdImport.
            ConnPOS = ConnectDB.ConnectSqlServer(dbServerPOS, dbNamePOS, dbUserPOS, dbPassPOS)
        Catch ex As Exception
            MsgBox("ไม่สามารถติดต่อฐานข้อมูล POS ได้", MsgBoxStyle.Critical)
        Finally

        End Try

        DTSaleDate.Value = Date.Today
        LblCurBrch.Text = CurBranchShort

        If ConnPOS.State = ConnectionState.Closed Then
            CmdImport.Enabled = False
        End If

    End Sub

    Private Sub CmdImport_Click(sender As System.Object, e As System.EventArgs) Handles CmdImport.Click
        Dim ErrStr As String
        ' Answering No leaves without importing.
        If MsgBox("ต้องการโอนข้อมูลขอดขายเข้าระบบ ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' Passing one date as both ends limits the import to that day.
        ErrStr = ImportSaleData(DTSaleDate.Value, DTSaleDate.Value)
        If ErrStr <> "" Then
            ' Shown only when at least one line's goods lookup gave 0.
            MsgBox(ErrStr)
        End If

    End Sub
End Class
End Namespace
