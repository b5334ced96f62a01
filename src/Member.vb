Imports System.Data.SqlClient

Namespace POS
''' <summary>
''' One EMMember row with its EMMemberType.MemberTypeName, read by field name through the default
''' property: mem("FirstName"). An unknown member, or a NULL field, gives Nothing.
''' </summary>
Public Class Member
    Private _dt As New DataTable

    Public Sub New(ByVal MemberID As Long)
        Dim Sql As String = "SELECT EMMember.*, EMMemberType.MemberTypeName FROM EMMember"
        Sql &= " LEFT JOIN EMMemberType ON EMMember.MemberTypeID=EMMemberType.MemberTypeID"
        Sql &= " WHERE EMMember.MemberID=@MemberID"
        Dim da As New SqlDataAdapter(Sql, Conn)
        da.SelectCommand.Parameters.AddWithValue("@MemberID", MemberID)
        da.Fill(_dt)
    End Sub

    Default Public ReadOnly Property Item(ByVal Field As String) As Object
        Get
            If _dt.Rows.Count = 0 Then Return Nothing
            Dim Value As Object = _dt.Rows(0)(Field)
            If IsDBNull(Value) Then Return Nothing
            Return Value
        End Get
    End Property
End Class
End Namespace
