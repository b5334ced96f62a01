Imports System.Data.SqlClient

Namespace POS
''' <summary>
''' One good from EMGood with its unit (EMGoodMultiUnit, EMGoodUnit) and retail price
''' (EMGoodMultiPrice). A text argument is looked up as a barcode first and then as a GoodCode;
''' any other argument (a GoodID from a DataRow) is looked up as the GoodID.
''' </summary>
Public Class Goods
    Private _dt As New DataTable

    Public Sub New(ByVal Search As Object)
        Const SelectGood As String = "SELECT EMGood.*, EMGoodMultiUnit.Barcode, EMGoodMultiUnit.GoodUnitID, EMGoodUnit.GoodUnitCode, EMGoodMultiPrice.GoodPrice1" &
            " FROM EMGood" &
            " LEFT JOIN EMGoodMultiUnit ON EMGood.GoodID=EMGoodMultiUnit.GoodID" &
            " LEFT JOIN EMGoodUnit ON EMGoodMultiUnit.GoodUnitID=EMGoodUnit.GoodUnitID" &
            " LEFT JOIN EMGoodMultiPrice ON EMGood.GoodID=EMGoodMultiPrice.GoodID"

        If TypeOf Search Is String Then
            Dim Text As String = CStr(Search).Trim
            If Text = "" Then Exit Sub
            _dt = Lookup(SelectGood & " WHERE EMGoodMultiUnit.Barcode=@Search", Text)
            If _dt.Rows.Count = 0 Then
                _dt = Lookup(SelectGood & " WHERE EMGood.GoodCode=@Search", Text)
            End If
        ElseIf Search IsNot Nothing AndAlso Not IsDBNull(Search) Then
            _dt = Lookup(SelectGood & " WHERE EMGood.GoodID=@Search", CLng(Search))
        End If
    End Sub

    Private Function Lookup(ByVal Sql As String, ByVal Search As Object) As DataTable
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter(Sql, Conn)
        da.SelectCommand.Parameters.AddWithValue("@Search", Search)
        da.Fill(dt)
        Return dt
    End Function

    Public Function Found() As Boolean
        Return _dt.Rows.Count > 0
    End Function

    ''' <summary>
    ''' A column of the good's first row (GoodID, GoodCode, GoodName1, GoodUnitID, GoodUnitCode,
    ''' Barcode, GoodPrice1 ...). Nothing when the good was not found or the value is NULL, so
    ''' CLng gives 0 for a missing GoodID.
    ''' </summary>
    Public Function GetGoodData(ByVal Field As String) As Object
        If _dt.Rows.Count = 0 Then Return Nothing
        Dim Value As Object = _dt.Rows(0)(Field)
        If IsDBNull(Value) Then Return Nothing
        Return Value
    End Function

    ''' <summary>
    ''' Stock of this good in one warehouse: the sum of ICStockDetail.RemaQty over documents dated
    ''' up to and including UntilDate, as WH.QtyByInve counts a warehouse.
    ''' </summary>
    Public Function GetQty(ByVal InveID As Int64, ByVal UntilDate As Date) As Single
        If _dt.Rows.Count = 0 Then Return 0
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter("SELECT ISNULL(SUM(RemaQty),0) AS SumQty FROM ICStockDetail WHERE GoodID=@GoodID AND InveID=@InveID AND DocuDate<=@UntilDate", Conn)
        da.SelectCommand.Parameters.AddWithValue("@GoodID", CLng(_dt.Rows(0)("GoodID")))
        da.SelectCommand.Parameters.AddWithValue("@InveID", InveID)
        da.SelectCommand.Parameters.AddWithValue("@UntilDate", UntilDate.Date)
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Return 0
        Return CSng(dt.Rows(0)("SumQty"))
    End Function
End Class
End Namespace
