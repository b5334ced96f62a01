Imports C1.Win
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Util
Imports C1.C1Excel
Imports System.Data.SqlClient
Imports System.Math
Imports System.Threading
Imports MySql.Data.MySqlClient
Imports System
Imports System.Text
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine

Imports System.String
Imports System.Web
Imports C1.C1Excel.XLColor

Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPOS))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripMember = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripDelRow = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripOnTop = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripReturn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripBillVoid = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripUploadSlip = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripInvIssue = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLostOppo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripExit = New System.Windows.Forms.ToolStripButton()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.MnuRCInfo = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RefreshMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.LblBuyer = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdExit = New System.Windows.Forms.Button()
        Me.CmdDelRow = New System.Windows.Forms.Button()
        Me.DeleteRowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuRCfgSale = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.LblBarcode = New System.Windows.Forms.Label()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdMember = New System.Windows.Forms.Button()
        Me.CmdPay = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblNetSale = New System.Windows.Forms.Label()
        Me.TxtBarcodeScan = New System.Windows.Forms.TextBox()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CmdSearchRefNo = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DTSaleDate = New System.Windows.Forms.DateTimePicker()
        Me.LblBillDiscFormula = New System.Windows.Forms.Label()
        Me.GrpOnTop = New System.Windows.Forms.GroupBox()
        Me.CmdClearOnTop = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TxtOnTopCode = New System.Windows.Forms.TextBox()
        Me.LblOnTopDesc = New System.Windows.Forms.Label()
        Me.LblBillDiscAmnt = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TabGoodsDetail = New C1.Win.C1Command.C1DockingTab()
        Me.TabPageGoods = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgSaleRow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TabPageShipment = New C1.Win.C1Command.C1DockingTabPage()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TxtOrderNoRef = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CmdClearImg = New System.Windows.Forms.Button()
        Me.CmdBrowse = New System.Windows.Forms.Button()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.TxtShipEmail = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.TxtBillRemark = New System.Windows.Forms.TextBox()
        Me.TxtBillTaxBrch = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.TxtBillTaxID = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.ChkUseBillContact = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.TxtShipRemark = New System.Windows.Forms.TextBox()
        Me.TxtShipPostalCode = New System.Windows.Forms.TextBox()
        Me.TxtShipName = New System.Windows.Forms.TextBox()
        Me.TxtShipAddr = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbShipProvince = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CmbShipAmphur = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.CmbShipDistrict = New System.Windows.Forms.ComboBox()
        Me.TxtShipTel = New System.Windows.Forms.TextBox()
        Me.LinkLblClear = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.C1DockingTabPage4 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgBranchSale = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1DockingTabPage5 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgNewsFeed = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.C1DockingTabPage6 = New C1.Win.C1Command.C1DockingTabPage()
        Me.fgCurPromotion = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CmbOnlineChannel = New System.Windows.Forms.ComboBox()
        Me.LblOnline = New System.Windows.Forms.Label()
        Me.CmdMemberSearch = New System.Windows.Forms.Button()
        Me.TxtMemberSearch = New System.Windows.Forms.TextBox()
        Me.CmdClearMemberID = New System.Windows.Forms.Button()
        Me.LblMemberType = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.CmdGetGoodDetailAPI = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        Me.MnuRCInfo.SuspendLayout()
        Me.MnuRCfgSale.SuspendLayout()
        Me.GrpOnTop.SuspendLayout()
        CType(Me.TabGoodsDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabGoodsDetail.SuspendLayout()
        Me.TabPageGoods.SuspendLayout()
        CType(Me.fgSaleRow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageShipment.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage4.SuspendLayout()
        CType(Me.fgBranchSale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage5.SuspendLayout()
        CType(Me.fgNewsFeed, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage6.SuspendLayout()
        CType(Me.fgCurPromotion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSave, Me.ToolStripMember, Me.ToolStripDelRow, Me.ToolStripOnTop, Me.ToolStripCancel, Me.ToolStripReturn, Me.ToolStripBillVoid, Me.ToolStripUploadSlip, Me.ToolStripInvIssue, Me.ToolStripLostOppo, Me.ToolStripExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(1370, 25)
        Me.ToolStrip1.TabIndex = 36
        Me.ToolStrip1.Text = "ToolStrip1"
        Me.ToolStripSave.Image = CType(resources.GetObject("ToolStripSave.Image"), System.Drawing.Image)
        Me.ToolStripSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSave.Name = "ToolStripSave"
        Me.ToolStripSave.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripSave.Text = "Save(F2)"
        Me.ToolStripMember.Image = CType(resources.GetObject("ToolStripMember.Image"), System.Drawing.Image)
        Me.ToolStripMember.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripMember.Name = "ToolStripMember"
        Me.ToolStripMember.Size = New System.Drawing.Size(92, 22)
        Me.ToolStripMember.Text = "Member(F3)"
        Me.ToolStripMember.Visible = False
        Me.ToolStripDelRow.Image = CType(resources.GetObject("ToolStripDelRow.Image"), System.Drawing.Image)
        Me.ToolStripDelRow.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDelRow.Name = "ToolStripDelRow"
        Me.ToolStripDelRow.Size = New System.Drawing.Size(90, 22)
        Me.ToolStripDelRow.Text = "Del Row(F4)"
        Me.ToolStripDelRow.Visible = False
        Me.ToolStripOnTop.Image = CType(resources.GetObject("ToolStripOnTop.Image"), System.Drawing.Image)
        Me.ToolStripOnTop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripOnTop.Name = "ToolStripOnTop"
        Me.ToolStripOnTop.Size = New System.Drawing.Size(86, 22)
        Me.ToolStripOnTop.Text = "On Top(F5)"
        Me.ToolStripCancel.Image = CType(resources.GetObject("ToolStripCancel.Image"), System.Drawing.Image)
        Me.ToolStripCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripCancel.Name = "ToolStripCancel"
        Me.ToolStripCancel.Size = New System.Drawing.Size(83, 22)
        Me.ToolStripCancel.Text = "Cancel(F6)"
        Me.ToolStripReturn.Image = CType(resources.GetObject("ToolStripReturn.Image"), System.Drawing.Image)
        Me.ToolStripReturn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripReturn.Name = "ToolStripReturn"
        Me.ToolStripReturn.Size = New System.Drawing.Size(128, 22)
        Me.ToolStripReturn.Text = "Return/Change(F7)"
        Me.ToolStripBillVoid.Image = CType(resources.GetObject("ToolStripBillVoid.Image"), System.Drawing.Image)
        Me.ToolStripBillVoid.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripBillVoid.Name = "ToolStripBillVoid"
        Me.ToolStripBillVoid.Size = New System.Drawing.Size(89, 22)
        Me.ToolStripBillVoid.Text = "Bill Void(F9)"
        Me.ToolStripBillVoid.Visible = False
        Me.ToolStripUploadSlip.Image = CType(resources.GetObject("ToolStripUploadSlip.Image"), System.Drawing.Image)
        Me.ToolStripUploadSlip.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripUploadSlip.Name = "ToolStripUploadSlip"
        Me.ToolStripUploadSlip.Size = New System.Drawing.Size(87, 22)
        Me.ToolStripUploadSlip.Text = "Upload Slip"
        Me.ToolStripUploadSlip.Visible = False
        Me.ToolStripInvIssue.Image = CType(resources.GetObject("ToolStripInvIssue.Image"), System.Drawing.Image)
        Me.ToolStripInvIssue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripInvIssue.Name = "ToolStripInvIssue"
        Me.ToolStripInvIssue.Size = New System.Drawing.Size(84, 22)
        Me.ToolStripInvIssue.Text = "ใบกำกับภาษี"
        Me.ToolStripInvIssue.ToolTipText = "ใบกำกับภาษี"
        Me.ToolStripInvIssue.Visible = False
        Me.ToolStripLostOppo.Image = CType(resources.GetObject("ToolStripLostOppo.Image"), System.Drawing.Image)
        Me.ToolStripLostOppo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripLostOppo.Name = "ToolStripLostOppo"
        Me.ToolStripLostOppo.Size = New System.Drawing.Size(97, 22)
        Me.ToolStripLostOppo.Text = "บันทึกเสียโอกาส"
        Me.ToolStripLostOppo.ToolTipText = "บันทึกเสียโอกาส"
        Me.ToolStripLostOppo.Visible = False
        Me.ToolStripExit.Image = CType(resources.GetObject("ToolStripExit.Image"), System.Drawing.Image)
        Me.ToolStripExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripExit.Name = "ToolStripExit"
        Me.ToolStripExit.Size = New System.Drawing.Size(71, 22)
        Me.ToolStripExit.Text = "Exit(F10)"
        Me.CmdCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdCancel.Location = New System.Drawing.Point(953, 328)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(87, 41)
        Me.CmdCancel.TabIndex = 35
        Me.CmdCancel.Text = "Cancel (F6)"
        Me.CmdCancel.UseVisualStyleBackColor = True
        Me.CmdCancel.Visible = False
        Me.MnuRCInfo.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshMenuItem1})
        Me.MnuRCInfo.Name = "ContextMenuStrip1"
        Me.MnuRCInfo.Size = New System.Drawing.Size(114, 26)
        Me.RefreshMenuItem1.Image = CType(resources.GetObject("RefreshMenuItem1.Image"), System.Drawing.Image)
        Me.RefreshMenuItem1.Name = "RefreshMenuItem1"
        Me.RefreshMenuItem1.Size = New System.Drawing.Size(113, 22)
        Me.RefreshMenuItem1.Text = "Refresh"
        Me.LblBuyer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblBuyer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBuyer.ForeColor = System.Drawing.Color.Blue
        Me.LblBuyer.Location = New System.Drawing.Point(5, 91)
        Me.LblBuyer.Name = "LblBuyer"
        Me.LblBuyer.Size = New System.Drawing.Size(194, 25)
        Me.LblBuyer.TabIndex = 33
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 16)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "ผู้ซื้อ / สมาชิก"
        Me.CmdExit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdExit.Location = New System.Drawing.Point(953, 369)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(87, 41)
        Me.CmdExit.TabIndex = 31
        Me.CmdExit.Text = "Exit    (F10)"
        Me.CmdExit.UseVisualStyleBackColor = True
        Me.CmdExit.Visible = False
        Me.CmdDelRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdDelRow.Location = New System.Drawing.Point(860, 416)
        Me.CmdDelRow.Name = "CmdDelRow"
        Me.CmdDelRow.Size = New System.Drawing.Size(87, 41)
        Me.CmdDelRow.TabIndex = 30
        Me.CmdDelRow.Text = "Del Item (F4)"
        Me.CmdDelRow.UseVisualStyleBackColor = True
        Me.CmdDelRow.Visible = False
        Me.DeleteRowToolStripMenuItem.Name = "DeleteRowToolStripMenuItem"
        Me.DeleteRowToolStripMenuItem.Size = New System.Drawing.Size(120, 22)
        Me.DeleteRowToolStripMenuItem.Text = "ลบรายการ"
        Me.MnuRCfgSale.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteRowToolStripMenuItem})
        Me.MnuRCfgSale.Name = "MnuRCfgSale"
        Me.MnuRCfgSale.Size = New System.Drawing.Size(121, 26)
        Me.LblBarcode.AutoSize = True
        Me.LblBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBarcode.Location = New System.Drawing.Point(2, 131)
        Me.LblBarcode.Name = "LblBarcode"
        Me.LblBarcode.Size = New System.Drawing.Size(60, 16)
        Me.LblBarcode.TabIndex = 29
        Me.LblBarcode.Text = "Barcode"
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdSave.Location = New System.Drawing.Point(860, 328)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(87, 41)
        Me.CmdSave.TabIndex = 28
        Me.CmdSave.Text = "Save   (F2)"
        Me.CmdSave.UseVisualStyleBackColor = True
        Me.CmdSave.Visible = False
        Me.CmdMember.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdMember.Location = New System.Drawing.Point(860, 369)
        Me.CmdMember.Name = "CmdMember"
        Me.CmdMember.Size = New System.Drawing.Size(87, 41)
        Me.CmdMember.TabIndex = 26
        Me.CmdMember.Text = "Member (F3)"
        Me.CmdMember.UseVisualStyleBackColor = True
        Me.CmdMember.Visible = False
        Me.CmdPay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdPay.Location = New System.Drawing.Point(953, 416)
        Me.CmdPay.Name = "CmdPay"
        Me.CmdPay.Size = New System.Drawing.Size(87, 41)
        Me.CmdPay.TabIndex = 25
        Me.CmdPay.Text = "Pay (F2)"
        Me.CmdPay.UseVisualStyleBackColor = True
        Me.CmdPay.Visible = False
        Me.Button1.Location = New System.Drawing.Point(860, 463)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(87, 23)
        Me.Button1.TabIndex = 24
        Me.Button1.Text = "LineNoti"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        Me.LblNetSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblNetSale.BackColor = System.Drawing.Color.Black
        Me.LblNetSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNetSale.ForeColor = System.Drawing.Color.Lime
        Me.LblNetSale.Location = New System.Drawing.Point(959, 25)
        Me.LblNetSale.Name = "LblNetSale"
        Me.LblNetSale.Size = New System.Drawing.Size(394, 73)
        Me.LblNetSale.TabIndex = 23
        Me.LblNetSale.Text = "10,000.00"
        Me.LblNetSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.TxtBarcodeScan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtBarcodeScan.Location = New System.Drawing.Point(5, 150)
        Me.TxtBarcodeScan.Name = "TxtBarcodeScan"
        Me.TxtBarcodeScan.Size = New System.Drawing.Size(194, 20)
        Me.TxtBarcodeScan.TabIndex = 22
        Me.Timer1.Interval = 1000
        Me.CmdSearchRefNo.Location = New System.Drawing.Point(205, 148)
        Me.CmdSearchRefNo.Name = "CmdSearchRefNo"
        Me.CmdSearchRefNo.Size = New System.Drawing.Size(26, 23)
        Me.CmdSearchRefNo.TabIndex = 38
        Me.CmdSearchRefNo.Text = "..."
        Me.CmdSearchRefNo.UseVisualStyleBackColor = True
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 34)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 16)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "วันที่ขาย"
        Me.DTSaleDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTSaleDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTSaleDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.DTSaleDate.Location = New System.Drawing.Point(61, 31)
        Me.DTSaleDate.Name = "DTSaleDate"
        Me.DTSaleDate.Size = New System.Drawing.Size(120, 26)
        Me.DTSaleDate.TabIndex = 39
        Me.DTSaleDate.Value = New Date(2015, 7, 27, 0, 0, 0, 0)
        Me.LblBillDiscFormula.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblBillDiscFormula.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblBillDiscFormula.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBillDiscFormula.Location = New System.Drawing.Point(6, 31)
        Me.LblBillDiscFormula.Name = "LblBillDiscFormula"
        Me.LblBillDiscFormula.Size = New System.Drawing.Size(73, 25)
        Me.LblBillDiscFormula.TabIndex = 42
        Me.LblBillDiscFormula.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.GrpOnTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GrpOnTop.Controls.Add(Me.CmdClearOnTop)
        Me.GrpOnTop.Controls.Add(Me.Label5)
        Me.GrpOnTop.Controls.Add(Me.TxtOnTopCode)
        Me.GrpOnTop.Controls.Add(Me.LblOnTopDesc)
        Me.GrpOnTop.Controls.Add(Me.LblBillDiscAmnt)
        Me.GrpOnTop.Controls.Add(Me.Label4)
        Me.GrpOnTop.Controls.Add(Me.Label2)
        Me.GrpOnTop.Controls.Add(Me.LblBillDiscFormula)
        Me.GrpOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GrpOnTop.Location = New System.Drawing.Point(774, 28)
        Me.GrpOnTop.Name = "GrpOnTop"
        Me.GrpOnTop.Size = New System.Drawing.Size(257, 84)
        Me.GrpOnTop.TabIndex = 43
        Me.GrpOnTop.TabStop = False
        Me.GrpOnTop.Text = "On Top"
        Me.CmdClearOnTop.Location = New System.Drawing.Point(164, 55)
        Me.CmdClearOnTop.Name = "CmdClearOnTop"
        Me.CmdClearOnTop.Size = New System.Drawing.Size(87, 23)
        Me.CmdClearOnTop.TabIndex = 45
        Me.CmdClearOnTop.Text = "Clear"
        Me.CmdClearOnTop.UseVisualStyleBackColor = True
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(161, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(62, 16)
        Me.Label5.TabIndex = 47
        Me.Label5.Text = "รหัสส่วนลด"
        Me.TxtOnTopCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtOnTopCode.Location = New System.Drawing.Point(164, 31)
        Me.TxtOnTopCode.MaxLength = 20
        Me.TxtOnTopCode.Name = "TxtOnTopCode"
        Me.TxtOnTopCode.Size = New System.Drawing.Size(87, 20)
        Me.TxtOnTopCode.TabIndex = 45
        Me.LblOnTopDesc.BackColor = System.Drawing.Color.White
        Me.LblOnTopDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblOnTopDesc.ForeColor = System.Drawing.Color.Blue
        Me.LblOnTopDesc.Location = New System.Drawing.Point(6, 60)
        Me.LblOnTopDesc.Name = "LblOnTopDesc"
        Me.LblOnTopDesc.Size = New System.Drawing.Size(152, 21)
        Me.LblOnTopDesc.TabIndex = 46
        Me.LblOnTopDesc.Text = "[]"
        Me.LblOnTopDesc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblBillDiscAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblBillDiscAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblBillDiscAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBillDiscAmnt.Location = New System.Drawing.Point(85, 31)
        Me.LblBillDiscAmnt.Name = "LblBillDiscAmnt"
        Me.LblBillDiscAmnt.Size = New System.Drawing.Size(73, 25)
        Me.LblBillDiscAmnt.TabIndex = 45
        Me.LblBillDiscAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(82, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(41, 16)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "เป็นเงิน"
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 14)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 16)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "ส่วนลด"
        Me.TabGoodsDetail.Controls.Add(Me.TabPageGoods)
        Me.TabGoodsDetail.Controls.Add(Me.TabPageShipment)
        Me.TabGoodsDetail.Controls.Add(Me.C1DockingTabPage4)
        Me.TabGoodsDetail.Controls.Add(Me.C1DockingTabPage5)
        Me.TabGoodsDetail.Controls.Add(Me.C1DockingTabPage6)
        Me.TabGoodsDetail.Location = New System.Drawing.Point(4, 174)
        Me.TabGoodsDetail.Name = "TabGoodsDetail"
        Me.TabGoodsDetail.SelectedIndex = 4
        Me.TabGoodsDetail.Size = New System.Drawing.Size(817, 454)
        Me.TabGoodsDetail.TabIndex = 46
        Me.TabGoodsDetail.TabsSpacing = 5
        Me.TabGoodsDetail.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2007
        Me.TabGoodsDetail.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Black
        Me.TabGoodsDetail.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Black
        Me.TabPageGoods.Controls.Add(Me.fgSaleRow)
        Me.TabPageGoods.Location = New System.Drawing.Point(1, 24)
        Me.TabPageGoods.Name = "TabPageGoods"
        Me.TabPageGoods.Size = New System.Drawing.Size(815, 429)
        Me.TabPageGoods.TabIndex = 0
        Me.TabPageGoods.Text = "สินค้า"
        Me.fgSaleRow.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgSaleRow.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.fgSaleRow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgSaleRow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgSaleRow.Location = New System.Drawing.Point(0, 0)
        Me.fgSaleRow.Name = "fgSaleRow"
        Me.fgSaleRow.Rows.DefaultSize = 25
        Me.fgSaleRow.Size = New System.Drawing.Size(815, 429)
        Me.fgSaleRow.StyleInfo = resources.GetString("fgSaleRow.StyleInfo")
        Me.fgSaleRow.TabIndex = 22
        Me.TabPageShipment.BackColor = System.Drawing.Color.White
        Me.TabPageShipment.Controls.Add(Me.Label22)
        Me.TabPageShipment.Controls.Add(Me.Label21)
        Me.TabPageShipment.Controls.Add(Me.Label20)
        Me.TabPageShipment.Controls.Add(Me.Label19)
        Me.TabPageShipment.Controls.Add(Me.TxtOrderNoRef)
        Me.TabPageShipment.Controls.Add(Me.Label18)
        Me.TabPageShipment.Controls.Add(Me.CmdClearImg)
        Me.TabPageShipment.Controls.Add(Me.CmdBrowse)
        Me.TabPageShipment.Controls.Add(Me.Label17)
        Me.TabPageShipment.Controls.Add(Me.TxtShipEmail)
        Me.TabPageShipment.Controls.Add(Me.Label16)
        Me.TabPageShipment.Controls.Add(Me.TxtBillRemark)
        Me.TabPageShipment.Controls.Add(Me.TxtBillTaxBrch)
        Me.TabPageShipment.Controls.Add(Me.Label15)
        Me.TabPageShipment.Controls.Add(Me.TxtBillTaxID)
        Me.TabPageShipment.Controls.Add(Me.Label13)
        Me.TabPageShipment.Controls.Add(Me.ChkUseBillContact)
        Me.TabPageShipment.Controls.Add(Me.Label12)
        Me.TabPageShipment.Controls.Add(Me.TxtShipRemark)
        Me.TabPageShipment.Controls.Add(Me.TxtShipPostalCode)
        Me.TabPageShipment.Controls.Add(Me.TxtShipName)
        Me.TabPageShipment.Controls.Add(Me.TxtShipAddr)
        Me.TabPageShipment.Controls.Add(Me.Label9)
        Me.TabPageShipment.Controls.Add(Me.CmbShipProvince)
        Me.TabPageShipment.Controls.Add(Me.Label8)
        Me.TabPageShipment.Controls.Add(Me.Label10)
        Me.TabPageShipment.Controls.Add(Me.Label11)
        Me.TabPageShipment.Controls.Add(Me.CmbShipAmphur)
        Me.TabPageShipment.Controls.Add(Me.Label6)
        Me.TabPageShipment.Controls.Add(Me.Label7)
        Me.TabPageShipment.Controls.Add(Me.Label14)
        Me.TabPageShipment.Controls.Add(Me.CmbShipDistrict)
        Me.TabPageShipment.Controls.Add(Me.TxtShipTel)
        Me.TabPageShipment.Controls.Add(Me.LinkLblClear)
        Me.TabPageShipment.Controls.Add(Me.PictureBox1)
        Me.TabPageShipment.Location = New System.Drawing.Point(1, 24)
        Me.TabPageShipment.Name = "TabPageShipment"
        Me.TabPageShipment.Size = New System.Drawing.Size(815, 429)
        Me.TabPageShipment.TabIndex = 1
        Me.TabPageShipment.Text = "ชื่อที่อยู่จัดส่ง"
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(52, 12)
        Me.Label22.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(15, 20)
        Me.Label22.TabIndex = 179
        Me.Label22.Text = "*"
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(141, 164)
        Me.Label21.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(15, 20)
        Me.Label21.TabIndex = 178
        Me.Label21.Text = "*"
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(98, 261)
        Me.Label20.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(15, 20)
        Me.Label20.TabIndex = 177
        Me.Label20.Text = "*"
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.Location = New System.Drawing.Point(248, 362)
        Me.Label19.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(125, 20)
        Me.Label19.TabIndex = 176
        Me.Label19.Text = "เลขที่ออเดอร์อ้างอิง"
        Me.TxtOrderNoRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtOrderNoRef.Location = New System.Drawing.Point(252, 387)
        Me.TxtOrderNoRef.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtOrderNoRef.MaxLength = 100
        Me.TxtOrderNoRef.Name = "TxtOrderNoRef"
        Me.TxtOrderNoRef.Size = New System.Drawing.Size(219, 22)
        Me.TxtOrderNoRef.TabIndex = 175
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(323, 20)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(59, 27)
        Me.Label18.TabIndex = 174
        Me.Label18.Text = "สลิป :"
        Me.CmdClearImg.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdClearImg.Location = New System.Drawing.Point(404, 261)
        Me.CmdClearImg.Name = "CmdClearImg"
        Me.CmdClearImg.Size = New System.Drawing.Size(75, 23)
        Me.CmdClearImg.TabIndex = 100
        Me.CmdClearImg.Text = "เคลียร์"
        Me.CmdClearImg.UseVisualStyleBackColor = True
        Me.CmdBrowse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdBrowse.Location = New System.Drawing.Point(323, 261)
        Me.CmdBrowse.Name = "CmdBrowse"
        Me.CmdBrowse.Size = New System.Drawing.Size(75, 23)
        Me.CmdBrowse.TabIndex = 99
        Me.CmdBrowse.Text = "Browse..."
        Me.CmdBrowse.UseVisualStyleBackColor = True
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.Location = New System.Drawing.Point(130, 259)
        Me.Label17.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 20)
        Me.Label17.TabIndex = 97
        Me.Label17.Text = "Email"
        Me.TxtShipEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtShipEmail.Location = New System.Drawing.Point(134, 284)
        Me.TxtShipEmail.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtShipEmail.MaxLength = 100
        Me.TxtShipEmail.Name = "TxtShipEmail"
        Me.TxtShipEmail.Size = New System.Drawing.Size(178, 22)
        Me.TxtShipEmail.TabIndex = 96
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.Location = New System.Drawing.Point(248, 313)
        Me.Label16.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(67, 20)
        Me.Label16.TabIndex = 95
        Me.Label16.Text = "หมายเหตุ"
        Me.TxtBillRemark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtBillRemark.Location = New System.Drawing.Point(252, 338)
        Me.TxtBillRemark.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtBillRemark.MaxLength = 100
        Me.TxtBillRemark.Name = "TxtBillRemark"
        Me.TxtBillRemark.Size = New System.Drawing.Size(219, 22)
        Me.TxtBillRemark.TabIndex = 94
        Me.TxtBillTaxBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtBillTaxBrch.Location = New System.Drawing.Point(154, 83)
        Me.TxtBillTaxBrch.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtBillTaxBrch.MaxLength = 100
        Me.TxtBillTaxBrch.Name = "TxtBillTaxBrch"
        Me.TxtBillTaxBrch.Size = New System.Drawing.Size(134, 22)
        Me.TxtBillTaxBrch.TabIndex = 93
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.Location = New System.Drawing.Point(150, 58)
        Me.Label15.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 20)
        Me.Label15.TabIndex = 92
        Me.Label15.Text = "สาขา"
        Me.TxtBillTaxID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtBillTaxID.Location = New System.Drawing.Point(8, 83)
        Me.TxtBillTaxID.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtBillTaxID.MaxLength = 100
        Me.TxtBillTaxID.Name = "TxtBillTaxID"
        Me.TxtBillTaxID.Size = New System.Drawing.Size(134, 22)
        Me.TxtBillTaxID.TabIndex = 90
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.Location = New System.Drawing.Point(4, 58)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(142, 20)
        Me.Label13.TabIndex = 91
        Me.Label13.Text = "เลขประจำตัวผู้เสียภาษี"
        Me.ChkUseBillContact.AutoSize = True
        Me.ChkUseBillContact.Location = New System.Drawing.Point(83, 12)
        Me.ChkUseBillContact.Name = "ChkUseBillContact"
        Me.ChkUseBillContact.Size = New System.Drawing.Size(112, 17)
        Me.ChkUseBillContact.TabIndex = 89
        Me.ChkUseBillContact.Text = "ใช้กับใบกำกับภาษี"
        Me.ChkUseBillContact.UseVisualStyleBackColor = True
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 313)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(104, 20)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "รายละเอียดอื่นๆ"
        Me.TxtShipRemark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtShipRemark.Location = New System.Drawing.Point(8, 338)
        Me.TxtShipRemark.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtShipRemark.MaxLength = 200
        Me.TxtShipRemark.Multiline = True
        Me.TxtShipRemark.Name = "TxtShipRemark"
        Me.TxtShipRemark.Size = New System.Drawing.Size(217, 71)
        Me.TxtShipRemark.TabIndex = 87
        Me.TxtShipPostalCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtShipPostalCode.Location = New System.Drawing.Point(8, 186)
        Me.TxtShipPostalCode.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtShipPostalCode.Name = "TxtShipPostalCode"
        Me.TxtShipPostalCode.Size = New System.Drawing.Size(81, 22)
        Me.TxtShipPostalCode.TabIndex = 75
        Me.TxtShipName.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtShipName.Location = New System.Drawing.Point(8, 34)
        Me.TxtShipName.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtShipName.MaxLength = 100
        Me.TxtShipName.Name = "TxtShipName"
        Me.TxtShipName.Size = New System.Drawing.Size(274, 22)
        Me.TxtShipName.TabIndex = 72
        Me.TxtShipAddr.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtShipAddr.Location = New System.Drawing.Point(8, 135)
        Me.TxtShipAddr.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtShipAddr.MaxLength = 100
        Me.TxtShipAddr.Name = "TxtShipAddr"
        Me.TxtShipAddr.Size = New System.Drawing.Size(274, 22)
        Me.TxtShipAddr.TabIndex = 74
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(4, 9)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 20)
        Me.Label9.TabIndex = 83
        Me.Label9.Text = "ชื่อผู้รับ"
        Me.CmbShipProvince.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbShipProvince.FormattingEnabled = True
        Me.CmbShipProvince.Location = New System.Drawing.Point(102, 184)
        Me.CmbShipProvince.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbShipProvince.Name = "CmbShipProvince"
        Me.CmbShipProvince.Size = New System.Drawing.Size(144, 24)
        Me.CmbShipProvince.TabIndex = 76
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.Location = New System.Drawing.Point(4, 259)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 20)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "เบอร์มือถือผู้รับ"
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.Location = New System.Drawing.Point(4, 110)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(138, 20)
        Me.Label10.TabIndex = 84
        Me.Label10.Text = "ที่อยู่ (หมู่ที่,ซอย,ถนน)"
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.Location = New System.Drawing.Point(98, 163)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 20)
        Me.Label11.TabIndex = 79
        Me.Label11.Text = "จังหวัด"
        Me.CmbShipAmphur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbShipAmphur.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbShipAmphur.FormattingEnabled = True
        Me.CmbShipAmphur.Location = New System.Drawing.Point(8, 230)
        Me.CmbShipAmphur.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbShipAmphur.Name = "CmbShipAmphur"
        Me.CmbShipAmphur.Size = New System.Drawing.Size(108, 24)
        Me.CmbShipAmphur.TabIndex = 77
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 163)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(85, 20)
        Me.Label6.TabIndex = 82
        Me.Label6.Text = "รหัสไปรษณีย์"
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.Location = New System.Drawing.Point(120, 209)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(78, 20)
        Me.Label7.TabIndex = 81
        Me.Label7.Text = "แขวง/ตำบล"
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.Location = New System.Drawing.Point(4, 209)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(75, 20)
        Me.Label14.TabIndex = 80
        Me.Label14.Text = "เขต/อำเภอ"
        Me.CmbShipDistrict.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbShipDistrict.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbShipDistrict.FormattingEnabled = True
        Me.CmbShipDistrict.Location = New System.Drawing.Point(124, 230)
        Me.CmbShipDistrict.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbShipDistrict.Name = "CmbShipDistrict"
        Me.CmbShipDistrict.Size = New System.Drawing.Size(117, 24)
        Me.CmbShipDistrict.TabIndex = 78
        Me.TxtShipTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtShipTel.Location = New System.Drawing.Point(8, 284)
        Me.TxtShipTel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TxtShipTel.MaxLength = 10
        Me.TxtShipTel.Name = "TxtShipTel"
        Me.TxtShipTel.Size = New System.Drawing.Size(118, 22)
        Me.TxtShipTel.TabIndex = 73
        Me.LinkLblClear.AutoSize = True
        Me.LinkLblClear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LinkLblClear.Location = New System.Drawing.Point(159, 313)
        Me.LinkLblClear.Name = "LinkLblClear"
        Me.LinkLblClear.Size = New System.Drawing.Size(66, 20)
        Me.LinkLblClear.TabIndex = 86
        Me.LinkLblClear.TabStop = True
        Me.LinkLblClear.Text = "ล้างข้อมูล"
        Me.PictureBox1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox1.Location = New System.Drawing.Point(323, 50)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(154, 204)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox1.TabIndex = 98
        Me.PictureBox1.TabStop = False
        Me.C1DockingTabPage4.Controls.Add(Me.fgBranchSale)
        Me.C1DockingTabPage4.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage4.Name = "C1DockingTabPage4"
        Me.C1DockingTabPage4.Size = New System.Drawing.Size(815, 429)
        Me.C1DockingTabPage4.TabIndex = 2
        Me.C1DockingTabPage4.Text = "ยอดขาย Realtime"
        Me.fgBranchSale.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
        Me.fgBranchSale.AllowEditing = False
        Me.fgBranchSale.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.fgBranchSale.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgBranchSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fgBranchSale.Location = New System.Drawing.Point(0, 0)
        Me.fgBranchSale.Name = "fgBranchSale"
        Me.fgBranchSale.Rows.DefaultSize = 19
        Me.fgBranchSale.Size = New System.Drawing.Size(815, 429)
        Me.fgBranchSale.StyleInfo = resources.GetString("fgBranchSale.StyleInfo")
        Me.fgBranchSale.TabIndex = 18
        Me.fgBranchSale.VisualStyle = C1.Win.C1FlexGrid.VisualStyle.Office2010Silver
        Me.C1DockingTabPage5.Controls.Add(Me.fgNewsFeed)
        Me.C1DockingTabPage5.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage5.Name = "C1DockingTabPage5"
        Me.C1DockingTabPage5.Size = New System.Drawing.Size(815, 429)
        Me.C1DockingTabPage5.TabIndex = 3
        Me.C1DockingTabPage5.Text = "ข่าว"
        Me.fgNewsFeed.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
        Me.fgNewsFeed.AllowEditing = False
        Me.fgNewsFeed.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.fgNewsFeed.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgNewsFeed.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fgNewsFeed.Location = New System.Drawing.Point(0, 0)
        Me.fgNewsFeed.Name = "fgNewsFeed"
        Me.fgNewsFeed.Rows.DefaultSize = 19
        Me.fgNewsFeed.Size = New System.Drawing.Size(815, 429)
        Me.fgNewsFeed.StyleInfo = resources.GetString("fgNewsFeed.StyleInfo")
        Me.fgNewsFeed.TabIndex = 19
        Me.C1DockingTabPage6.Controls.Add(Me.fgCurPromotion)
        Me.C1DockingTabPage6.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage6.Name = "C1DockingTabPage6"
        Me.C1DockingTabPage6.Size = New System.Drawing.Size(815, 429)
        Me.C1DockingTabPage6.TabIndex = 4
        Me.C1DockingTabPage6.Text = "โปรโมชั่น"
        Me.C1DockingTabPage6.Visible = False
        Me.fgCurPromotion.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
        Me.fgCurPromotion.AllowEditing = False
        Me.fgCurPromotion.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.fgCurPromotion.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgCurPromotion.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold)
        Me.fgCurPromotion.Location = New System.Drawing.Point(0, 0)
        Me.fgCurPromotion.Name = "fgCurPromotion"
        Me.fgCurPromotion.Rows.DefaultSize = 19
        Me.fgCurPromotion.Size = New System.Drawing.Size(815, 429)
        Me.fgCurPromotion.StyleInfo = resources.GetString("fgCurPromotion.StyleInfo")
        Me.fgCurPromotion.TabIndex = 20
        Me.CmbOnlineChannel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbOnlineChannel.FormattingEnabled = True
        Me.CmbOnlineChannel.Location = New System.Drawing.Point(296, 31)
        Me.CmbOnlineChannel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.CmbOnlineChannel.Name = "CmbOnlineChannel"
        Me.CmbOnlineChannel.Size = New System.Drawing.Size(160, 24)
        Me.CmbOnlineChannel.TabIndex = 62
        Me.LblOnline.AutoSize = True
        Me.LblOnline.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblOnline.Location = New System.Drawing.Point(189, 34)
        Me.LblOnline.Name = "LblOnline"
        Me.LblOnline.Size = New System.Drawing.Size(100, 16)
        Me.LblOnline.TabIndex = 63
        Me.LblOnline.Text = "ช่องทาง Online"
        Me.CmdMemberSearch.Location = New System.Drawing.Point(216, 66)
        Me.CmdMemberSearch.Name = "CmdMemberSearch"
        Me.CmdMemberSearch.Size = New System.Drawing.Size(26, 23)
        Me.CmdMemberSearch.TabIndex = 65
        Me.CmdMemberSearch.Text = "..."
        Me.CmdMemberSearch.UseVisualStyleBackColor = True
        Me.TxtMemberSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtMemberSearch.Location = New System.Drawing.Point(89, 68)
        Me.TxtMemberSearch.Name = "TxtMemberSearch"
        Me.TxtMemberSearch.Size = New System.Drawing.Size(121, 20)
        Me.TxtMemberSearch.TabIndex = 64
        Me.CmdClearMemberID.Location = New System.Drawing.Point(249, 66)
        Me.CmdClearMemberID.Name = "CmdClearMemberID"
        Me.CmdClearMemberID.Size = New System.Drawing.Size(40, 23)
        Me.CmdClearMemberID.TabIndex = 66
        Me.CmdClearMemberID.Text = "Clear"
        Me.CmdClearMemberID.UseVisualStyleBackColor = True
        Me.LblMemberType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblMemberType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblMemberType.ForeColor = System.Drawing.Color.Blue
        Me.LblMemberType.Location = New System.Drawing.Point(296, 91)
        Me.LblMemberType.Name = "LblMemberType"
        Me.LblMemberType.Size = New System.Drawing.Size(121, 25)
        Me.LblMemberType.TabIndex = 67
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.Location = New System.Drawing.Point(202, 96)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(88, 16)
        Me.Label24.TabIndex = 68
        Me.Label24.Text = "ประเภทสมาชิก"
        Me.CmdGetGoodDetailAPI.Location = New System.Drawing.Point(237, 148)
        Me.CmdGetGoodDetailAPI.Name = "CmdGetGoodDetailAPI"
        Me.CmdGetGoodDetailAPI.Size = New System.Drawing.Size(41, 23)
        Me.CmdGetGoodDetailAPI.TabIndex = 69
        Me.CmdGetGoodDetailAPI.Text = "API"
        Me.CmdGetGoodDetailAPI.UseVisualStyleBackColor = True
        Me.CmdGetGoodDetailAPI.Visible = False
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1370, 640)
        Me.Controls.Add(Me.CmdGetGoodDetailAPI)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.LblMemberType)
        Me.Controls.Add(Me.CmdClearMemberID)
        Me.Controls.Add(Me.CmdMemberSearch)
        Me.Controls.Add(Me.TxtMemberSearch)
        Me.Controls.Add(Me.LblOnline)
        Me.Controls.Add(Me.CmbOnlineChannel)
        Me.Controls.Add(Me.TabGoodsDetail)
        Me.Controls.Add(Me.GrpOnTop)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DTSaleDate)
        Me.Controls.Add(Me.CmdSearchRefNo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.CmdCancel)
        Me.Controls.Add(Me.LblBuyer)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdDelRow)
        Me.Controls.Add(Me.LblBarcode)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdMember)
        Me.Controls.Add(Me.CmdPay)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.LblNetSale)
        Me.Controls.Add(Me.TxtBarcodeScan)
        Me.KeyPreview = True
        Me.Name = "FrmPOS"
        Me.Text = "Point of Sale"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.MnuRCInfo.ResumeLayout(False)
        Me.MnuRCfgSale.ResumeLayout(False)
        Me.GrpOnTop.ResumeLayout(False)
        Me.GrpOnTop.PerformLayout()
        CType(Me.TabGoodsDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabGoodsDetail.ResumeLayout(False)
        Me.TabPageGoods.ResumeLayout(False)
        CType(Me.fgSaleRow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageShipment.ResumeLayout(False)
        Me.TabPageShipment.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage4.ResumeLayout(False)
        CType(Me.fgBranchSale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage5.ResumeLayout(False)
        CType(Me.fgNewsFeed, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage6.ResumeLayout(False)
        CType(Me.fgCurPromotion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
End Namespace
