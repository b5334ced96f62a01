Imports System.Diagnostics
Imports POS

''' <summary>
''' Starts the SQL Server stand-in on a free loopback port with a fresh copy of src/db, and points
''' the program's settings and PublicVar.Conn at it, as Main_Load would.
''' </summary>
Public Class Db
    Implements IDisposable

    Public Shared ReadOnly Root As String = FindRoot()
    Public ReadOnly Port As Integer
    Private ReadOnly Server As Process
    Private ReadOnly DataDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "posdb-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        IO.Directory.CreateDirectory(DataDir)
        Server = StartStandIn("SqlServer", String.Format("0 ""{0}"" ""{1}""", DataDir, IO.Path.Combine(Root, "src", "db")))
        Dim line As String = Server.StandardOutput.ReadLine()
        Port = CInt(line.Substring(line.IndexOf("="c) + 1))
        dbServer = "127.0.0.1," & Port
        dbName = "dbWINS_am_sale"
        dbUser = "sa"
        dbPass = "pos"
        Conn = ConnectDB.ConnectSqlServer(dbServer, dbName, dbUser, dbPass)
    End Sub

    ''' <summary>
    ''' Starts the stand-in built into tests/bin/name with args; it prints its first line (its port)
    ''' on standard output, and its standard error is read and dropped.
    ''' </summary>
    Public Shared Function StartStandIn(ByVal name As String, ByVal args As String) As Process
        Dim psi As New ProcessStartInfo("dotnet", """" & IO.Path.Combine(Root, "tests", "bin", name, name & ".dll") & """ " & args)
        psi.UseShellExecute = False
        psi.RedirectStandardInput = True
        psi.RedirectStandardOutput = True
        psi.RedirectStandardError = True
        Dim p As Process = Process.Start(psi)
        AddHandler p.ErrorDataReceived, Sub(s, e) Return
        p.BeginErrorReadLine()
        Return p
    End Function

    ''' <summary>
    ''' Writes the config.ini that Main_Load reads beside the running program, pointing at the
    ''' stand-in; Dispose removes it.
    ''' </summary>
    Public Sub WriteConfig()
        IO.File.WriteAllText(ConfigPath, String.Join(vbLf, "[Default]", "server=" & dbServer, "db=" & dbName,
            "user=sa", "password=pos", "api_url=http://127.0.0.1:9/index.php", "erp_server=" & dbServer,
            "update_url=http://127.0.0.1:9/Version_Now.txt", "print_slip_name=Slip") & vbLf)
    End Sub

    Public Shared ReadOnly Property ConfigPath As String
        Get
            Return IO.Path.Combine(System.Windows.Forms.Application.StartupPath, "config.ini")
        End Get
    End Property

    ''' <summary>Runs one statement on the sale database.</summary>
    Public Sub Exec(ByVal sql As String)
        Using cmd As New SqlClient.SqlCommand(sql, Conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>The first column of the first row, Nothing when there is none.</summary>
    Public Function Scalar(ByVal sql As String) As Object
        Using cmd As New SqlClient.SqlCommand(sql, Conn)
            Return cmd.ExecuteScalar()
        End Using
    End Function

    Private Shared Function FindRoot() As String
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.Directory.Exists(IO.Path.Combine(d, "src", "db"))
            d = IO.Path.GetDirectoryName(d.TrimEnd(IO.Path.DirectorySeparatorChar))
        Loop
        Return d
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        SqlClient.SqlConnection.ClearAllPools()
        If Conn IsNot Nothing Then Conn.Close()
        If Not Server.HasExited Then Server.Kill()
        Server.WaitForExit()
        IO.Directory.Delete(DataDir, True)
        IO.File.Delete(ConfigPath)
    End Sub
End Class
