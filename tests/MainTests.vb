Imports POS

<Collection("Database")>
Public Class MainTests
    <Fact>
    Public Sub StartsOnTheBranchNamedAfterThisComputer()
        Ui.Run(Sub()
            Using db As New Db
                Dim host As String = UCase(Net.Dns.GetHostName())
                ' Branch 2's code is set to this computer's upper-case host name, and startup
                ' picks its branch by that code.
                db.Exec("UPDATE EMBrch SET BrchCode='" & host & "' WHERE BrchID=2")
                ' The config is written before Main is built, so Main reads the test server and
                ' database.
                db.WriteConfig()
                Dim frm As New Main
                frm.Show()
                Assert.Equal(2L, CurBranch)
                Assert.Equal("Main (Branch: " & host & ")", frm.Text)
                Assert.Equal("Server : " & dbServer, frm.StatusServer.Text)
                Assert.Equal("Database : dbWINS_am_sale", frm.StatusDatabase.Text)
                Assert.Equal("User : POSTEST Cashier", frm.StatusUsername.Text)
                Assert.True(frm.POSToolStripMenuItem.Visible)
                Assert.False(frm.OfflineToolStripMenuItem.Visible)
                ' Startup registers exactly one version row under this computer's name.
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM AMBrchPOSVer WHERE ComName='" & host & "'")))
                frm.Close()
            End Using
        End Sub)
    End Sub
End Class
