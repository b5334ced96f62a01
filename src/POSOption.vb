Imports System.Data.SqlClient

Namespace POS
''' <summary>
''' The current branch's POSOption row (PublicVar.CurBranch), read once when the object is made.
''' With no open Conn or no row for the branch every flag is False, the texts are "" and the
''' numbers 0, so forms that make one as a field never fail on it.
''' </summary>
Public Class POSOption
    Public ReadOnly Property CouponCode As Boolean
    Public ReadOnly Property INVIssue As Boolean
    Public ReadOnly Property MinusCanSale As Boolean
    Public ReadOnly Property Print_Inv As Boolean
    Public ReadOnly Property Print_Shipping As Boolean
    Public ReadOnly Property Print_Slip As Boolean
    Public ReadOnly Property Print_Slip_Stub As Boolean
    Public ReadOnly Property SelfCashier As Boolean
    Public ReadOnly Property Send_SMS As Boolean
    Public ReadOnly Property Print_Slip_Brand As String = ""
    Public ReadOnly Property InveID As Long
    Public ReadOnly Property InveCode As String = ""
    Public ReadOnly Property LocaCode As String = ""
    Public ReadOnly Property OnTopRound As Single

    Public Sub New()
        If Conn Is Nothing OrElse Conn.State <> ConnectionState.Open Then Exit Sub

        Dim dt As New DataTable
        ' InveCode and LocaCode come from the option's warehouse (EMInve) and its first location
        ' (EMLoca).
        Dim Sql As String = "SELECT POSOption.*, EMInve.InveCode, EMLoca.LocaCode FROM POSOption"
        Sql &= " LEFT JOIN EMInve ON POSOption.InveID=EMInve.InveID"
        Sql &= " LEFT JOIN EMLoca ON POSOption.InveID=EMLoca.InveID"
        Sql &= " WHERE POSOption.BrchID=@BrchID"
        Sql &= " ORDER BY EMLoca.LocaID"
        Dim da As New SqlDataAdapter(Sql, Conn)
        da.SelectCommand.Parameters.AddWithValue("@BrchID", CurBranch)
        da.Fill(dt)
        If dt.Rows.Count = 0 Then Exit Sub

        Dim dr As DataRow = dt.Rows(0)
        _CouponCode = Flag(dr("CouponCode"))
        _INVIssue = Flag(dr("INVIssue"))
        _MinusCanSale = Flag(dr("MinusCanSale"))
        _Print_Inv = Flag(dr("Print_Inv"))
        _Print_Shipping = Flag(dr("Print_Shipping"))
        _Print_Slip = Flag(dr("Print_Slip"))
        _Print_Slip_Stub = Flag(dr("Print_Slip_Stub"))
        _SelfCashier = Flag(dr("SelfCashier"))
        _Send_SMS = Flag(dr("Send_SMS"))
        _Print_Slip_Brand = dr("Print_Slip_Brand").ToString
        _InveCode = dr("InveCode").ToString
        _LocaCode = dr("LocaCode").ToString
        If Not IsDBNull(dr("InveID")) Then _InveID = CLng(dr("InveID"))
        If Not IsDBNull(dr("OnTopRound")) Then _OnTopRound = CSng(dr("OnTopRound"))
    End Sub

    ' A NULL flag counts as off.
    Private Shared Function Flag(ByVal Value As Object) As Boolean
        If IsDBNull(Value) Then Return False
        Return CBool(Value)
    End Function
End Class
End Namespace
