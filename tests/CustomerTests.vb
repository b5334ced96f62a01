Imports System.Windows.Forms
Imports POS

''' <summary>
''' ลูกค้า ▸ ข้อมูลลูกค้า (FrmCustEdit, with FrmSelectMember) and the bill's buyer details
''' (FrmCustDetail, from the sale screen's ใบกำกับภาษี button).
''' </summary>
<Collection("Database")>
Public Class CustomerTests
    ''' <summary>
    ''' Opens the member screen from the main menu and returns it as a child window of main. The
    ''' first assert makes the test fail early if the customer menu item is already visible when the
    ''' main window starts.
    ''' </summary>
    Private Shared Function OpenCustEdit(ByVal main As Main) As FrmCustEdit
        Assert.False(main.CustomerToolStripMenuItem.Visible)
        main.CustDataToolStripMenuItem.PerformClick()
        Return Ui.Child(Of FrmCustEdit)(main)
    End Function

    ''' <summary>Picks a combo box item as the user does, raising SelectionChangeCommitted.</summary>
    Private Shared Sub Choose(ByVal cmb As ComboBox, ByVal text As String)
        ' FindStringExact returns -1 when no item matches, and that clears the selection without
        ' an error, so a misspelt name shows up only in the asserts that follow.
        cmb.SelectedIndex = cmb.FindStringExact(text)
        ' Setting SelectedIndex from code does not raise SelectionChangeCommitted, which Windows
        ' Forms raises only for a user's pick. The protected OnSelectionChangeCommitted is
        ' therefore called by reflection, so that the form's handlers for that event run.
        GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(cmb, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Fills every required member field except the address. Day index 6 and month index 2 give the
    ''' 7 March that the first test reads back, and the year is picked by an Integer item, not by
    ''' text.
    ''' </summary>
    Private Shared Sub FillMember(ByVal f As FrmCustEdit, ByVal mobile As String)
        f.TxtFirstName.Text = "สมศรี"
        f.TxtLastName.Text = "ใจดี"
        f.TxtMobile.Text = mobile
        f.CmbGender.SelectedValue = "F"
        f.CmbBirthDay.SelectedIndex = 6
        f.CmbBirthMonth.SelectedIndex = 2
        f.CmbBirthYear.SelectedItem = 1990
    End Sub

    <Fact>
    Public Sub NewMemberIsSavedWithTheAddressItsPostcodeGives()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim f As FrmCustEdit = OpenCustEdit(Ui.StartMain(db))
                FillMember(f, "0899999999")
                f.TxtAddress.Text = "1 ถนนสีลม"
                ' Entering the postcode is what fills the province, which is checked before the
                ' district and subdistrict are picked, in that order, as a user would.
                Ui.Enter(f.TxtZipCode, "10500")
                Assert.Equal("กรุงเทพมหานคร", f.CmbProvince.Text)
                Choose(f.CmbDistrict, "บางรัก")
                Choose(f.CmbSubDistrict, "สีลม")
                f.ToolStripSave.PerformClick()

                Assert.Equal({"ต้องการบันทึก?", "บันทึกเรียบร้อย"}, ui.Messages)
                ' The form is cleared after a successful save, so an empty first name shows that
                ' the save finished.
                Assert.Equal("", f.TxtFirstName.Text)
                ' The row is read through the program's own Conn to see what the form wrote.
                ' RegBrchID is never typed by the test, so its 2 comes from the program.
                Using r As SqlClient.SqlDataReader = New SqlClient.SqlCommand("SELECT * FROM EMMember WHERE Mobile='0899999999'", Conn).ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal("สมศรี ใจดี F", r("FirstName") & " " & r("LastName") & " " & r("Gender"))
                    Assert.Equal(#3/7/1990#, CDate(r("BirthDate")))
                    Assert.Equal("1 ถนนสีลม|สีลม|บางรัก|กรุงเทพมหานคร|10500|2", String.Join("|", r("Addr1"), r("SubDistrict"), r("District"), r("Province"), r("ZipCode"), r("RegBrchID")))
                End Using
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub MemberFoundIsShownAndEdited()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' A member with no point transactions is found too.
                db.Exec("DELETE FROM AMMemberPointTrans")
                Dim f As FrmCustEdit = OpenCustEdit(Ui.StartMain(db))
                ' Registers what to do once the member picker opens as a dialog. It has to be set
                ' up before the Find click, which blocks until the picker closes.
                ui.OnDialog(Of FrmSelectMember)(Sub(s)
                                                    Ui.Enter(s.TxtSearch, "มานี")
                                                    ' An empty list closes the picker, and the checks below fail.
                                                    If s.fgSearchMember.Rows.Count > 1 Then Ui.DoubleClick(s.fgSearchMember, 1) Else s.Close()
                                                End Sub)
                f.ToolStripFind.PerformClick()
                Assert.Equal("0812345678", f.TxtMobile.Text)
                Assert.Equal("1990", f.CmbBirthYear.Text)
                Assert.Equal("ปทุมวัน|ลุมพินี", f.CmbDistrict.Text & "|" & f.CmbSubDistrict.Text)

                f.TxtEmail.Text = "manee@mail.example"
                f.ToolStripSave.PerformClick()
                Assert.Equal("บันทึกเรียบร้อย", ui.Messages.Last())
                ' The count stays at one, so saving a found member updates its row instead of
                ' inserting a new one.
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM EMMember")))
                Assert.Equal("manee@mail.example", db.Scalar("SELECT Email FROM EMMember WHERE MemberID=1 AND Mobile='0812345678'"))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub SaveRefusesEachMissingOrWrongField()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                Dim f As FrmCustEdit = OpenCustEdit(Ui.StartMain(db))
                ' Each step fixes one thing, and each Save click that follows should give the next
                ' message in the list below. Before the loop, one click with only the postcode set
                ' gives the first message.
                Dim steps As New List(Of Action) From {
                    Sub() f.TxtFirstName.Text = "สมศรี",
                    Sub() f.TxtLastName.Text = "ใจดี",
                    Sub() f.TxtMobile.Text = "08-999",
                    Sub() f.TxtMobile.Text = "0812345678",
                    Sub() f.CmbGender.SelectedValue = "F",
                    Sub() FillMember(f, "0812345678"),
                    Sub()
                        ' Clearing the postcode leaves the whole address blank. The message list
                        ' shows that a blank address passes while a postcode alone does not, so
                        ' this save is refused only for the bad email.
                        f.TxtZipCode.Text = ""
                        f.TxtEmail.Text = "not-an-email"
                    End Sub,
                    Sub() f.TxtEmail.Text = "",
                    Sub()
                        ' The form asks its question before the duplicate-mobile and birth-date
                        ' checks, which is why each of the last two saves shows the question
                        ' first. The mobile changes to a new number so that the duplicate check
                        ' passes, and month index 1 with day index 29 gives 30 February.
                        f.TxtMobile.Text = "0899999999"
                        f.CmbBirthMonth.SelectedIndex = 1
                        f.CmbBirthDay.SelectedIndex = 29
                    End Sub}
                f.TxtZipCode.Text = "10500"
                f.ToolStripSave.PerformClick()
                For Each s As Action In steps
                    s()
                    f.ToolStripSave.PerformClick()
                Next
                ' Entering an unknown postcode gives the last message, and the member count stays
                ' at the one already in the database.
                Ui.Enter(f.TxtZipCode, "99999")

                Assert.Equal({"ยังไม่ได้ใส่ชื่อ", "ยังไม่ได้ใส่นามสกุล", "ยังไม่ได้ใส่เบอร์มือถือ", "เบอร์มือถือต้องเป็นตัวเลขเท่านั้น",
                              "ยังไม่ได้ระบุเพศ", "ยังไม่ได้ระบุวันเกิด", "ที่อยู่ไม่สมบูรณ์", "อีเมล์ไม่ถูกต้อง",
                              "ต้องการบันทึก?", "เบอร์มือถือซ้ำ", "ต้องการบันทึก?", "วันเกิดไม่ถูกต้อง", "รหัสไปรษณีย์ไม่ถูกต้อง"}, ui.Messages)
                Assert.Equal(1, CInt(db.Scalar("SELECT COUNT(*) FROM EMMember")))
            End Using
        End Sub)
    End Sub

    <Fact>
    Public Sub BuyerDetailsAreSavedOnTheBillFoundAndItsSlipPrinted()
        Ui.Run(Sub()
            Using db As New Db, ui As New Ui
                ' Bill 501 has one line: 2 × 290 − 10 gives the 570.00 expected for the grid's
                ' Amount. PrintTime starts at 0, so the 1 read back later shows that exactly one
                ' print was counted.
                db.Exec("INSERT INTO SOInvHD (SOInvID, BrchID, DocuNo, DocuDate, DocuType, PrintTime) VALUES (501, 2, 'S-0501', '2024-05-01', 107, 0)")
                db.Exec("INSERT INTO SOInvDT (SOInvID, ListNo, GoodID, GoodName, GoodQty2, GoodPrice2, GoodDiscAmnt) VALUES (501, 1, 1, 'T-shirt', 2, 290, 10)")
                Dim main As Main = Ui.StartMain(db)
                main.PointOfSaleToolStripMenuItem.PerformClick()
                Dim printDialogs As New List(Of String)
                Dim line As String = ""
                ' The print dialog is modal and would block this thread. This Windows Forms timer
                ' ticks inside the modal loop, records each visible dialog's title and closes it
                ' with OK. ToList takes a copy first because closing a form changes OpenForms.
                Using closer As New Timer With {.Interval = 50}
                    AddHandler closer.Tick, Sub()
                                                For Each d As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible AndAlso x.GetType().Name = "DialogForm").ToList()
                                                    printDialogs.Add(d.Text)
                                                    d.DialogResult = DialogResult.OK
                                                Next
                                            End Sub
                    closer.Start()
                    ui.OnDialog(Of FrmCustDetail)(Sub(f)
                                                      ' A print before any bill is loaded and a search for
                                                      ' 999, which was never inserted, come before the
                                                      ' real search. Between them, the message list
                                                      ' expects two not-found answers before the save's.
                                                      f.CmdPrint.PerformClick()
                                                      Ui.Enter(f.TxtBillSearch, "999")
                                                      Ui.Enter(f.TxtBillSearch, "501")
                                                      line = f.fgGoodsList(1, "Code") & " " & CDec(f.fgGoodsList(1, "Amount")).ToString("0.00")
                                                      f.TxtFullName.Text = "บริษัท ตัวอย่าง จำกัด"
                                                      f.TxtTel.Text = "021234567"
                                                      f.TxtAddr1.Text = "99 ถนนพระรามที่ 1"
                                                      f.TxtTaxID.Text = "0105551234567"
                                                      f.TxtBranch.Text = "00000"
                                                      ' This form holds the district level in CmbAmphur
                                                      ' and the subdistrict in CmbDistrict, one level
                                                      ' above the member screen's names, as the Amphur and
                                                      ' District columns read back below show.
                                                      Ui.Enter(f.TxtPostcode, "10330")
                                                      Choose(f.CmbAmphur, "ปทุมวัน")
                                                      Choose(f.CmbDistrict, "ลุมพินี")
                                                      f.CmdSave.PerformClick()
                                                      f.CmdPrint.PerformClick()
                                                      ' Cancel closes the dialog, which lets the
                                                      ' ToolStripInvIssue click below return. The timer
                                                      ' stays running until then because the print happens
                                                      ' inside that click.
                                                      f.CmdCancel.PerformClick()
                                                  End Sub)
                    Ui.Child(Of FrmPOS)(main).ToolStripInvIssue.PerformClick()
                End Using

                Assert.Equal("TS-001-BLK-M 570.00", line)
                Assert.Equal({"ไม่พบเลขที่ใบเสร็จ", "ไม่พบเลขที่ใบเสร็จ", "บันทึกสำเร็จ"}, ui.Messages)
                Assert.Equal({"Print"}, printDialogs)
                Using r As SqlClient.SqlDataReader = New SqlClient.SqlCommand("SELECT * FROM SOInvHD WHERE SOInvID=501", Conn).ExecuteReader()
                    Assert.True(r.Read())
                    Assert.Equal("บริษัท ตัวอย่าง จำกัด|021234567|99 ถนนพระรามที่ 1|0105551234567|00000|ลุมพินี|ปทุมวัน|กรุงเทพมหานคร|10330|1",
                                 String.Join("|", r("ContactName"), r("Tel"), r("BillAddr1"), r("BillTAXID"), r("BillBrchTxt"), r("District"), r("Amphur"), r("Province"), r("PostCode"), r("PrintTime")))
                End Using
                ' Checks the report engine's shared log for a printer call on the slip report with
                ' the bill's ID as its parameter.
                Assert.Contains(CrystalDecisions.CrystalReports.Engine.ReportDocument.Log, Function(l) l.StartsWith("[Crystal] PrintToPrinter") AndAlso l.EndsWith("POS_Slip.rpt params=SOInvID=501"))
            End Using
        End Sub)
    End Sub
End Class
