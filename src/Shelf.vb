' Reads shelf records and stocked goods from SQL Server through one connection, which the
' constructor creates and Connection can replace. GetShelfData filters shelves by barcode.
' FindGoods sums the remaining stock per good and shelf within a branch and returns the shelf
' locations in floor, row, rack and box order.
Imports System.Data.SqlClient

Namespace POS
Public Class Shelf
    Private _conn As New SqlConnection

    Public Sub New()
        _conn = ConnectDB.ConnectSqlServer(dbServer, dbName, dbUser, dbPass)
    End Sub

    Property Connection() As SqlConnection
        Get
            Return _conn
        End Get
        Set(ByVal Value As SqlConnection)
            _conn = Value
        End Set
    End Property

    Public Function GetShelfData(ByVal Shelf_Search As String) As DataTable
        Dim sSql As String = ""
        Dim dt As New DataTable

        sSql = "SELECT * FROM EMShelf"
        ' Doubling single quotes keeps the barcode inside the string literal, so A'1 becomes
        ' 'A''1'.
        sSql += " WHERE ShelfBarcode='" & Replace(Shelf_Search, "'", "''") & "'"
        dt = GetDataTable(sSql, _conn)
        Return dt
    End Function

    Private Sub InsertShelf(ShelfID As Long, ByVal GoodsData As List(Of Dictionary(Of Long, Long)))

    End Sub

    Function FindGoods(ByVal GoodID As String(), ByVal BrchID As Long, NewProducts As Boolean) As DataTable
        Dim dt As New DataTable
        ' An empty list returns an empty table without running a query, because IN() with no items
        ' is invalid SQL.
        If GoodID.Length = 0 Then Return dt

        GoodID = GoodID.Distinct().ToArray()
        Dim paramNames As New List(Of String)
        For i As Integer = 0 To GoodID.Length - 1
            ' Three distinct IDs give @GoodID0,@GoodID1,@GoodID2 in the IN list, and these are
            ' bound later in the same order.
            paramNames.Add("@GoodID" & i)
        Next
        Dim strGoodID As String = String.Join(",", paramNames)
        Dim sSql As String = ""
        sSql = "SELECT ICStockDetail.GoodID, ICStockDetail.ShelfID, SUM(ICStockDetail.RemaQty) AS SumQty"
        sSql += ", EMShelf.Floor, EMShelf.Row, EMShelf.Rack, EMShelf.Box"
        sSql += " FROM ICStockDetail"
        sSql += " INNER JOIN EMShelf ON ICStockDetail.ShelfID=EMShelf.ShelfID"
        sSql += " WHERE ICStockDetail.BrchID=" & BrchID
        sSql += " AND ICStockDetail.GoodID IN(" & strGoodID & ")"
        sSql += " AND ICStockDetail.ShelfID IS NOT NULL"
        sSql += " AND ICStockDetail.ShelfID<>0"
        ' This keeps only new-product shelves, or otherwise only shelves that are not reserved
        ' out.
        If NewProducts Then
            sSql += " AND EMShelf.NewProducts=1"
        Else
            sSql += " AND EMShelf.ReservedOut=0"
        End If
        sSql += " GROUP BY ICStockDetail.GoodID, ICStockDetail.ShelfID"
        sSql += ", EMShelf.Floor, EMShelf.Row, EMShelf.Rack, EMShelf.Box"
        ' Only pairs of good and shelf whose total remaining quantity is positive are kept.
        sSql += " HAVING SUM(ICStockDetail.RemaQty)>0"
        sSql += " ORDER BY ICStockDetail.GoodID, EMShelf.Floor, EMShelf.Row, EMShelf.Rack, EMShelf.Box"

        Dim cmd As New SqlDataAdapter(sSql, _conn)
        For i As Integer = 0 To GoodID.Length - 1
            ' A Nothing entry is sent as DBNull.
            cmd.SelectCommand.Parameters.AddWithValue(paramNames(i), If(CObj(GoodID(i)), DBNull.Value))
        Next
        cmd.Fill(dt)

        Return dt
    End Function

End Class
End Namespace
