Imports POS

''' <summary>Offline ▸ ตั้งค่า Offline (FrmOffline): sales recorded offline go to the master once.</summary>
<Collection("Database")>
Public Class OfflineTests
    ''' <summary>Points config.ini's [Offline] section at the offline database on the stand-in.</summary>
    Private Shared Sub PointOffline()
        ' Loading without merge first, then saving back, keeps the config's other sections and
        ' changes only [Offline].
        Dim ini As New IniFile
        ini.Load(Db.ConfigPath, False)
        ini.SetKeyValue("Offline", "server", dbServer)
        ini.SetKeyValue("Offline", "db", "dbWINS_am_sale_test")
        ini.SetKeyValue("Offline", "user", "sa")
        ini.SetKeyValue("Offline", "password", "pos")
        ini.Save(Db.ConfigPath)
    End Sub

    ''' <summary>
    ''' Runs a statement on the given connection, here the offline database and not the master.
    ''' </summary>
    Private Shared Sub Exec(ByVal conn As SqlClient.SqlConnection, ByVal sql As String)
        Using cmd As New SqlClient.SqlCommand(sql, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    <Fact>
    Public Sub UnsentSalesGoToTheMasterOnceWithNewIds()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                ' A separate connection to the offline database holds the sales to be sent. The
                ' master is reached through db.
                Using off As SqlClient.SqlConnection = ConnectDB.ConnectSqlServer(dbServer, "dbWINS_am_sale_test", "sa", "pos")
                    ' Sale 1 is unsent (of an earlier day), sale 2 went before, sale 3's number is at
                    ' the master already.
                    Exec(off, "INSERT INTO SOInvHD (SOInvID, BrchID, DocuNo, DocuDate, DocuType, NetAmnt, CouponCode) VALUES (1, 2, 'OFF-0001', '2024-05-01', 107, 570, 'CP1')")
                    ' Sale 2 already has OfflineSentDate, so it must be skipped.
                    Exec(off, "INSERT INTO SOInvHD (SOInvID, BrchID, DocuNo, DocuDate, DocuType, NetAmnt, OfflineSentDate) VALUES (2, 2, 'OFF-0002', '2024-05-01', 107, 290, '2024-05-01')")
                    ' Sale 3's DocuNo matches master row 700, so it must not be copied again.
                    Exec(off, "INSERT INTO SOInvHD (SOInvID, BrchID, DocuNo, DocuDate, DocuType) VALUES (3, 2, 'S-0700', '2024-05-01', 107)")
                    For i As Integer = 1 To 2
                        ' Sale 1 gets two detail lines and two stock rows of -1 each, so the
                        ' master must end with 2 lines and a stock sum of -2.
                        Exec(off, "INSERT INTO SOInvDT (SOInvID, ListNo, GoodID, GoodQty2, GoodPrice2) VALUES (1, " & i & ", " & i & ", 1, 290)")
                        Exec(off, "INSERT INTO ICStockDetail (GoodID, BrchID, InveID, DocuType, DocuID, DocuNo, ListNo, GoodStockQty) VALUES (" & i & ", 2, 2, 107, 1, 'OFF-0001', " & i & ", -1)")
                    Next
                    ' The master's highest SOInvID is 700, so sale 1 must arrive as 701 and not
                    ' keep its offline id 1.
                    db.Exec("INSERT INTO SOInvHD (SOInvID, BrchID, DocuNo, DocuDate, DocuType) VALUES (700, 2, 'S-0700', '2024-05-01', 107)")
                    ' Coupon CP1 exists at the master, and sending sale 1 must link it to the new
                    ' id 701.
                    db.Exec("INSERT INTO POSCoupon (CouponCode) VALUES ('CP1')")

                    Dim offlineDb As String = ""
                    ' Send is pressed twice. The second press must add nothing, which the counts
                    ' below check, yet both presses report Success.
                    ui.OnDialog(Of FrmOffline)(Sub(f)
                                                   offlineDb = f.LblOfflineDBName.Text
                                                   f.CmdSendSalesData.PerformClick()
                                                   f.CmdSendSalesData.PerformClick()
                                                   f.Close()
                                               End Sub)
                    ' The Offline menu stays hidden in this session; the setup form is reached
                    ' through its own menu item.
                    Assert.False(main.OfflineToolStripMenuItem.Visible)
                    ' The [Offline] section is written before the menu click, because the form
                    ' shows the offline database name from it as it opens.
                    PointOffline()
                    main.SetupOfflineToolStripMenuItem.PerformClick()

                    Assert.Equal("dbWINS_am_sale_test", offlineDb)
                    Assert.Equal({"Success", "Success"}, ui.Messages)
                    Assert.Equal(701, CInt(db.Scalar("SELECT SOInvID FROM SOInvHD WHERE DocuNo='OFF-0001'")))
                    Assert.Equal(570D, CDec(db.Scalar("SELECT NetAmnt FROM SOInvHD WHERE SOInvID=701")))
                    Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD WHERE DocuNo='OFF-0002'")))
                    Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD WHERE DocuNo='S-0700'")))
                    Assert.Equal(2, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvDT WHERE SOInvID=701")))
                    Assert.Equal(-2D, CDec(db.Scalar("SELECT SUM(GoodStockQty) FROM ICStockDetail WHERE DocuID=701 AND DocuType=107")))
                    Assert.Equal(701, CInt(db.Scalar("SELECT SOInvID FROM POSCoupon WHERE CouponCode='CP1'")))
                    ' Sale 1 is marked as sent in the offline database too, which is what stops
                    ' the second press from resending it.
                    Using cmd As New SqlClient.SqlCommand("SELECT COUNT(*) FROM SOInvHD WHERE DocuNo='OFF-0001' AND OfflineSentDate IS NULL", off)
                        Assert.Equal(0, CInt(cmd.ExecuteScalar()))
                    End Using

                    ' A sale whose stock rows the master refuses leaves none of its rows there.
                    Exec(off, "INSERT INTO SOInvHD (SOInvID, BrchID, DocuNo, DocuDate, DocuType, NetAmnt) VALUES (4, 2, 'OFF-0004', '2024-05-02', 107, 290)")
                    ' Sale 4 has a detail line but no stock rows, so only the dropped master table
                    ' can make the send fail.
                    Exec(off, "INSERT INTO SOInvDT (SOInvID, ListNo, GoodID, GoodQty2, GoodPrice2) VALUES (4, 1, 1, 1, 290)")
                    ' With the master's stock table gone, sending sale 4 fails partway through its
                    ' rows.
                    db.Exec("DROP TABLE ICStockDetail")
                    Dim failure As Exception = Nothing
                    ' The failure comes out of PerformClick, so it is caught inside the handler so
                    ' that the form is still closed.
                    ui.OnDialog(Of FrmOffline)(Sub(f)
                                                   Try
                                                       f.CmdSendSalesData.PerformClick()
                                                   Catch ex As Exception
                                                       failure = ex
                                                   End Try
                                                   f.Close()
                                               End Sub)
                    main.SetupOfflineToolStripMenuItem.PerformClick()
                    Assert.NotNull(failure)
                    Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvHD WHERE DocuNo='OFF-0004'")))
                    ' 702 would be the id of the next sale sent, so no detail lines under it means
                    ' nothing of sale 4 was kept.
                    Assert.Equal(0, CInt(db.Scalar("SELECT COUNT(*) FROM SOInvDT WHERE SOInvID=702")))
                End Using
            End Using
        End Sub)
    End Sub
End Class
