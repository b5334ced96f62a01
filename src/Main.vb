' The main MDI window of the point-of-sale client. Main_Load writes this build's version to
' version.ini and reads config.ini, creating it with defaults on first run. It then fills shared
' settings, checks the update source, opens the shared Conn and uses the machine name to find the
' current branch, customer and user. Finally it records this computer's version, OS and mainboard
' in AMBrchPOSVer. Menu handlers open child forms: some are MDI children that ChkFormOpen keeps to
' one instance, and others are modal dialogs. Timer1 drives a screen saver, and closing the window
' closes Conn.
Namespace POS
Public Class Main
    ''' <summary>
    ''' Ticks counted since the screen saver last closed; Timer1_Tick resets it to 0 when it reaches
    ''' 30.
    ''' </summary>
    Dim TimerTick As Integer
    ''' <summary>
    ''' Built from Application.ProductVersion. PDVer is HasNewVer's fallback when no patch copy of
    ''' POS.exe is found; Main_Load declares its own locals with the same names and values.
    ''' </summary>
    Dim Ver As New Version(Application.ProductVersion)
    Dim PDVer As String = Ver.ToString

    ''' <summary>
    ''' Downloads a version string from update_url and compares it with the file version of POS.exe
    ''' in the patch folder, or with this program's own version when that file is absent. Any
    ''' difference in text, older or newer, returns True. A failed download or a failed file read
    ''' returns False, so the caller cannot tell an error from "up to date".
    ''' </summary>
    Public Function HasNewVer() As Boolean
        ' update_url must already hold its final value; Main_Load loads it from config.ini before
        ' calling this.
        Dim URL As String = update_url
        Dim PatchPath As String = "D:\IT\POS"


        Dim wc As Net.WebClient = New Net.WebClient
        Dim NewVerNo As String = ""

        Try
            NewVerNo = wc.DownloadString(URL)
        Catch ex As Exception
            HasNewVer = False
            Exit Function
        End Try

        Dim OldVerNo As String = PDVer
        Try
            If Dir(PatchPath & "\POS.exe") <> "" Then
                Dim POSVer As FileVersionInfo = FileVersionInfo.GetVersionInfo(PatchPath & "\POS.exe")
                OldVerNo = POSVer.FileVersion
            End If
        Catch ex As Exception
            HasNewVer = False
            Exit Function
        End Try

        If NewVerNo <> OldVerNo Then
            HasNewVer = True
        Else
            HasNewVer = False
        End If

    End Function


    ''' <summary>
    ''' Matches on Form.Name rather than on the type, so callers pass the form's designer name. The
    ''' loop does not stop at the first hit: every match is focused, and True means at least one was
    ''' found.
    ''' </summary>
    Private Function ChkFormOpen(ByVal FrmName As String) As Boolean

        ChkFormOpen = False

        For Each Frm As Form In Me.MdiChildren
            If Frm.Name = FrmName Then
                Frm.Focus()
                ChkFormOpen = True
            End If
        Next

    End Function

    ''' <summary>
    ''' Rebuilds version.ini in the startup folder so it holds only a Version section with the key
    ''' version set to POSVer. The old file is deleted first so no stale keys or sections carry
    ''' over.
    ''' </summary>
    Private Sub WriteVersion(POSVer As String)

        Dim VerIni As String = Application.StartupPath & "\version.ini"
        Dim VersionIni As New IniFile

        If Dir(VerIni) <> "" Then
            My.Computer.FileSystem.DeleteFile(VerIni)
        End If

        ' Opening and disposing a writer leaves an empty file, so Load below reads an existing,
        ' empty file before the section is added.
        Using sw As New System.IO.StreamWriter(VerIni, True)
        End Using
        VersionIni.Load(VerIni, False)
        VersionIni.AddSection("Version")
        VersionIni.SetKeyValue("Version", "version", POSVer)

        VersionIni.Save(VerIni)

    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Conn is the connection every child form shares, so it is closed only here, when the main
    ''' window goes away, and only if it is still open.
    ''' </summary>
    Private Sub Main_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        If Conn.State = Data.ConnectionState.Open Then
            Conn.Close()
        End If
    End Sub

    ''' <summary>
    ''' Order matters: the version is written first, then config.ini is read and the update URL it
    ''' names checked, and then Conn must exist before any query runs.
    ''' </summary>
    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim IniPath As String = Application.StartupPath & "\config.ini"
        Dim Connini As New IniFile

        ' Locals shadow the class fields of the same name; both hold the same product version
        ' string.
        Dim Ver As New Version(Application.ProductVersion)
        Dim PDVer As String = Ver.ToString
        ' The version file is written before anything can fail, so it reflects this build even if
        ' the database step later ends the program.
        WriteVersion(PDVer)
        ' POS_Version keeps the string for ShowBranch, which runs long after these locals are
        ' gone.
        POS_Version = PDVer

        ' This branch runs only on first start. An existing config.ini is never rewritten, so
        ' edited values survive, and new defaults here do not reach machines that already have the
        ' file.
        If Dir(IniPath) = "" Then
            Using sw As New System.IO.StreamWriter(IniPath, True)
            End Using

            Connini.Load(IniPath, False)
            Connini.AddSection(ConfigProfile)
            Connini.SetKeyValue(ConfigProfile, "server", "192.168.0.8")
            Connini.SetKeyValue(ConfigProfile, "db", "dbWINS_am_sale")
            Connini.SetKeyValue(ConfigProfile, "user", "sa")
            Connini.SetKeyValue(ConfigProfile, "password", "CHANGE_ME")
            Connini.SetKeyValue(ConfigProfile, "api_url", "https://api.example/index.php")
            Connini.SetKeyValue(ConfigProfile, "jwt_url", "https://kb.example/jwt/index.php")
            ' erp_server and update_url are seeded from their current built-in values, so a fresh
            ' file starts with whatever the program already uses.
            Connini.SetKeyValue(ConfigProfile, "erp_server", erp_server)
            Connini.SetKeyValue(ConfigProfile, "update_url", update_url)

            Connini.Save(IniPath)
        End If

        ' The file is always reloaded, so freshly written defaults and existing files go through
        ' the same reading path.
        Connini.Load(IniPath, False)
        dbServer = Connini.GetKeyValue(ConfigProfile, "server")
        dbName = Connini.GetKeyValue(ConfigProfile, "db")
        dbUser = Connini.GetKeyValue(ConfigProfile, "user")
        dbPass = Connini.GetKeyValue(ConfigProfile, "password")
        api_url = Connini.GetKeyValue(ConfigProfile, "api_url")
        jwt_url = Connini.GetKeyValue(ConfigProfile, "jwt_url")
        ' Only these two keys fall back to the built-in value when missing or empty; the keys
        ' above overwrite their variables even with an empty result.
        If Connini.GetKeyValue(ConfigProfile, "erp_server") <> "" Then erp_server = Connini.GetKeyValue(ConfigProfile, "erp_server")
        If Connini.GetKeyValue(ConfigProfile, "update_url") <> "" Then update_url = Connini.GetKeyValue(ConfigProfile, "update_url")

        ' The check uses the update_url just read. When it fails or finds nothing, the status
        ' label simply stays hidden.
        If HasNewVer() = True Then
            StatusNewVersion.Visible = True
        End If
        ' api_token is computed from dbPass, so it changes whenever the configured password
        ' changes.
        api_token = PublicFunction.MD5(dbPass)

        Try
            ' On failure the user gets a critical message and End stops the whole process at once,
            ' so no later step ever runs without Conn.
            Conn = ConnectDB.ConnectSqlServer(dbServer, dbName, dbUser, dbPass)
        Catch ex As Exception
            MsgBox("ไม่สามารถติดต่อฐานข้อมูลได้", vbCritical)
            End
        Finally

        End Try

        ' GetPOSPathFromEnv ----------------------------------------------------------------------
        Dim POSPath As String = "POSPath"
        Dim POSPathValue As String = Application.StartupPath

        ' The user-level POSPath variable is cleared and then set again, so it always names the
        ' folder this copy runs from.
        If Environment.GetEnvironmentVariable(POSPath) IsNot Nothing Then
            Environment.SetEnvironmentVariable(POSPath, Nothing, EnvironmentVariableTarget.User)
        End If
        Environment.SetEnvironmentVariable(POSPath, POSPathValue, EnvironmentVariableTarget.User)

        ' The upper-cased computer name is the branch key. It is matched against BrchCode among
        ' rows with BrchTA=1, with single quotes doubled for the SQL literal.
        Com_Name = UCase(GetComputerName())
        Dim StrSql As String

        Dim dt As DataTable
        StrSql = "Select EMBrch.* ,EMBrchGroup.InvIssue From EMBrch"
        StrSql &= " INNER JOIN EMBrchGroup ON EMBrch.BrchGroupID=EMBrchGroup.BrchGroupID"
        StrSql &= " Where BrchCode='" & Replace(Com_Name, "'", "''") & "'"
        StrSql &= " AND BrchTA=1"

        dt = GetDataTable(StrSql, Conn)

        ' When a branch row exists, its first row fills the shared Cur* values. Otherwise the user
        ' picks a branch in FrmSelectBranch.
        If dt.Rows.Count <> 0 Then
            dt_branch = dt.Copy
            Me.Text = "Main (Branch: " & dt.Rows(0)("BrchCode") & ")"
            CurBranchName = dt.Rows(0)("BrchCode")
            CurBranch = dt.Rows(0)("BrchID")
            CurBranchGroupID = dt.Rows(0)("BrchGroupID")
            CurBranchTargetTypeID = dt.Rows(0)("TargetTypeID")
            CurBranchShort = dt.Rows(0)("BrchNameEng")
            CurBranchLocaFlag = dt.Rows(0)("LocationFlag")
            CurBranchBenefit = dt.Rows(0)("BrchBenefit")
            CurBranchOmni = dt.Rows(0)("OmniChannel")
            CurBranchInvIssue = dt.Rows(0)("InvIssue")

            StrSql = "Select EMCust.CustID,EMCust.CustCode,EMCust.CustName"
            StrSql &= " From POSOption"
            StrSql &= " INNER JOIN EMCust ON POSOption.CustID=EMCust.CustID"
            ' The branch's default customer comes from POSOption, joined to EMCust, and the first
            ' row is taken.
            StrSql &= " Where POSOption.BrchID = " & CurBranch.ToString
            dt = GetDataTable(StrSql, Conn)

            CurCustID = dt.Rows(0)("CustID")
            CurCustCode = dt.Rows(0)("CustCode")
            CurCustName = dt.Rows(0)("CustName")

            dt.Clear()

            dt = GetDataTable("Select name,pwd From security_users Where BrchID=" & CurBranch.ToString, Conn)
            If dt.Rows.Count <> 0 Then

                ' The branch's first security_users row becomes CurUser, built with the shared
                ' connection.
                CurUser = New User(dt.Rows(0)("name"), dt.Rows(0)("pwd"), Conn)
                If CurUser.NoRows = True Then
                End If
            End If
            dt.Clear()

            StatusVersion.Text = "Version : " & PDVer
            StatusServer.Text = "Server : " & dbServer
            StatusDatabase.Text = "Database : " & dbName
            StatusUsername.Text = "User : " & CurUser.GetUserData("description")

            POSToolStripMenuItem.Visible = True
            PCMenuToolStripMenuItem.Visible = True
            StockToolStripMenuItem.Visible = True
            TransferStockToolStripMenuItem.Visible = True
            OfflineToolStripMenuItem.Visible = False
            CustomerToolStripMenuItem.Visible = False

        Else

            ' The status bar and menus are set only when the dialog returns OK; on cancel they
            ' keep their designer state and the window title is left unchanged.
            If FrmSelectBranch.ShowDialog = Windows.Forms.DialogResult.OK Then
                StatusVersion.Text = "Version : " & PDVer
                StatusServer.Text = "Server : " & dbServer
                StatusDatabase.Text = "Database : " & dbName
                StatusUsername.Text = "User : " & CurUser.GetUserData("description")
                POSToolStripMenuItem.Visible = True
                PCMenuToolStripMenuItem.Visible = True
                StockToolStripMenuItem.Visible = True
                TransferStockToolStripMenuItem.Visible = True
                OfflineToolStripMenuItem.Visible = False
                CustomerToolStripMenuItem.Visible = False
            End If

        End If
        dt.Clear()

        ' Whether this machine already has a row decides between INSERT and UPDATE below. The
        ' lookup runs before any write so the answer reflects the state at startup.
        dt = GetDataTable("Select * From AMBrchPOSVer Where ComName='" & Replace(Com_Name, "'", "''") & "'", Conn)
        Dim Cmd As New SqlClient.SqlCommand
        ' Only the first row of the mainboard details is used for all four board parameters.
        Dim MBDt As DataTable = GetMainboardDetail()

        ' One command object serves both statements. Its parameters are added once and reused by
        ' each CommandText set below.
        Cmd.Connection = Conn
        Cmd.Parameters.AddWithValue("@ComName", If(Com_Name, ""))
        Cmd.Parameters.AddWithValue("@VersionNo", PDVer)
        Cmd.Parameters.AddWithValue("@OSName", If(GetOSName(), ""))
        Cmd.Parameters.AddWithValue("@MainboardBrand", MBDt.Rows(0)("MainboardBrand").ToString)
        Cmd.Parameters.AddWithValue("@MainboardID", MBDt.Rows(0)("MainboardID").ToString)
        Cmd.Parameters.AddWithValue("@MainboardProduct", MBDt.Rows(0)("MainboardProduct").ToString)
        Cmd.Parameters.AddWithValue("@MainboardVersion", MBDt.Rows(0)("MainboardVersion").ToString)
        ' First the board fields are cleared on every other computer name's row that has the same
        ' brand and ID, so each board is tied to at most one ComName. Example: if board X moves
        ' from machine A to a machine named B, A's row loses its board fields and B's row gets
        ' them below.
        StrSql = "UPDATE AMBrchPOSVer SET MainboardBrand=NULL,MainBoardID=NULL,MainboardProduct=NULL,MainboardVersion=NULL"
        StrSql &= " WHERE ComName<>@ComName"
        StrSql &= " AND MainboardBrand=@MainboardBrand"
        StrSql &= " AND MainboardID=@MainboardID"
        Cmd.CommandText = StrSql
        Cmd.ExecuteNonQuery()

        ' A new machine gets an INSERT and a known one an UPDATE. Either way LastUpdate is set
        ' with the server's GetDate(), not the client clock.
        If dt.Rows.Count = 0 Then

            StrSql = "INSERT INTO AMBrchPOSVer (ComName,VersionNo,OSName,MainboardBrand,MainboardID,MainboardProduct,MainBoardVersion,LastUpdate)"
            StrSql &= " Values("
            StrSql &= "@ComName"
            StrSql &= ",@VersionNo"
            StrSql &= ",@OSName"
            StrSql &= ",@MainboardBrand"
            StrSql &= ",@MainboardID"
            StrSql &= ",@MainboardProduct"
            StrSql &= ",@MainboardVersion"
            StrSql &= ",GetDate()"
            StrSql &= ")"
            Cmd.CommandText = StrSql

        Else

            StrSql = "UPDATE AMBrchPOSVer SET VersionNo=@VersionNo"
            StrSql &= ",OSName=@OSName"
            StrSql &= ",MainboardBrand=@MainboardBrand"
            StrSql &= ",MainboardID=@MainboardID"
            StrSql &= ",MainboardProduct=@MainboardProduct"
            StrSql &= ",MainBoardVersion=@MainboardVersion"
            StrSql &= ",LastUpdate=GetDate()"
            StrSql &= " Where ComName=@ComName"

            Cmd.CommandText = StrSql

        End If
        Cmd.ExecuteNonQuery()

    End Sub

    Private Sub PointOfSaleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PointOfSaleToolStripMenuItem.Click
        If ChkFormOpen("FrmPOS") = False Then
            Dim FrmPOS As New FrmPOS
            FrmPOS.MdiParent = Me
            FrmPOS.Show()
        End If
    End Sub

    Private Sub POSOptionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles POSOptionToolStripMenuItem.Click
        FrmPOSOption.MinimizeBox = False
        FrmPOSOption.MaximizeBox = False
        FrmPOSOption.ShowDialog()
    End Sub

    Private Sub SelectBranchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectBranchToolStripMenuItem.Click
        ' Uses the default FrmSelectBranch instance as a non-modal MDI child rather than a dialog,
        ' so Main_Load's FrmSelectBranch call and this menu share that one form object.
        Dim Frm As FrmSelectBranch = FrmSelectBranch
        Frm.MdiParent = Me
        Frm.TopLevel = False
        ' Once a branch is chosen the title, status bar and menus follow it.
        AddHandler Frm.FormClosed, Sub(s, ev) If Frm.DialogResult = Windows.Forms.DialogResult.OK Then ShowBranch()
        Frm.Show()
    End Sub

    ''' <summary>
    ''' Title, status bar and menus for a branch chosen by Select Branch or Select Branch From ID.
    ''' </summary>
    Private Sub ShowBranch()
        ' The branch name and version come from shared values set elsewhere. Unlike Main_Load,
        ' this leaves the Offline and Customer menus as they are.
        Me.Text = "Main (Branch: " & CurBranchName & ")"
        StatusVersion.Text = "Version : " & POS_Version
        StatusServer.Text = "Server : " & dbServer
        StatusDatabase.Text = "Database : " & dbName
        StatusUsername.Text = "User : " & CurUser.GetUserData("description")
        POSToolStripMenuItem.Visible = True
        PCMenuToolStripMenuItem.Visible = True
        StockToolStripMenuItem.Visible = True
        TransferStockToolStripMenuItem.Visible = True
    End Sub

    ''' <summary>
    ''' The child form opens only after LoginFormPC returns OK. The signed-in employee's fields and
    ''' fingerprint flag are copied across before Show, so the child starts with them set.
    ''' </summary>
    Private Sub PCDataToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PCDataToolStripMenuItem.Click
        Dim FrmPCDat As New FrmPCDat
        Dim FrmLoginFormPC As New LoginFormPC
        Dim loginResult As DialogResult = FrmLoginFormPC.ShowDialog()

        If loginResult = Windows.Forms.DialogResult.OK Then
            FrmPCDat = New FrmPCDat
            FrmPCDat.MdiParent = Me
            FrmPCDat.CurEmpID = FrmLoginFormPC.CurEmpID
            FrmPCDat.CurEmpNo = FrmLoginFormPC.CurEmpNo
            FrmPCDat.CurEmpName = FrmLoginFormPC.CurEmpName
            FrmPCDat.CurEmpLastName = FrmLoginFormPC.CurEmpLastName
            FrmPCDat.CurEmpNick = FrmLoginFormPC.CurEmpNick
            FrmPCDat.CurEmpAdmin = FrmLoginFormPC.CurEmpAdmin
            FrmPCDat.HasFinger = FrmLoginFormPC.HasFinger
            FrmPCDat.Show()
        End If

    End Sub

    Private Sub SetNoBillToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetNoBillToolStripMenuItem.Click
        Dim FrmSetNoBill As New FrmSetNoBill
        FrmSetNoBill.ShowDialog()

    End Sub

    Private Sub SaleReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleReportToolStripMenuItem.Click
        Dim FrmRptSale As New FrmRptSale
        FrmRptSale.ShowDialog()
    End Sub

    Private Sub SaleReport_SToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SaleReport_SToolStripMenuItem.Click
        Dim FrmRptSale_S As New FrmRptSale_S
        FrmRptSale_S.ShowDialog()
    End Sub

    Private Sub SearchStockToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SearchStockToolStripMenuItem.Click
        If ChkFormOpen("FrmSearchStock") = False Then
            Dim FrmStockSearch As New FrmSearchStock
            FrmStockSearch.MdiParent = Me
            FrmStockSearch.Show()
        End If
    End Sub

    Private Sub ReturnGoodsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReturnGoodsToolStripMenuItem.Click
        Dim FrmReturnGoods As New FrmBillVoid
        FrmReturnGoods.MdiParent = Me
        FrmReturnGoods.Show()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' On the tick that finds 30 the timer is stopped while the modal screen saver is up, so no
        ' ticks pile up behind it. The counter restarts at 0 and is then raised to 1 in the same
        ' call. Nothing in this window resets TimerTick on user input.
        If TimerTick = 30 Then
            TimerTick = 0
            Timer1.Enabled = False
            FrmScreenSaver.ShowDialog()
            Timer1.Enabled = True
        End If

        TimerTick = TimerTick + 1
        StatusTimer.Text = TimerTick.ToString

    End Sub

    Private Sub StockTransToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockTransToolStripMenuItem.Click
        If ChkFormOpen("FrmStockTrans") = False Then
            Dim FrmStockTrans As New FrmStockTrans
            FrmStockTrans.MdiParent = Me
            FrmStockTrans.Show()
        End If
    End Sub

    Private Sub BrandCompareInputToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrandCompareInputToolStripMenuItem.Click
        If ChkFormOpen("FrmBrandCompare") = False Then
            Dim FrmBrandCompare As New FrmBrandCompare
            FrmBrandCompare.MdiParent = Me
            FrmBrandCompare.Show()
        End If
    End Sub

    Private Sub StockByDesignToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockByDesignToolStripMenuItem.Click
        Dim FrmStockByDesign As New FrmStockByDesign
        FrmStockByDesign.ShowDialog()
    End Sub

    Private Sub StockOverallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockOverallToolStripMenuItem.Click
        If ChkFormOpen("FrmStockOverAll") = False Then
            Dim FrmStockOverAll As New FrmStockOverAll
            FrmStockOverAll.MdiParent = Me
            FrmStockOverAll.Show()
        End If
    End Sub

    Private Sub StockCardToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StockCardToolStripMenuItem.Click
        Dim FrmStockCard As New FrmStockCard
        FrmStockCard.ShowDialog()
    End Sub

    Private Sub TransferInToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferInToolStripMenuItem.Click
        If ChkFormOpen("FrmICRecvGoods") = False Then
            Dim FrmICRecvGoods As New FrmICRecvGoods
            FrmICRecvGoods.MdiParent = Me
            FrmICRecvGoods.Show()
        End If
    End Sub

    Private Sub TransferOutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransferOutToolStripMenuItem.Click
        If ChkFormOpen("FrmICRTV") = False Then
            Dim FrmICRTV As New FrmICRTV
            FrmICRTV.MdiParent = Me
            FrmICRTV.Show()
        End If
    End Sub

    Private Sub SelectBranchFromIDToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SelectBranchFromIDToolStripMenuItem.Click
        Dim FrmSelectBranchFromID As New FrmSelectBranchFromID

        ' Modal, so ShowBranch runs only after the dialog closes with OK.
        If FrmSelectBranchFromID.ShowDialog = Windows.Forms.DialogResult.OK Then
            ShowBranch()
        End If
    End Sub

    Private Sub MnuFingerRegToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MnuFingerRegToolStripMenuItem.Click
        Dim FrmFingerEmp As New FrmFingerEmp
        FrmFingerEmp.MdiParent = Me
        FrmFingerEmp.Show()
    End Sub


    Private Sub TransferInByOneToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransferInByOneToolStripMenuItem.Click
        If ChkFormOpen("FrmICRecvGoods_By_One") = False Then
            Dim FrmICRecvGoodsByOne As New FrmICRecvGoods_By_One
            FrmICRecvGoodsByOne.MdiParent = Me
            FrmICRecvGoodsByOne.Show()
        End If
    End Sub

    Private Sub SetupOfflineToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetupOfflineToolStripMenuItem.Click
        Dim FrmOffline As New FrmOffline
        FrmOffline.StartPosition = FormStartPosition.CenterScreen
        FrmOffline.ShowDialog()
    End Sub

    Private Sub ImportFromPOSToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportFromPOSToolStripMenuItem.Click
        Dim FrmImportFromPOS As New FrmImportFromPOS
        FrmImportFromPOS.StartPosition = FormStartPosition.CenterScreen
        FrmImportFromPOS.ShowDialog()

    End Sub

    Private Sub CustDataToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CustDataToolStripMenuItem.Click
        If ChkFormOpen("FrmCustEdit") = False Then
            Dim FrmCustEdit As New FrmCustEdit
            FrmCustEdit.MdiParent = Me
            FrmCustEdit.Show()
        End If
    End Sub

    ''' <summary>
    ''' Looks in two fixed updater locations in turn and launches the first one found. This window
    ''' stays open while the updater runs; if neither exists, a critical message is shown.
    ''' </summary>
    Private Sub StatusNewVersion_Click(sender As Object, e As EventArgs) Handles StatusNewVersion.Click

        Dim NewPOSUrl As String = "D:\IT\POSUpdater\POSUpdate.exe"
        Dim NewPOSUrl2 As String = "D:\IT\POSUpdate\POSUpdate.exe"

        If Dir(NewPOSUrl) <> "" Then
            Process.Start(NewPOSUrl)
        ElseIf Dir(NewPOSUrl2) <> "" Then
            Process.Start(NewPOSUrl2)
        Else

            MsgBox("ไม่พบโปรแกรมสำหรับ Update POS", MsgBoxStyle.Critical)
        End If
    End Sub

End Class
End Namespace
