' Moves point-of-sale sales from an offline SQL Server database to the head-office database, after
' reading the offline server's connection settings from config.ini. Load fills the shared offline
' settings and opens ConnOffline. The send button then reads unsent invoice headers through
' ConnOffline and writes each one, with its lines and stock rows, through Conn, the head-office
' connection. Head office gives each copied header a new SOInvID, and that ID replaces the offline
' one in every copied line, stock row and coupon. A helper can also create an empty database on
' the machine's own server.
Imports System.Data.SqlClient
Imports System.IO

Namespace POS
Public Class FrmOffline

    ''' <summary>
    ''' Used both as the new database's name and in its logical and physical file names in
    ''' CreateDatabase.
    ''' </summary>
    Dim LocalDB As String = "dbWINS_am_sale"
    Dim SrcConn As SqlConnection
    Dim DstConn As SqlConnection

    ''' <summary>
    ''' Returns True only when CREATE DATABASE runs on the local default instance, reached through
    ''' master with Windows sign-in. A failed connection and a failed statement both return False
    ''' after a message. Any statement error, not only an existing database, shows the second
    ''' message, and the master connection is closed on every path.
    ''' </summary>
    Private Function CreateDatabase() As Boolean
        CreateDatabase = False
        Dim strCommand As String

        Dim LocalConn As SqlConnection
        LocalConn = New SqlConnection("Server=(local);Database=master;Trusted_Connection=True;")
        Try
            LocalConn.Open()
        Catch ex As Exception
            MsgBox("ไม่สามารถติดต่อฐานข้อมูลในเครื่องได้", MsgBoxStyle.Critical)
            If LocalConn.State = ConnectionState.Open Then LocalConn.Close()
            Return CreateDatabase
        Finally

        End Try

        ' Both files sit in a fixed folder named after LocalDB: data starts at 2 MB with a 10 MB
        ' cap, the log at 1 MB with a 5 MB cap, and each grows by 10%.
        strCommand = "CREATE DATABASE " & LocalDB & " ON PRIMARY" & _
                              " (NAME = " & LocalDB & "_Data, " & _
                              " FILENAME = " & "'D:\IT\DB\" & LocalDB & ".mdf', " & _
                              " SIZE = 2MB, " & _
                              " MAXSIZE = 10MB, " & _
                              " FILEGROWTH = 10%) " & _
        " LOG ON" & _
                              " (NAME = " & LocalDB & "_Log, " & _
                              " FILENAME = " & "'D:\IT\DB\" & LocalDB & ".ldf', " & _
                              " SIZE = 1MB, " & _
                              " MAXSIZE = 5MB, " & _
                              " FILEGROWTH = 10%) "

        Dim cmdTemp As New SqlCommand(strCommand, LocalConn)
        Try
            cmdTemp.ExecuteNonQuery()
            CreateDatabase = True
        Catch ex As Exception
            MessageBox.Show("ฐานข้อมูลมีอยู่แล้ว")
            CreateDatabase = False
        Finally
            If LocalConn.State = ConnectionState.Open Then LocalConn.Close()
        End Try

    End Function

    Private Sub FrmOffline_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Nothing when the offline server could not be reached.
        If ConnOffline IsNot Nothing Then ConnOffline.Close()
    End Sub

    ''' <summary>
    ''' Makes sure config.ini holds the offline section and reads it into the shared offline
    ''' settings, then tries the connection and shows both server and database names.
    ''' </summary>
    Private Sub FrmOffline_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim FileINI As String
        Dim ConfigFile As New IniFile
        FileINI = Application.StartupPath & "\config.ini"
        ' Dir returns an empty string when the file is missing. The empty append-mode StreamWriter
        ' only creates the file, so Load has something to read before the defaults are written.
        If Dir(FileINI, FileAttribute.Normal) = "" Then
            Dim fs As New IO.StreamWriter(FileINI, True)
            Using fs

            End Using
            ConfigFile.Load(FileINI, False)
            ConfigFile.AddSection(ConfigOffline)
            ConfigFile.SetKeyValue(ConfigOffline, "server", "192.168.0.8")
            ConfigFile.SetKeyValue(ConfigOffline, "db", "dbWINS_am_sale_test")
            ConfigFile.SetKeyValue(ConfigOffline, "user", "sa")
            ConfigFile.SetKeyValue(ConfigOffline, "password", "YOUR_DB_PASSWORD")
            ConfigFile.Save(FileINI)
        End If

        ' Read again, so a freshly written file and an existing one go through the same path.
        ConfigFile.Load(FileINI, False)
        dbServerOffline = ConfigFile.GetKeyValue(ConfigOffline, "server")
        dbNameOffline = ConfigFile.GetKeyValue(ConfigOffline, "db")
        dbUserOffline = ConfigFile.GetKeyValue(ConfigOffline, "user")
        dbPassOffline = ConfigFile.GetKeyValue(ConfigOffline, "password")

        ' If any one of the four keys is empty, all four are reset to the defaults, both in the
        ' file and in memory, so partly filled settings are overwritten.
        If dbServerOffline = "" Or dbNameOffline = "" Or dbUserOffline = "" Or dbPassOffline = "" Then
            ConfigFile.AddSection(ConfigOffline)
            ConfigFile.SetKeyValue(ConfigOffline, "server", "192.168.0.8")
            ConfigFile.SetKeyValue(ConfigOffline, "db", "dbWINS_am_sale_test")
            ConfigFile.SetKeyValue(ConfigOffline, "user", "sa")
            ConfigFile.SetKeyValue(ConfigOffline, "password", "YOUR_DB_PASSWORD")
            ConfigFile.Save(FileINI)
            dbServerOffline = "192.168.0.8"
            dbNameOffline = "dbWINS_am_sale_test"
            dbUserOffline = "sa"
            dbPassOffline = "YOUR_DB_PASSWORD"
        End If

        ' A failed connection only shows a message; loading goes on, and ConnOffline keeps its
        ' earlier value because the assignment never happens.
        Try
            ConnOffline = ConnectSqlServer(dbServerOffline, dbNameOffline, dbUserOffline, dbPassOffline)
        Catch ex As Exception
            MsgBox("ไม่สามารถติดต่อฐานข้อมูลได้", MsgBoxStyle.Critical)
        Finally

        End Try


        LblMasterServer.Text = dbServer
        LblMasterDBName.Text = dbName

        LblOfflineServer.Text = dbServerOffline
        LblOfflineDBName.Text = dbNameOffline

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

    End Sub

    ''' <summary>
    ''' Highest SOInvID plus one, or 1 on an empty table, since ISNULL turns the missing maximum
    ''' into 0. It runs on Conn with no transaction, so it has to be called before BeginTransaction
    ''' opens one on that connection.
    ''' </summary>
    Private Function GetNewSOInvID() As Long
        Dim LastID As Long
        Dim cmd As New SqlCommand

        cmd.CommandText = "Select ISNULL(MAX(SOInvID),0) AS MaxID From SOInvHD"
        cmd.Connection = Conn
        LastID = cmd.ExecuteScalar

        LastID = LastID + 1
        cmd.Dispose()
        cmd = Nothing

        Return LastID

    End Function

    ''' <summary>
    ''' Builds the next number for a prefix within the branch and the month of DocDate: the prefix,
    ''' a hyphen, the year minus 2000, a two-digit month, then a four-digit run number.
    ''' </summary>
    Private Function GetNewDocNo(ByVal DocPrefix As String, ByVal DocDate As DateTime) As String
        GetNewDocNo = ""

        Dim RunNo As Integer
        Dim SRunNo As String
        Dim Sql As String
        Dim DTb As DataTable

        ' Ordering by the last four characters puts the highest run of that month in row 0; with
        ' no matching row the run starts at 1.
        Sql = "SELECT ISNULL(RIGHT(DocuNo, 4), 0) AS MaxRunNo"
        Sql = Sql & " FROM SOInvHD"
        Sql = Sql & " WHERE MONTH(DocuDate) = " & DocDate.Month.ToString
        Sql = Sql & " AND YEAR(DocuDate) = " & DocDate.Year.ToString
        Sql = Sql & " AND BrchID=" & CurBranch
        Sql = Sql & " AND DocuNo LIKE '" & Replace(DocPrefix, "'", "''") & "%'"
        Sql = Sql & " Order By RIGHT(DocuNo,4) DESC"
        DTb = GetDataTable(Sql, Conn)

        If DTb.Rows.Count = 0 Then
            RunNo = 1
        Else
            ' Val reads the four digits, so a last number ending in 0041 gives run 42.
            RunNo = Val(DTb.Rows(0).Item("MaxRunNo")) + 1
        End If

        ' Left-pads to four digits: run 42 has length 2, so two zeros give 0042. A run above 9999
        ' makes the pad count negative, and New String throws.
        SRunNo = New String("0"c, 4 - Len(RunNo.ToString)) & RunNo.ToString
        GetNewDocNo = DocPrefix & "-" & (DocDate.Year - 2000).ToString & Format(DocDate, "MM") & SRunNo

        Return GetNewDocNo

    End Function

    Private Sub CmdSendSalesData_Click(sender As Object, e As EventArgs) Handles CmdSendSalesData.Click
        Dim SrcTb As New DataTable
        Dim DstTb As New DataTable
        Dim cmdBuild As New SqlCommandBuilder
        Dim Cmd As New SqlCommand
        Dim SOTb As DataTable
        Dim DtTb As DataTable
        Dim NewRow As DataRow
        Dim Sql As String
        Dim SOInvID As Long
        Dim Da As SqlDataAdapter

        Sql = "SELECT * FROM SOInvHD"
        ' Every sale of this branch not sent yet, whatever its date: OfflineSentDate marks what has
        ' gone, and the form offers no date to choose.
        Sql = Sql & " WHERE BrchID=" & CurBranch
        Sql = Sql & " AND OfflineSentDate IS NULL"
        Sql = Sql & " ORDER BY SOInvID"
        SOTb = GetDataTable(Sql, ConnOffline)

        ' The bar advances only for inserted headers, so it stops short of Maximum when some
        ' already exist at head office.
        ProgressBar1.Maximum = SOTb.Rows.Count
        ProgressBar1.Value = 0

        '------Send SOInvHD---------
        For Each Row As DataRow In SOTb.Rows
            SOInvID = 0

            Sql = "Select * From SOInvHD"
            Sql = Sql & " WHERE DocuNo=@DocuNo"
            Sql = Sql & " AND BrchID=" & CurBranch
            Da = New SqlDataAdapter(Sql, Conn)
            Da.SelectCommand.Parameters.AddWithValue("@DocuNo", Row("DocuNo"))
            SrcTb.Clear()
            ' SrcTb is reused for every header. Clear empties it so the count below reflects only
            ' this DocuNo, and the fill gives the new row head office's columns.
            Da.Fill(SrcTb)
            If SrcTb.Rows.Count = 0 Then 'ไม่มีใน HQ ให้ Insert
                NewRow = Nothing
                NewRow = SrcTb.NewRow
                ' Each offline column is copied by name, so it must also exist in the head-office
                ' table or the assignment throws.
                For Each Col As DataColumn In SOTb.Columns
                    NewRow.Item(Col.ColumnName) = SOTb.Rows(SOTb.Rows.IndexOf(Row)).Item(Col.ColumnName)
                Next
                ' The offline ID in Row is still used below to find lines, stock rows and the
                ' header to mark.
                SOInvID = GetNewSOInvID()
                NewRow.Item("SOInvID") = SOInvID
                SrcTb.Rows.Add(NewRow)
                ' The header, its lines and its stock reach head office together or not at all; the
                ' builders' commands take the transaction from each adapter's select.
                Dim Tran As SqlTransaction = Conn.BeginTransaction()
                Try
                Da.SelectCommand.Transaction = Tran
                cmdBuild = New SqlCommandBuilder(Da)
                Da.Update(SrcTb)
                '------Send SOInvDT-----
                Sql = "SELECT * FROM SOInvDT"
                Sql = Sql & " WHERE SOInvID=" & Row("SOInvID")
                Sql = Sql & " ORDER BY ListNo"
                DtTb = GetDataTable(Sql, ConnOffline)

                ' The new ID has no lines at head office yet, so this fill brings back only the
                ' table layout.
                Sql = "SELECT * FROM SOInvDT WHERE SOInvID=" & SOInvID
                Da = New SqlDataAdapter(Sql, Conn)
                Da.SelectCommand.Transaction = Tran
                DstTb.Clear()
                Da.Fill(DstTb)
                For Each DtRow As DataRow In DtTb.Rows
                    NewRow = Nothing
                    NewRow = DstTb.NewRow
                    For Each DtCol As DataColumn In DtTb.Columns
                        NewRow.Item(DtCol.ColumnName) = DtTb.Rows(DtTb.Rows.IndexOf(DtRow)).Item(DtCol.ColumnName)
                    Next
                    NewRow.Item("SOInvID") = SOInvID
                    DstTb.Rows.Add(NewRow)
                    cmdBuild = New SqlCommandBuilder(Da)
                    ' Updating inside the loop adds no duplicates: rows already sent become
                    ' Unchanged and are not inserted again.
                    Da.Update(DstTb)

                Next

                '------Send STOCK-----
                Sql = "SELECT * FROM ICStockDetail"
                ' Stock rows are matched by the offline ID and the header's DocuType, then pointed
                ' at the new ID.
                Sql = Sql & " WHERE DocuID=" & Row("SOInvID")
                Sql = Sql & " AND DocuType=" & Row("DocuType")
                Sql = Sql & " ORDER BY ListNo"
                DtTb = GetDataTable(Sql, ConnOffline)

                Sql = "SELECT * FROM ICStockDetail WHERE DocuID=" & SOInvID & " AND DocuType=" & Row("DocuType")
                Da = New SqlDataAdapter(Sql, Conn)
                Da.SelectCommand.Transaction = Tran
                DstTb.Clear()
                Da.Fill(DstTb)
                For Each StockRow As DataRow In DtTb.Rows
                    NewRow = Nothing
                    NewRow = DstTb.NewRow
                    For Each StockCol As DataColumn In DtTb.Columns
                        NewRow.Item(StockCol.ColumnName) = DtTb.Rows(DtTb.Rows.IndexOf(StockRow)).Item(StockCol.ColumnName)
                    Next
                    NewRow.Item("DocuID") = SOInvID 'ใส่ ID ที่สร้างจาก HQ
                    DstTb.Rows.Add(NewRow)
                    cmdBuild = New SqlCommandBuilder(Da)
                    Da.Update(DstTb)

                Next
                Tran.Commit()
                Catch
                ' Undoes all three inserts and rethrows, which ends the loop; headers committed
                ' and marked earlier in the run stay sent.
                Tran.Rollback()
                Throw
                End Try

                '------Update Status SOInvHD-----
                Sql = "UPDATE SOInvHD SET OfflineSentDate=GETDATE()"
                Sql = Sql & " WHERE SOInvID=" & Row("SOInvID")
                Cmd.CommandText = Sql
                Cmd.Connection = ConnOffline
                Cmd.ExecuteNonQuery()

                '------Update Coupon-----
                Sql = "UPDATE POSCoupon SET SOInvID=" & SOInvID
                Sql = Sql & " WHERE CouponCode=@CouponCode"
                Cmd.CommandText = Sql
                Cmd.Connection = Conn
                ' Cmd is reused across headers, so the previous header's @CouponCode is removed
                ' before the new one is added.
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@CouponCode", Row("CouponCode"))
                Cmd.ExecuteNonQuery()


                ProgressBar1.Value += 1
                ' Lets the form repaint the bar while the loop runs.
                Application.DoEvents()

            Else 'มีใน HQ แล้วไม่ต้อง Insert
            End If

        Next
        ' Headers found at head office are skipped and never marked sent, so a later run reads
        ' them again.
        MsgBox("Success")
    End Sub
End Class
End Namespace
