Imports POS

Public Class IniFileTests
    <Fact>
    Public Sub KeepsSectionsAndKeysItSaves()
        Dim path As String = IO.Path.GetTempFileName()
        Dim ini As New IniFile
        ini.AddSection("Default")
        ' Both a section added first and one that SetKeyValue creates by itself must survive the
        ' save.
        ini.SetKeyValue("Default", "server", "127.0.0.1,1433")
        ini.SetKeyValue("POS", "db", "pos_am_fair")
        ini.Save(path)

        Dim back As New IniFile
        back.Load(path, False)
        Assert.Equal("127.0.0.1,1433", back.GetKeyValue("Default", "server"))
        Assert.Equal("pos_am_fair", back.GetKeyValue("POS", "db"))
        ' A missing key and a missing section both read as "" rather than Nothing.
        Assert.Equal("", back.GetKeyValue("Default", "missing"))
        Assert.Equal("", back.GetKeyValue("Offline", "server"))

        ' Loading without merge drops what was held before; with merge it adds to it.
        IO.File.WriteAllText(path, "[Offline]" & vbLf & "server=offline-host" & vbLf)
        ' The file is written with bare LF line ends. Loading with merge keeps the POS key held
        ' from before.
        back.Load(path, True)
        Assert.Equal("pos_am_fair", back.GetKeyValue("POS", "db"))
        back.Load(path, False)
        Assert.Equal("", back.GetKeyValue("POS", "db"))
        Assert.Equal("offline-host", back.GetKeyValue("Offline", "server"))
        IO.File.Delete(path)
    End Sub
End Class
