Imports System.Data.SqlClient

Namespace POS
''' <summary>
''' Opens SQL Server connections for the program: Conn, ConnERP, ConnOffline, ConnPOS and the
''' short-lived connections of GetServerTime and Shelf.
''' </summary>
Public Module ConnectDB

    ''' <summary>
    ''' Returns an open connection with SQL Server login. Server may carry a port as "host,port".
    ''' A failed open throws, and the callers catch it.
    ''' </summary>
    Public Function ConnectSqlServer(ByVal Server As String, ByVal DBName As String, ByVal UserName As String, ByVal Password As String) As SqlConnection
        Dim csb As New SqlConnectionStringBuilder
        csb.DataSource = If(Server, "")
        csb.InitialCatalog = If(DBName, "")
        csb.UserID = If(UserName, "")
        csb.Password = If(Password, "")

        Dim Connection As New SqlConnection(csb.ConnectionString)
        Connection.Open()
        Return Connection
    End Function

End Module
End Namespace
