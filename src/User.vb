Imports System.Data.SqlClient

Namespace POS
Public Class User
    Private _conn As SqlConnection
    Private _da As SqlDataAdapter
    Private _cmd As SqlCommand
    Private _dr As SqlDataReader
    Private _ds As DataSet = New DataSet()
    Private _dt As DataTable
    Private _userid As Integer
    Private _username As String
    Private _name As String
    Private _norows As Boolean

    ''' <summary>
    ''' Reloads the "user" table by name alone and reuses the table that the constructor's Fill
    ''' created. It returns early when no user was found, so _norows keeps its value.
    ''' </summary>
    Private Sub Refresh()
        If _username = "" Then
            Exit Sub
        End If

        Dim sql As String

        sql = "Select * From security_users"
        sql += " WHERE user_type=0"
        sql += " AND POS=1"
        sql += " AND name=@name"

        _conn = Conn

        _cmd = New SqlCommand(sql, _conn)
        _cmd.Parameters.AddWithValue("@name", _username)

        _dr = _cmd.ExecuteReader

        ' The table is cleared before Load so the reload replaces its rows instead of adding to
        ' them.
        _ds.Tables("user").Clear()
        _ds.Tables("user").Load(_dr)

        If _ds.Tables("user").Rows.Count > 0 Then
            _username = CStr(_ds.Tables("user").Rows(0)("name"))
            _name = CStr(_ds.Tables("user").Rows(0)("description"))
            _norows = False
        Else
            _norows = True
        End If

    End Sub

    ''' <summary>
    ''' Refreshes first. Then returns False when no user row exists, a fixed message when pwd is
    ''' asked for in any letter case, or otherwise the named column's value from the first row.
    ''' </summary>
    Public Function GetUserData(ByVal Fldname As String)
        Refresh()
        If _norows Then
            GetUserData = False
        Else
            ' not allow to see cust password on screen
            If String.Equals(Fldname, "pwd", StringComparison.OrdinalIgnoreCase) Then
                GetUserData = "Data not allow to display"
                Exit Function
            End If
            GetUserData = _ds.Tables("user").Rows(0)(Fldname)
        End If
    End Function

    Public Function NoRows() As Boolean
        NoRows = _norows
    End Function

    ''' <summary>
    ''' Queries one user of user_type 0 with POS 1 whose name and pwd match, passing both as
    ''' parameters, into the "user" table of _ds. A blank username sets _norows without a query.
    ''' When nothing matches, _username is emptied so later Refresh calls do nothing.
    ''' </summary>
    Public Sub New(ByVal username As String, _
    ByVal pwd As String, ByVal Conn As SqlConnection)

        If CStr(username).Trim = "" Then
            _norows = True
            Exit Sub
        End If

        Dim sql As String

        sql = "Select * From security_users"
        sql += " WHERE user_type=0"
        sql += " AND POS=1"
        sql += " AND name=@name"
        sql += " AND pwd=@pwd"

        _conn = Conn

        _da = New SqlDataAdapter(sql, _conn)
        _da.SelectCommand.Parameters.AddWithValue("@name", username)
        ' A Nothing pwd is sent as an empty string so the parameter always has a value.
        _da.SelectCommand.Parameters.AddWithValue("@pwd", If(pwd, ""))

        _da.Fill(_ds, "user")

        If _ds.Tables("user").Rows.Count > 0 Then
            _username = CStr(_ds.Tables("user").Rows(0)("name"))
            _name = CStr(_ds.Tables("user").Rows(0)("description"))
            _norows = False
        Else
            _username = ""
            _norows = True
        End If

    End Sub
End Class
End Namespace
