Imports System.Diagnostics
Imports POS

''' <summary>
''' Starts the web API stand-in (stubs/Api, built into tests/bin/Api) on a free loopback port against
''' a running SQL stand-in, with a version file of its own for the update check.
''' </summary>
Public Class Api
    Implements IDisposable

    ''' <summary>http://127.0.0.1:port/</summary>
    Public ReadOnly Url As String
    ''' <summary>The text the update URL answers; no file gives a failed download.</summary>
    Public ReadOnly VersionFile As String = IO.Path.Combine(IO.Path.GetTempPath(), "posver-" & Guid.NewGuid().ToString("N") & ".txt")
    Private ReadOnly Server As Process

    Public Sub New(ByVal db As Db)
        Server = Db.StartStandIn("Api", String.Format("0 {0} ""{1}""", db.Port, VersionFile))
        Dim line As String = Server.StandardOutput.ReadLine()
        Url = "http://127.0.0.1:" & line.Substring(line.IndexOf("="c) + 1) & "/"
    End Sub

    ''' <summary>
    ''' Starts Main as Ui.StartMain does, with config.ini's api_url and update_url at this stand-in.
    ''' </summary>
    Public Function StartMain(ByVal db As Db) As Main
        db.Exec("UPDATE EMBrch SET BrchCode='" & UCase(Net.Dns.GetHostName()) & "' WHERE BrchID=2")
        db.WriteConfig()
        IO.File.WriteAllText(Db.ConfigPath, IO.File.ReadAllText(Db.ConfigPath).Replace("http://127.0.0.1:9/", Url))
        Dim frm As New Main
        frm.Show()
        Return frm
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Not Server.HasExited Then Server.Kill()
        Server.WaitForExit()
        IO.File.Delete(VersionFile)
    End Sub
End Class
