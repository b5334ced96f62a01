Imports System.Windows.Forms
Imports POS

''' <summary>Main's System and Option menus: Select Branch, Select Branch From ID, Exit, POS Option.</summary>
<Collection("Database")>
Public Class BranchTests
    ''' <summary>Presses a menu shortcut (Ctrl+B ...) on a form, as the message loop hands it over.</summary>
    Private Shared Sub Shortcut(ByVal f As Form, ByVal keys As Keys)
        ' &H100 is the Windows key-down message, and its wParam carries only the key code because
        ' Keys.KeyCode strips Control. The full keys value, modifier included, goes to
        ' ProcessCmdKey as keyData, which is where menu items match their ShortcutKeys.
        Dim msg As Message = Message.Create(f.Handle, &H100, New IntPtr(CInt(keys And Keys.KeyCode)), IntPtr.Zero)
        ' ProcessCmdKey is protected on Form, so it is reached by reflection. This fires the menu
        ' shortcut without focus or a real key press.
        GetType(Form).GetMethod("ProcessCmdKey", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, New Object() {msg, keys})
    End Sub

    <Fact>
    Public Sub BranchPickedFromTheListIsTakenAndMainFollows()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' No branch is named after this computer: Main asks at start and the user cancels.
                db.WriteConfig()
                ' Only the modal showing at start is cancelled. The instance that Ctrl+B opens
                ' later is not modal, so the test drives that one itself.
                ui.OnDialog(Of FrmSelectBranch)(Sub(f) If f.Modal Then f.DialogResult = DialogResult.Cancel)
                Dim main As New Main
                main.Show()
                Assert.False(main.POSToolStripMenuItem.Visible)

                Shortcut(main, Keys.Control Or Keys.B)
                Dim pick As FrmSelectBranch = Ui.Child(Of FrmSelectBranch)(main)
                ' The value is the branch ID. The asserts below expect CurBranch 2 and the code
                ' POSTEST for it.
                pick.LstSelectBranch.SelectedValue = 2
                pick.CmdOK.PerformClick()

                Assert.Equal(2L, CurBranch)
                Assert.Equal("POSTEST", CStr(dt_branch.Rows(0)("BrchCode")))
                Assert.Equal("Main (Branch: POSTEST)", main.Text)
                Assert.Equal("User : POSTEST Cashier", main.StatusUsername.Text)
                Assert.True(main.POSToolStripMenuItem.Visible)
                Assert.True(main.StockToolStripMenuItem.Visible)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub BranchIsTakenFromTheDeviceRegisteredForIt()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                Dim shown As New List(Of String)
                ui.OnDialog(Of FrmSelectBranchFromID)(Sub(f)
                                                          shown.Add(f.LblBranch.Text)
                                                          If f.CmdOK.Enabled Then f.CmdOK.PerformClick() Else f.CmdCancel.PerformClick()
                                                      End Sub)
                Shortcut(main, Keys.Control Or Keys.I)
                ' The first lookup adds this machine's DeviceID with no branch, and the branch
                ' already taken (2) stays.
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM POSTerminalDevice WHERE DeviceID='" & DeviceID & "' AND BrchID IS NULL")))
                Assert.Equal(2L, CurBranch)

                ' Once every device row belongs to branch 1, the second lookup resolves to HQ and
                ' OK is enabled.
                db.Exec("UPDATE POSTerminalDevice SET BrchID=1")
                Shortcut(main, Keys.Control Or Keys.I)

                Assert.Equal({"เครื่องนี้ยังไม่ได้ลงทะเบียนสาขา แจ้ง Device ID นี้เพื่อลงทะเบียน", "HQ"}, shown)
                ' Still one row, so the second lookup reused the device row rather than adding
                ' another.
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM POSTerminalDevice")))
                Assert.Equal(1L, CurBranch)
                Assert.Equal("Main (Branch: HQ)", main.Text)
                Assert.Equal("User : HQ Cashier", main.StatusUsername.Text)
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub POSOptionOpensFromItsMenuAndExitClosesMain()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim main As Main = Ui.StartMain(db)
                Dim opened As Boolean = False
                ui.OnDialog(Of FrmPOSOption)(Sub(f)
                                                 opened = True
                                                 f.Close()
                                             End Sub)
                main.POSOptionToolStripMenuItem.PerformClick()
                Assert.True(opened)

                main.ExitToolStripMenuItem.PerformClick()
                Assert.True(main.IsDisposed)
                ' Exit closes the shared connection as well as disposing Main.
                Assert.Equal(ConnectionState.Closed, Conn.State)
            End Using
        End Sub)
    End Sub
End Class
