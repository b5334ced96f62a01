Imports System.Data.SqlClient
Imports System.Management
Imports System.Text

Namespace POS
''' <summary>
''' Helpers shared by several forms: the MD5 text of the web API token, the closed-period check,
''' the Thai address lists, base-data lists for combo boxes, percent discounts and this
''' computer's mainboard and operating system.
''' </summary>
Public Module PublicFunction

    ''' <summary>
    ''' MD5 of the UTF-8 bytes of Text as 32 lower-case hex digits. Nothing counts as "".
    ''' </summary>
    Public Function MD5(ByVal Text As String) As String
        Dim sb As New StringBuilder
        Using Hasher As System.Security.Cryptography.MD5 = System.Security.Cryptography.MD5.Create()
            For Each b As Byte In Hasher.ComputeHash(Encoding.UTF8.GetBytes(If(Text, "")))
                sb.Append(b.ToString("x2"))
            Next
        End Using
        Return sb.ToString
    End Function

    ''' <summary>
    ''' True when SaleDate falls in a closed period: on or before the latest AMLockDate.LockDate.
    ''' </summary>
    Public Function ChkLockDate(ByVal SaleDate As Date) As Boolean
        Dim dt As DataTable = FillTable("SELECT COUNT(*) AS LockCount FROM AMLockDate WHERE LockDate>=@SaleDate",
                                        "@SaleDate", SaleDate.Date)
        Return CInt(dt.Rows(0)("LockCount")) > 0
    End Function

    ''' <summary>
    ''' The provinces that hold a postcode: columns Province_ID, Province_Name.
    ''' </summary>
    Public Function LoadProvince(ByVal PostCode As String) As DataTable
        Return FillTable("SELECT DISTINCT Province_ID, Province_Name FROM AMAddress WHERE PostCode=@PostCode ORDER BY Province_Name",
                         "@PostCode", If(PostCode, "").Trim)
    End Function

    ''' <summary>
    ''' The amphurs (districts) of a province: column Amphur, the name, which the combo boxes use
    ''' as both text and value.
    ''' </summary>
    Public Function LoadAmphur(ByVal ProvinceID As Long) As DataTable
        Return FillTable("SELECT DISTINCT Amphur FROM AMAddress WHERE Province_ID=@ProvinceID ORDER BY Amphur",
                         "@ProvinceID", ProvinceID)
    End Function

    ''' <summary>
    ''' The districts (tambons) of an amphur given by name: column District.
    ''' </summary>
    Public Function LoadDistrict(ByVal Amphur As String) As DataTable
        Return FillTable("SELECT DISTINCT District FROM AMAddress WHERE Amphur=@Amphur ORDER BY District",
                         "@Amphur", If(Amphur, ""))
    End Function

    ''' <summary>
    ''' A list for a combo box, as columns Val (the ID) and Txt (the text shown), as
    ''' FrmSearchStock.LoadBaseData names them. "BrchOnline": the current branch's active online
    ''' sale channels. Any other name gives an empty table.
    ''' </summary>
    Public Function LoadBaseData(ByVal What As String) As DataTable
        Select Case What
            Case "BrchOnline"
                Return FillTable("SELECT BrchOnlineID AS Val, BrchOnlineCode AS Txt FROM EMBrchOnline WHERE BrchID=@BrchID AND Active=1 ORDER BY BrchOnlineCode",
                                 "@BrchID", CurBranch)
        End Select
        Return New DataTable(What)
    End Function

    ''' <summary>
    ''' A percent formula as a fraction: "10%" gives 0.1, "12.5 %" gives 0.125, "" gives 0.
    ''' </summary>
    Public Function PercentToDecimal(ByVal Formula As String) As Single
        Return CSng(Val(Replace(If(Formula, ""), "%", "")) / 100)
    End Function

    ''' <summary>
    ''' One row with the columns MainboardBrand, MainboardID, MainboardProduct and MainboardVersion
    ''' from WMI Win32_BaseBoard (Manufacturer, SerialNumber, Product, Version). Where the board
    ''' cannot be read the row's values stay "".
    ''' </summary>
    Public Function GetMainboardDetail() As DataTable
        Dim dt As New DataTable("Mainboard")
        dt.Columns.Add("MainboardBrand", GetType(String))
        dt.Columns.Add("MainboardID", GetType(String))
        dt.Columns.Add("MainboardProduct", GetType(String))
        dt.Columns.Add("MainboardVersion", GetType(String))
        Dim dr As DataRow = dt.NewRow
        dr("MainboardBrand") = ""
        dr("MainboardID") = ""
        dr("MainboardProduct") = ""
        dr("MainboardVersion") = ""
        dt.Rows.Add(dr)

        Try
            Using searcher As New ManagementObjectSearcher("SELECT Manufacturer, SerialNumber, Product, Version FROM Win32_BaseBoard")
                For Each board As ManagementObject In searcher.Get()
                    dr("MainboardBrand") = If(board("Manufacturer") IsNot Nothing, board("Manufacturer").ToString().Trim(), "")
                    dr("MainboardID") = If(board("SerialNumber") IsNot Nothing, board("SerialNumber").ToString().Trim(), "")
                    dr("MainboardProduct") = If(board("Product") IsNot Nothing, board("Product").ToString().Trim(), "")
                    dr("MainboardVersion") = If(board("Version") IsNot Nothing, board("Version").ToString().Trim(), "")
                    Exit For
                Next
            End Using
        Catch ex As Exception
        End Try

        Return dt
    End Function

    ''' <summary>
    ''' The operating system's full name, or the runtime's OS version text where that cannot be read.
    ''' </summary>
    Public Function GetOSName() As String
        Try
            Return My.Computer.Info.OSFullName
        Catch ex As Exception
            Return Environment.OSVersion.VersionString
        End Try
    End Function

    ' Runs a one-parameter SELECT on Conn. SqlDataAdapter keeps the columns even when no row
    ' matches, so combo boxes can bind ValueMember and DisplayMember to an empty list.
    Private Function FillTable(ByVal Sql As String, ByVal ParamName As String, ByVal ParamValue As Object) As DataTable
        Dim dt As New DataTable
        Dim da As New SqlDataAdapter(Sql, Conn)
        da.SelectCommand.Parameters.AddWithValue(ParamName, ParamValue)
        da.Fill(dt)
        Return dt
    End Function

End Module
End Namespace
