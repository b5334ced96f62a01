' Stand-in for the company's web API at api_url (a PHP endpoint the program POSTs JSON to) and for the
' update server whose version text Main.HasNewVer downloads (update_url). It listens on 127.0.0.1 and
' answers each "methodname" header the program sends by doing that work on the program's own database
' through the SQL Server stand-in; a GET of any path answers the text of the version file the tester sets.
' Usage: Api <port|0> <SQL Server stand-in port> <version file>
Imports System.Data
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.Json

''' <summary>
''' Main picks a free loopback port when given 0 and prints "port=N" on standard output so a caller
''' can read it, then serves requests one at a time, and an exception in Serve becomes a bare status
''' 500. Serve answers a GET with the version file's text, or 404 when the file is missing, and
''' handles any other request on a fresh connection. That request's username and apikey headers are
''' checked against security_users, and the methodname header picks the reply shape. The transfer
''' methods run all items of a body in one transaction, so the first refused item returns before
''' Commit and none of the body's changes are kept.
''' </summary>
Module Program
    Private _connStr, _versionFile As String

    Function Main(args As String()) As Integer
        If args.Length < 3 Then
            Console.Error.WriteLine("usage: Api <port|0> <SQL Server stand-in port> <version file>")
            Return 2
        End If
        _connStr = "Server=127.0.0.1," & args(1) & ";Database=dbWINS_am_sale;User ID=sa;Password=pos;Encrypt=False;Pooling=False"
        _versionFile = Path.GetFullPath(args(2))
        Dim port = Integer.Parse(args(0))
        If port = 0 Then
            Dim probe As New TcpListener(IPAddress.Loopback, 0)
            probe.Start()
            port = CType(probe.LocalEndpoint, IPEndPoint).Port
            probe.Stop()
        End If
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.Error.WriteLine("listening on 127.0.0.1:" & port & ", version file " & _versionFile)
        Console.WriteLine("port=" & port)
        Console.Out.Flush()
        Do
            Dim ctx = listener.GetContext()
            Try
                Serve(ctx)
            Catch ex As Exception
                Console.Error.WriteLine("ERROR " & ex.ToString())
                Try
                    ctx.Response.StatusCode = 500
                    ctx.Response.Close()
                Catch
                End Try
            End Try
        Loop
    End Function

    Private Sub Serve(ctx As HttpListenerContext)
        Dim req = ctx.Request
        Dim method = If(req.Headers("methodname"), "")
        Console.Error.WriteLine(Date.Now.ToString("HH:mm:ss.fff") & " " & req.HttpMethod & " " & req.Url.PathAndQuery & " methodname=" & method)
        If req.HttpMethod = "GET" Then
            If Not File.Exists(_versionFile) Then
                ctx.Response.StatusCode = 404
                ctx.Response.Close()
            Else
                Reply(ctx, File.ReadAllText(_versionFile), "text/plain")
            End If
            Return
        End If
        Dim body As String
        Using rd As New StreamReader(req.InputStream, Encoding.UTF8)
            body = rd.ReadToEnd()
        End Using
        Dim answer As Object
        Using c As New SqlConnection(_connStr)
            c.Open()
            Dim known = CInt(Scalar(c, Nothing, "SELECT COUNT(*) FROM security_users WHERE name=@p0 AND bcrypt_hash=@p1",
                                    If(req.Headers("username"), ""), If(req.Headers("apikey"), ""))) > 0
            Select Case method
                Case "GETGOODSDETAIL"
                    answer = If(known, GoodsDetail(c, If(req.QueryString("search"), "")),
                                New Dictionary(Of String, Object) From {{"success", False}, {"message", "Invalid username or apikey"}})
                Case "TRANSFERIN", "CANCELTRANSFERIN"
                    answer = {Result(If(known, Transfer(c, method, body), "Invalid username or apikey"))}
                Case Else
                    answer = {Result("Unknown methodname '" & method & "'")}
            End Select
        End Using
        Reply(ctx, JsonSerializer.Serialize(answer), "application/json")
    End Sub

    Private Sub Reply(ctx As HttpListenerContext, text As String, type As String)
        Dim bytes = Encoding.UTF8.GetBytes(text)
        ctx.Response.ContentType = type & "; charset=utf-8"
        ctx.Response.ContentLength64 = bytes.Length
        ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
        ctx.Response.Close()
    End Sub

    ' The shape FrmICRecvGoods reads: status "OK" or a failure with its description.
    Private Function Result(failure As String) As Dictionary(Of String, String)
        Return New Dictionary(Of String, String) From {{"status", If(failure = "", "OK", "Failed")}, {"description", failure}}
    End Function

    ' GETGOODSDETAIL (Products.GetProductData): one good by barcode or code, as {"success", "data"} or {"success", "message"}.
    Private Function GoodsDetail(c As SqlConnection, search As String) As Dictionary(Of String, Object)
        Dim dt = Query(c, Nothing, "SELECT EMGood.*, EMGoodMultiUnit.Barcode, EMGoodMultiUnit.GoodUnitID, EMGoodUnit.GoodUnitCode, EMGoodMultiPrice.GoodPrice1" &
            " FROM EMGood LEFT JOIN EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID" &
            " LEFT JOIN EMGoodUnit ON EMGoodMultiUnit.GoodUnitID=EMGoodUnit.GoodUnitID" &
            " LEFT JOIN EMGoodMultiPrice ON EMGood.GoodID=EMGoodMultiPrice.GoodID" &
            " WHERE EMGoodMultiUnit.Barcode=@p0 OR EMGood.GoodCode=@p0", search.Trim())
        If dt.Rows.Count = 0 Then Return New Dictionary(Of String, Object) From {{"success", False}, {"message", "ไม่พบสินค้า " & search}}
        Dim data As New Dictionary(Of String, Object)
        For Each col As DataColumn In dt.Columns
            data(col.ColumnName) = If(IsDBNull(dt.Rows(0)(col)), Nothing, dt.Rows(0)(col))
        Next
        Return New Dictionary(Of String, Object) From {{"success", True}, {"data", data}}
    End Function

    ' TRANSFERIN / CANCELTRANSFERIN: each item of the body [{"trfoutdocuid","recvdate","qtycorrect","posversion"}]
    ' in one transaction. Returns "" or why it was refused.
    Private Function Transfer(c As SqlConnection, method As String, body As String) As String
        Using tx = c.BeginTransaction()
            For Each item In JsonDocument.Parse(body).RootElement.EnumerateArray()
                Dim docuID = Long.Parse(item.GetProperty("trfoutdocuid").GetString())
                Dim failure = If(method = "TRANSFERIN", ReceiveTransfer(c, tx, docuID, item), CancelTransfer(c, tx, docuID))
                If failure <> "" Then Return failure
            Next
            tx.Commit()
        End Using
        Return ""
    End Function

    ' Receives a transfer-out document (710, code 2) into its destination branch, as
    ' FrmICRecvGoods_By_One.SaveTrfIn does: the sender's flags, and a receiving header (710, code 1) with
    ' copies of its transfer lines and stock lines.
    Private Function ReceiveTransfer(c As SqlConnection, tx As SqlTransaction, docuID As Long, item As JsonElement) As String
        Dim hd = Query(c, tx, "SELECT TOP 1 ICStockHD.*, ICStockTransfer.DestBrchID, ICStockTransfer.DestInveID, ICStockTransfer.DestLocaID" &
            " FROM ICStockHD INNER JOIN ICStockTransfer ON ICStockHD.DocuID=ICStockTransfer.DocuID" &
            " WHERE ICStockHD.DocuID=@p0 AND ICStockHD.DocuType=710 AND ICStockHD.DocuTypeCode=2", docuID)
        If hd.Rows.Count = 0 Then Return "ไม่พบเอกสาร " & docuID
        Dim h = hd.Rows(0)
        If h("DocuStatus") & "" = "Y" Then Return "เอกสารนี้รับสินค้าไปแล้ว"
        Dim recvDate = Date.ParseExact(item.GetProperty("recvdate").GetString(), "yyyy-M-d", CultureInfo.InvariantCulture)
        If recvDate < CDate(h("DocuDate")).Date Then Return "วันที่รับก่อนวันที่โอนออก"
        Dim newID = CLng(Scalar(c, tx, "SELECT ISNULL(MAX(DocuID),0)+1 FROM ICStockHD"))
        Dim prefix = "BOXI-" & Date.Today.ToString("yyMM", CultureInfo.InvariantCulture)
        Dim run = CInt(Scalar(c, tx, "SELECT ISNULL(MAX(RIGHT(AppvDocuNo,4)),0) FROM ICStockHD WHERE AppvDocuNo LIKE @p0", prefix & "%")) + 1
        Dim docuNo = prefix & run.ToString("0000")

        Exec(c, tx, "UPDATE ICStockHD SET TransferFlag='Y', DocuStatus='Y', QtyCorrect=@p1 WHERE DocuID=@p0",
             docuID, item.GetProperty("qtycorrect").GetString() = "1")
        Exec(c, tx, "INSERT INTO ICStockHD (DocuID,BrchID,DocRefID,BoxNo,DocuType,DocuTypeCode,DocuDate,DocuNo,Remark1,StockFlag,TransferFlag" &
             ",RemaAmnt,ICFlag,GLFlag,DocuStatus,PermitDate,AppvFlag,RefDocuID,AppvDocuNo,AppvRemark1,CancelFlag,AddCostFlag,RefBrchID" &
             ",PostGL,JobFlag,JCFlag,AlertFlag,ComName,SaveUser)" &
             " VALUES (@p0,@p1,@p2,@p3,710,1,@p4,@p5,@p6,1,'Y',0,'N','N','N',@p7,'C',@p8,@p9,@p6,'N','N',@p10,'N',1,'N','N','API','')",
             newID, h("DestBrchID"), h("DocRefID"), h("BoxNo"), h("DocuDate"), h("DocuNo"), h("Remark1"), recvDate, docuID, docuNo, h("BrchID"))

        For Each r As DataRow In Query(c, tx, "SELECT * FROM ICStockTransfer WHERE DocuID=@p0 ORDER BY ListNo", docuID).Rows
            r("RefDocuID") = docuID : r("RefListNo") = r("ListNo") : r("RefDocuType") = 710
            r("DocuID") = newID : r("SrceFlag") = "Y" : r("StockFlag") = 1 : r("PostStock") = "Y"
            Insert(c, tx, "ICStockTransfer", r)
        Next
        Exec(c, tx, "UPDATE ICStockTransfer SET GoodRemaQty2=0, GoodStockRemaQty=0 WHERE DocuID=@p0", docuID)

        For Each r As DataRow In Query(c, tx, "SELECT * FROM ICStockDetail WHERE DocuID=@p0 AND DocuType=710 ORDER BY ListNo", docuID).Rows
            r("DocuID") = newID : r("BrchID") = h("DestBrchID") : r("InveID") = h("DestInveID") : r("LocaID") = h("DestLocaID")
            r("DocuTypeCode") = 1 : r("RemaQty") = -CDec(r("RemaQty")) : r("DocuDate") = recvDate : r("DocuNo") = docuNo
            r("StockFlag") = 1 : r("savetime") = Date.Now
            Insert(c, tx, "ICStockDetail", r)
        Next
        Return ""
    End Function

    ' Undoes a receipt, as FrmICRecvGoods_By_One.CancelTrfIn does.
    Private Function CancelTransfer(c As SqlConnection, tx As SqlTransaction, docuID As Long) As String
        Dim receipts = Query(c, tx, "SELECT DocuID FROM ICStockHD WHERE RefDocuID=@p0 AND DocuType=710 AND DocuTypeCode=1", docuID)
        If receipts.Rows.Count = 0 Then Return "เอกสารนี้ยังไม่ได้รับสินค้า"
        For Each r As DataRow In receipts.Rows
            Exec(c, tx, "DELETE FROM ICStockDetail WHERE DocuID=@p0 AND DocuType=710 AND DocuTypeCode=1", r("DocuID"))
            Exec(c, tx, "DELETE FROM ICStockTransfer WHERE DocuID=@p0", r("DocuID"))
            Exec(c, tx, "DELETE FROM ICStockHD WHERE DocuID=@p0", r("DocuID"))
        Next
        Exec(c, tx, "UPDATE ICStockTransfer SET GoodRemaQty2=GoodQty2, GoodStockRemaQty=GoodQty2 WHERE DocuID=@p0", docuID)
        Exec(c, tx, "UPDATE ICStockHD SET TransferFlag='N', DocuStatus='N', QtyCorrect=NULL WHERE DocuID=@p0", docuID)
        Return ""
    End Function

    ' A copy of a row as a new row of the table (the identity column left out).
    Private Sub Insert(c As SqlConnection, tx As SqlTransaction, table As String, r As DataRow)
        Dim cols = r.Table.Columns.Cast(Of DataColumn)().Where(Function(k) Not k.AutoIncrement AndAlso k.ColumnName <> "stockdetailid").Select(Function(k) k.ColumnName).ToList()
        Dim sql = "INSERT INTO " & table & " (" & String.Join(",", cols) & ") VALUES (" & String.Join(",", cols.Select(Function(k, i) "@p" & i)) & ")"
        Exec(c, tx, sql, cols.Select(Function(k) r(k)).ToArray())
    End Sub

    Private Function Command(c As SqlConnection, tx As SqlTransaction, sql As String, args As Object()) As SqlCommand
        Dim cmd As New SqlCommand(sql, c, tx)
        For i = 0 To args.Length - 1
            cmd.Parameters.AddWithValue("@p" & i, If(args(i), DBNull.Value))
        Next
        Return cmd
    End Function

    Private Function Query(c As SqlConnection, tx As SqlTransaction, sql As String, ParamArray args As Object()) As DataTable
        Dim dt As New DataTable
        Using cmd = Command(c, tx, sql, args), rd = cmd.ExecuteReader()
            dt.Load(rd)
        End Using
        Return dt
    End Function

    Private Function Scalar(c As SqlConnection, tx As SqlTransaction, sql As String, ParamArray args As Object()) As Object
        Using cmd = Command(c, tx, sql, args)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Sub Exec(c As SqlConnection, tx As SqlTransaction, sql As String, ParamArray args As Object())
        Using cmd = Command(c, tx, sql, args)
            cmd.ExecuteNonQuery()
        End Using
    End Sub
End Module
