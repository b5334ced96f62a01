Imports POS

''' <summary>
''' Tests in one xUnit collection never run in parallel, so these take turns on the shared test
''' database.
''' </summary>
<Collection("Database")>
Public Class PublicVarTests
    <Fact>
    Public Sub ServerTimeAndTablesComeFromTheServer()
        Using db As New Db
            Dim now As Date = GetServerTime()
            ' The server and local clocks may differ by less than five minutes either way.
            Assert.True(Math.Abs((now - Date.Now).TotalMinutes) < 5)
            Dim dt As DataTable = GetDataTable("SELECT BrchCode FROM EMBrch WHERE BrchID=2", Conn)
            Assert.Equal("POSTEST", dt.Rows(0)("BrchCode"))
        End Using
    End Sub

    <Fact>
    Public Sub UserLogsInWithTheRightPasswordOnly()
        Using db As New Db
            Dim ok As New User("postest", "1234", Conn)
            Assert.False(ok.NoRows)
            Assert.Equal("POSTEST Cashier", ok.GetUserData("description"))
            ' The same user with a wrong password yields no row.
            Assert.True(New User("postest", "4321", Conn).NoRows)
        End Using
    End Sub
End Class
