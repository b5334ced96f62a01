' Builds an 18-character terminal ID from the mainboard, the Windows machine GUID, the computer
' name and the core count, then records that ID in POSTerminalDevice and looks up the branch
' assigned to it. GenerateDeviceId needs no database. UpsertTerminalDevice and CheckDeviceBrch run
' on a connection the caller has already opened and leave it open. Each method turns failure into
' a return value instead of an exception: a fallback ID, a "0,<message>" status string, or branch
' 0.
Imports System.Management
Imports Microsoft.Win32
Imports System.Security.Cryptography
Imports System.Text

Namespace POS
Public Module IndentifyDevice

    Public Function GenerateDeviceId() As String
        Try
            Dim baseboardManufacturer As String = ""
            Dim baseboardSerialNumber As String = ""
            Dim baseboardProduct As String = ""

            Using searcher As New ManagementObjectSearcher("SELECT Manufacturer, SerialNumber, Product FROM Win32_BaseBoard")
                ' A machine can report more than one baseboard. The loop keeps the values of the
                ' current board, so if no board has a manufacturer or serial, the last board's
                ' values remain.
                For Each board As ManagementObject In searcher.Get()
                    baseboardManufacturer = If(board("Manufacturer") IsNot Nothing, board("Manufacturer").ToString().Trim(), "")
                    baseboardSerialNumber = If(board("SerialNumber") IsNot Nothing, board("SerialNumber").ToString().Trim(), "")
                    baseboardProduct = If(board("Product") IsNot Nothing, board("Product").ToString().Trim(), "")
                    ' The loop stops at the first board that gives either a manufacturer or a
                    ' serial number. The product may still be empty at that point.
                    If Not (String.IsNullOrEmpty(baseboardManufacturer) AndAlso String.IsNullOrEmpty(baseboardSerialNumber)) Then Exit For
                Next
            End Using

            ' The registry fallback covers only manufacturer and product. Registry.GetValue
            ' returns Nothing when the key is absent, and Convert.ToString turns that into an
            ' empty string, so a missing value stays empty rather than failing.
            If String.IsNullOrEmpty(baseboardManufacturer) Then
                baseboardManufacturer = Convert.ToString(Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\BIOS", "BaseBoardManufacturer", ""))
            End If

            If String.IsNullOrEmpty(baseboardProduct) Then
                baseboardProduct = Convert.ToString(Registry.GetValue("HKEY_LOCAL_MACHINE\HARDWARE\DESCRIPTION\System\BIOS", "BaseBoardProduct", ""))
            End If

            ' Trim removes only the outer separators. For example, parts "", "", "X" give "__X",
            ' which becomes "X", while "A", "", "C" stays "A__C".
            Dim hardwareString As String = (baseboardManufacturer & "_" & baseboardSerialNumber & "_" & baseboardProduct).Trim("_"c)

            Dim machineGuid As String = Convert.ToString(Registry.GetValue("HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Cryptography", "MachineGuid", ""))

            ' Without a MachineGuid, a new random GUID goes into the hash, so the ID comes out
            ' different on every call for that machine.
            If String.IsNullOrEmpty(machineGuid) Then
                machineGuid = Guid.NewGuid().ToString()
            End If

            ' Renaming the computer or changing the logical processor count also changes the hash
            ' and therefore the ID.
            Dim finalString As String = machineGuid & "_" & hardwareString & "_" & Environment.MachineName & "_" & Environment.ProcessorCount.ToString()

            Using hasher As SHA256 = SHA256.Create()
                Dim hashBytes As Byte() = hasher.ComputeHash(Encoding.UTF8.GetBytes(finalString))
                Dim sb As New StringBuilder
                For Each b As Byte In hashBytes
                    ' "X2" gives two uppercase hex digits per byte, so the 32-byte SHA-256 hash
                    ' becomes 64 characters.
                    sb.Append(b.ToString("X2"))
                Next
                Dim shortDeviceId As String = sb.ToString()
                ' Only the first 12 hex characters are used, which is 48 bits of the hash. A hash
                ' beginning A1B2C3D4E5F6 yields "POS-A1B2-C3D4-E5F6".
                Return String.Format("POS-{0}-{1}-{2}", shortDeviceId.Substring(0, 4), shortDeviceId.Substring(4, 4), shortDeviceId.Substring(8, 4))
            End Using

        Catch ex As Exception
            ' Any failure in WMI, the registry or hashing yields "POS-" plus the uppercased
            ' machine name, which has a different shape from the hashed form.
            Return "POS-" & Environment.MachineName.ToUpper
        End Try
    End Function

    Public Function UpsertTerminalDevice(connection As SqlClient.SqlConnection, deviceId As String, computerName As String, ipAddress As String, osName As String, osVersion As String, mainBoardBrand As String, mainboardId As String, mainboardProduct As String, mainboardVersion As String, appVersion As String) As String
        ' An empty ID returns before any database work. Results are either "1,Success" or "0,"
        ' followed by a reason, so callers read the flag before the first comma.
        If String.IsNullOrEmpty(deviceId) Then
            Return "0,ไม่พบ Device ID"
        End If

        Dim strSql As String = ""
        ' One batch either inserts a new row or updates the existing row for this DeviceID, chosen
        ' by the existence check.
        strSql = "IF NOT EXISTS (SELECT 1 FROM POSTerminalDevice WHERE DeviceID = @DeviceID)"
        strSql += " BEGIN"
        strSql += "    INSERT INTO POSTerminalDevice "
        strSql += "    (DeviceID, ComputerName, MachineName, IPAddress, OSName, OSVersion, "
        strSql += "    MainBoardBrand, MainboardID, MainboardProduct, MainboardVersion, "
        strSql += "    AppVersion, DeviceStatus, Notes, RegisteredDate, LastActiveDate)"
        strSql += "    VALUES"
        ' @ComputerName fills both ComputerName and MachineName.
        strSql += "    (@DeviceID, @ComputerName, @ComputerName, @IPAddress, @OSName, @OSVersion, "
        strSql += "    @MainBoardBrand, @MainboardID, @MainboardProduct, @MainboardVersion, "
        ' A new row starts with DeviceStatus 0 and a fixed note, and both dates come from the
        ' server clock.
        strSql += "    @AppVersion, 0, N'ลงทะเบียนใหม่อัตโนมัติ', GETDATE(), GETDATE());"
        strSql += " END"
        strSql += " Else"
        strSql += " BEGIN"
        ' The update branch leaves DeviceStatus, Notes, RegisteredDate and BrchID unchanged, so a
        ' branch assigned to the device survives re-registration.
        strSql += "    UPDATE POSTerminalDevice"
        strSql += "    SET ComputerName     = @ComputerName,"
        strSql += "    MachineName      = @ComputerName,"
        strSql += "    IPAddress        = @IPAddress,"
        strSql += "    OSName           = @OSName,"
        strSql += "    OSVersion        = @OSVersion,"
        strSql += "    MainBoardBrand   = @MainBoardBrand,"
        strSql += "    MainboardID      = @MainboardID,"
        strSql += "    MainboardProduct = @MainboardProduct,"
        strSql += "    MainboardVersion = @MainboardVersion,"
        strSql += "    AppVersion       = @AppVersion,"
        strSql += "    LastActiveDate = GETDATE()"
        strSql += "    WHERE DeviceID = @DeviceID;"
        strSql += " END;"

        Try
            Using command As New SqlClient.SqlCommand(strSql, connection)
                ' Parameters
                command.Parameters.Add("@DeviceID", SqlDbType.VarChar, 64).Value = deviceId.Trim
                ' Only Nothing is replaced with a default; an empty string is stored as empty.
                ' SqlClient cuts string values longer than the declared parameter size down to
                ' that size.
                command.Parameters.Add("@ComputerName", SqlDbType.VarChar, 100).Value = If(computerName Is Nothing, Environment.MachineName, computerName)
                command.Parameters.Add("@IPAddress", SqlDbType.VarChar, 50).Value = If(ipAddress Is Nothing, "127.0.0.1", ipAddress)
                command.Parameters.Add("@OSName", SqlDbType.VarChar, 100).Value = If(osName Is Nothing, "Windows", osName)
                command.Parameters.Add("@OSVersion", SqlDbType.VarChar, 50).Value = If(osVersion Is Nothing, "", osVersion)
                command.Parameters.Add("@MainBoardBrand", SqlDbType.VarChar, 100).Value = If(mainBoardBrand Is Nothing, "", mainBoardBrand)
                command.Parameters.Add("@MainboardID", SqlDbType.VarChar, 100).Value = If(mainboardId Is Nothing, "", mainboardId)
                command.Parameters.Add("@MainboardProduct", SqlDbType.VarChar, 100).Value = If(mainboardProduct Is Nothing, "", mainboardProduct)
                command.Parameters.Add("@MainboardVersion", SqlDbType.VarChar, 100).Value = If(mainboardVersion Is Nothing, "", mainboardVersion)
                command.Parameters.Add("@AppVersion", SqlDbType.VarChar, 50).Value = If(appVersion Is Nothing, "1.0.0", appVersion)

                ' The caller's connection must already be open; this method neither opens nor
                ' closes it.
                command.ExecuteNonQuery()
                UpsertTerminalDevice = "1,Success"
            End Using
        Catch ex As Exception
            ' The exception text follows "0," in the status string.
            UpsertTerminalDevice = "0," & ex.Message
        End Try
    End Function

    Public Function CheckDeviceBrch(DeviceID As String, Connection As SqlClient.SqlConnection) As Int64
        ' Zero covers an empty ID, an unknown device and any error alike, so callers cannot tell
        ' these cases apart.
        CheckDeviceBrch = 0
        If String.IsNullOrEmpty(DeviceID) Then
            Return 0
        End If
        Try
            Dim SQL As String = "SELECT BrchID, DeviceStatus FROM POSTerminalDevice WHERE DeviceID = @DeviceID"
            Dim dt As New DataTable
            Using cmd As New SqlClient.SqlCommand(SQL, Connection)
                cmd.Parameters.Add("@DeviceID", SqlDbType.VarChar, 64).Value = DeviceID
                Using reader As SqlClient.SqlDataReader = cmd.ExecuteReader()
                    ' The HasRows guard means an unknown device gives a table with no rows, which
                    ' leaves the result at 0.
                    If reader.HasRows Then dt.Load(reader)
                End Using
            End Using
            If dt.Rows.Count > 0 Then
                ' The first matching row wins. A NULL BrchID cannot convert to Int64; the cast
                ' throws and the Catch returns 0.
                CheckDeviceBrch = dt.Rows(0)("BrchID")
            End If
        Catch ex As Exception
            CheckDeviceBrch = 0
        End Try
    End Function

End Module
End Namespace
