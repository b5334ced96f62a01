' Holds process-wide state: database settings and shared connections, the signed-in user, the
' current branch and customer, and configuration values. It also provides helpers to load query
' results into DataTables, read the server clock, set the local clock from it, and name weekdays.
' GetServerTime opens its own connection from dbServer, dbName, dbUser and dbPass, so those fields
' must be filled before it or SetSystemDateTime is called. The two GetDataTable overloads differ
' in what an empty result looks like.
Imports System.Data.SqlClient
Imports System.Environment
Imports System.Net
Namespace POS
Public Module PublicVar

#Region "Config File"
    ''' <summary>
    ''' Primary database settings, which GetServerTime reads to open a fresh connection each time it
    ''' runs.
    ''' </summary>
    Public dbServer As String
    Public dbName As String
    Public dbUser As String
    Public dbPass As String

    ''' <summary>
    ''' Settings for the separate offline database.
    ''' </summary>
    Public dbServerOffline As String
    Public dbNameOffline As String
    Public dbUserOffline As String
    Public dbPassOffline As String

    ''' <summary>
    ''' Connections shared across modules. The WH queries all run on Conn, so it must be open before
    ''' they are called.
    ''' </summary>
    Public Conn As SqlClient.SqlConnection
    Public ConnERP As SqlClient.SqlConnection
    Public ConnOffline As SqlClient.SqlConnection
#End Region

#Region "User"
    Public CurUser As User
#End Region

#Region "Branch"
    Public CurBranch As Int64
    Public CurBranchShort As String
    Public CurBranchName As String
    Public CurBranchBenefit As Boolean = False
    Public CurBranchLocaFlag As Boolean = False
    Public CurBranchOmni As Boolean = False
    Public CurBranchInvIssue As Boolean = False
    Public CurBranchGroupID As Int32
    Public CurBranchTargetTypeID As Int32
    Public dt_branch As New DataTable
#End Region

#Region "Customer"
    Public CurCustID As Int64
    Public CurCustCode As String
    Public CurCustName As String
#End Region

    Public Function SetSystemDateTime() As String
        ' The server time is read outside the Try, so a failure reaching the server goes to the
        ' caller. Only a failure to set the local clock becomes the returned message.
        Dim CurDate As Date = GetServerTime()  'From SQL Server

        ' An empty string means success; otherwise the method returns an error message.
        SetSystemDateTime = ""
        Try
            'Do set local at windows
            TimeOfDay = CurDate
        Catch ex As Exception
            SetSystemDateTime = "ไม่สามารถตั้งค่าวันที่/เวลาให้ตรงกับระบบได้"
        End Try
    End Function

    Public Function GetDataTable(ByVal Sql As String, ByVal Connection As SqlClient.SqlConnection) As DataTable
        Dim cmd As New SqlClient.SqlCommand
        Dim reader As SqlClient.SqlDataReader
        Dim dt As New DataTable

        cmd.CommandText = Sql
        cmd.Connection = Connection

        ' ExecuteReader needs an open connection. When there are no rows the table is never loaded
        ' and has no columns, so callers must check Rows.Count before reading a column.
        reader = cmd.ExecuteReader
        If reader.HasRows Then
            dt.Load(reader)
        End If
        reader.Close()
        reader = Nothing

        cmd.Dispose()
        cmd = Nothing

        GetDataTable = dt
    End Function

    ''' <summary>
    ''' The rows a command returns, its parameters set by the caller. Unlike the form above, a
    ''' result with no rows keeps its columns.
    ''' </summary>
    Public Function GetDataTable(ByVal Cmd As SqlClient.SqlCommand) As DataTable
        Dim dt As New DataTable
        Using reader As SqlClient.SqlDataReader = Cmd.ExecuteReader()
            dt.Load(reader)
        End Using
        Return dt
    End Function

    Public Function GetServerTime() As Date
        Dim strSql As String = ""
        Dim dt As DataTable
        Dim Connection = ConnectDB.ConnectSqlServer(dbServer, dbName, dbUser, dbPass)

        ' TOP 1 from EMBrch only supplies a row to carry GETDATE(). If EMBrch is empty, Rows(0)
        ' throws, and Finally still closes the connection.
        strSql = "Select TOP 1 Getdate() AS CurDate From EMBrch"
        Try
            dt = GetDataTable(strSql, Connection)

            GetServerTime = dt.Rows(0)("CurDate")
            dt.Clear()
        Finally
            Connection.Close()
        End Try
    End Function

    Public Function GetServerTimeERP() As Date
        Dim strSql As String = ""
        Dim dt As DataTable
        ' Works like GetServerTime, but against the ERP server named in erp_server, using the
        ' Employee table as the row source.
        Dim Connection = ConnectDB.ConnectSqlServer(erp_server, "WebSP", "sa", "YOUR_DB_PASSWORD")

        strSql = "Select TOP 1 Getdate() AS CurDate From Employee"
        Try
            dt = GetDataTable(strSql, Connection)

            GetServerTimeERP = dt.Rows(0)("CurDate")
            dt.Clear()
        Finally
            Connection.Close()
        End Try
    End Function

    Public Function GetComputerName() As String
        GetComputerName = Net.Dns.GetHostName
    End Function

    Public Function WeekDayNameEN(ByVal SDate As Date) As String
        WeekDayNameEN = ""
        ' With Sunday as the first day, Weekday returns 1 to 7, so subtracting one gives indexes 0
        ' to 6. A Wednesday gives 4, then 3, then "Wed".
        Select Case Weekday(SDate, FirstDayOfWeek.Sunday) - 1
            Case 0
                WeekDayNameEN = "Sun"
            Case 1
                WeekDayNameEN = "Mon"
            Case 2
                WeekDayNameEN = "Tue"
            Case 3
                WeekDayNameEN = "Wed"
            Case 4
                WeekDayNameEN = "Thu"
            Case 5
                WeekDayNameEN = "Fri"
            Case 6
                WeekDayNameEN = "Sat"
        End Select
    End Function

    Public Function WeekDayNameTH(ByVal SDate As Date) As String
        WeekDayNameTH = ""
        ' Uses the same 0 to 6 index as WeekDayNameEN and returns the Thai weekday abbreviations
        ' in the same Sunday-first order.
        Select Case Weekday(SDate, FirstDayOfWeek.Sunday) - 1
            Case 0
                WeekDayNameTH = "อา"
            Case 1
                WeekDayNameTH = "จ"
            Case 2
                WeekDayNameTH = "อ"
            Case 3
                WeekDayNameTH = "พ"
            Case 4
                WeekDayNameTH = "พฤ"
            Case 5
                WeekDayNameTH = "ศ"
            Case 6
                WeekDayNameTH = "ส"
        End Select
    End Function

    Public POS_Version As String = ""
    Public DeviceID As String = ""
    Public api_url As String = ""
    Public api_token As String = ""
    Public jwt_url As String = ""
    ''' <summary>
    ''' The ERP database server and the update-version URL; Main_Load reads them from config.ini.
    ''' </summary>
    Public erp_server As String = "192.168.0.4"
    Public update_url As String = "https://updates.example/update_POS/Version_Now.txt"

    Public CurrentConfig As String = "Default"
    Public ConfigProfile As String = "Default"
    Public ConfigOffline As String = "Offline"

    Public dt_EmpChild As DataTable
    Public TimerDelay As Integer = 300
    Public TimerTick As Integer
    Public Com_Name As String
End Module
End Namespace
