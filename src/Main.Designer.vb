Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Main
    Inherits System.Windows.Forms.Form

    'Form แทนเมธอด dispose เพื่อทำความสะอาดในรายการคอมโพเนนต์
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Main))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.SystemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoginToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogoutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SelectBranchToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SelectBranchFromIDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.POSOptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.POSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PointOfSaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetNoBillToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReturnGoodsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleReportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaleReport_SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ChgRtnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrandCompareInputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BrandRankToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportFromPOSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PCMenuToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PCDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuFingerRegToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockOverallToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockByDesignToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockTransToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SearchStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StockCardToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferStockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferInToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferOutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferInByOneToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustomerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CustDataToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OfflineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetupOfflineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.StatusNewVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusVersion = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusServer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusDatabase = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusUsername = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusTimer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SystemToolStripMenuItem, Me.OptionToolStripMenuItem, Me.POSToolStripMenuItem, Me.PCMenuToolStripMenuItem, Me.StockToolStripMenuItem, Me.TransferStockToolStripMenuItem, Me.CustomerToolStripMenuItem, Me.OfflineToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(632, 24)
        Me.MenuStrip1.TabIndex = 9
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'SystemToolStripMenuItem
        '
        Me.SystemToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoginToolStripMenuItem, Me.LogoutToolStripMenuItem, Me.ToolStripMenuItem1, Me.SelectBranchToolStripMenuItem, Me.ToolStripMenuItem2, Me.AboutToolStripMenuItem, Me.ExitToolStripMenuItem, Me.SelectBranchFromIDToolStripMenuItem})
        Me.SystemToolStripMenuItem.Name = "SystemToolStripMenuItem"
        Me.SystemToolStripMenuItem.Size = New System.Drawing.Size(57, 20)
        Me.SystemToolStripMenuItem.Text = "System"
        Me.SystemToolStripMenuItem.Visible = False
        '
        'LoginToolStripMenuItem
        '
        Me.LoginToolStripMenuItem.Name = "LoginToolStripMenuItem"
        Me.LoginToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.LoginToolStripMenuItem.Text = "Login"
        '
        'LogoutToolStripMenuItem
        '
        Me.LogoutToolStripMenuItem.Name = "LogoutToolStripMenuItem"
        Me.LogoutToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.LogoutToolStripMenuItem.Text = "Logout"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(224, 6)
        '
        'SelectBranchToolStripMenuItem
        '
        Me.SelectBranchToolStripMenuItem.Name = "SelectBranchToolStripMenuItem"
        Me.SelectBranchToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.SelectBranchToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SelectBranchToolStripMenuItem.Text = "Select Branch"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(224, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'SelectBranchFromIDToolStripMenuItem
        '
        Me.SelectBranchFromIDToolStripMenuItem.Name = "SelectBranchFromIDToolStripMenuItem"
        Me.SelectBranchFromIDToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.SelectBranchFromIDToolStripMenuItem.Size = New System.Drawing.Size(227, 22)
        Me.SelectBranchFromIDToolStripMenuItem.Text = "Select Branch From ID"
        '
        'OptionToolStripMenuItem
        '
        Me.OptionToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.POSOptionToolStripMenuItem})
        Me.OptionToolStripMenuItem.Name = "OptionToolStripMenuItem"
        Me.OptionToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.OptionToolStripMenuItem.Text = "Option"
        Me.OptionToolStripMenuItem.Visible = False
        '
        'POSOptionToolStripMenuItem
        '
        Me.POSOptionToolStripMenuItem.Name = "POSOptionToolStripMenuItem"
        Me.POSOptionToolStripMenuItem.Size = New System.Drawing.Size(136, 22)
        Me.POSOptionToolStripMenuItem.Text = "POS Option"
        '
        'POSToolStripMenuItem
        '
        Me.POSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PointOfSaleToolStripMenuItem, Me.SetNoBillToolStripMenuItem, Me.ReturnGoodsToolStripMenuItem, Me.ReportToolStripMenuItem, Me.BrandCompareInputToolStripMenuItem, Me.BrandRankToolStripMenuItem, Me.ImportFromPOSToolStripMenuItem})
        Me.POSToolStripMenuItem.Name = "POSToolStripMenuItem"
        Me.POSToolStripMenuItem.Size = New System.Drawing.Size(41, 20)
        Me.POSToolStripMenuItem.Text = "POS"
        Me.POSToolStripMenuItem.Visible = False
        '
        'PointOfSaleToolStripMenuItem
        '
        Me.PointOfSaleToolStripMenuItem.Name = "PointOfSaleToolStripMenuItem"
        Me.PointOfSaleToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.PointOfSaleToolStripMenuItem.Text = "Point of sale"
        '
        'SetNoBillToolStripMenuItem
        '
        Me.SetNoBillToolStripMenuItem.Name = "SetNoBillToolStripMenuItem"
        Me.SetNoBillToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.SetNoBillToolStripMenuItem.Text = "Set No Bill"
        '
        'ReturnGoodsToolStripMenuItem
        '
        Me.ReturnGoodsToolStripMenuItem.Name = "ReturnGoodsToolStripMenuItem"
        Me.ReturnGoodsToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ReturnGoodsToolStripMenuItem.Text = "คืน/เปลี่ยนสินค้า"
        Me.ReturnGoodsToolStripMenuItem.Visible = False
        '
        'ReportToolStripMenuItem
        '
        Me.ReportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SaleReportToolStripMenuItem, Me.SaleReport_SToolStripMenuItem, Me.ChgRtnToolStripMenuItem})
        Me.ReportToolStripMenuItem.Name = "ReportToolStripMenuItem"
        Me.ReportToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ReportToolStripMenuItem.Text = "Report"
        '
        'SaleReportToolStripMenuItem
        '
        Me.SaleReportToolStripMenuItem.Name = "SaleReportToolStripMenuItem"
        Me.SaleReportToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.SaleReportToolStripMenuItem.Text = "Sale Report"
        '
        'SaleReport_SToolStripMenuItem
        '
        Me.SaleReport_SToolStripMenuItem.Name = "SaleReport_SToolStripMenuItem"
        Me.SaleReport_SToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.SaleReport_SToolStripMenuItem.Text = "แจ้งยอดขาย"
        '
        'ChgRtnToolStripMenuItem
        '
        Me.ChgRtnToolStripMenuItem.Name = "ChgRtnToolStripMenuItem"
        Me.ChgRtnToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ChgRtnToolStripMenuItem.Text = "คืน/เปลี่ยน"
        Me.ChgRtnToolStripMenuItem.Visible = False
        '
        'BrandCompareInputToolStripMenuItem
        '
        Me.BrandCompareInputToolStripMenuItem.Name = "BrandCompareInputToolStripMenuItem"
        Me.BrandCompareInputToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.BrandCompareInputToolStripMenuItem.Text = "บันทึกยอดคู่แข่ง"
        '
        'BrandRankToolStripMenuItem
        '
        Me.BrandRankToolStripMenuItem.Name = "BrandRankToolStripMenuItem"
        Me.BrandRankToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.BrandRankToolStripMenuItem.Text = "อันดับห้าง"
        '
        'ImportFromPOSToolStripMenuItem
        '
        Me.ImportFromPOSToolStripMenuItem.Name = "ImportFromPOSToolStripMenuItem"
        Me.ImportFromPOSToolStripMenuItem.Size = New System.Drawing.Size(147, 22)
        Me.ImportFromPOSToolStripMenuItem.Text = "โอนยอดงานแฟร์"
        Me.ImportFromPOSToolStripMenuItem.Visible = False
        '
        'PCMenuToolStripMenuItem
        '
        Me.PCMenuToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PCDataToolStripMenuItem, Me.MnuFingerRegToolStripMenuItem})
        Me.PCMenuToolStripMenuItem.Name = "PCMenuToolStripMenuItem"
        Me.PCMenuToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.PCMenuToolStripMenuItem.Text = "Payroll"
        Me.PCMenuToolStripMenuItem.Visible = False
        '
        'PCDataToolStripMenuItem
        '
        Me.PCDataToolStripMenuItem.Name = "PCDataToolStripMenuItem"
        Me.PCDataToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.PCDataToolStripMenuItem.Text = "ข้อมูล PC"
        '
        'MnuFingerRegToolStripMenuItem
        '
        Me.MnuFingerRegToolStripMenuItem.Name = "MnuFingerRegToolStripMenuItem"
        Me.MnuFingerRegToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.MnuFingerRegToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.MnuFingerRegToolStripMenuItem.Text = "เก็บลายนิ้วมือ"
        Me.MnuFingerRegToolStripMenuItem.Visible = False
        '
        'StockToolStripMenuItem
        '
        Me.StockToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StockOverallToolStripMenuItem, Me.StockByDesignToolStripMenuItem, Me.StockTransToolStripMenuItem, Me.SearchStockToolStripMenuItem, Me.StockCardToolStripMenuItem})
        Me.StockToolStripMenuItem.Name = "StockToolStripMenuItem"
        Me.StockToolStripMenuItem.Size = New System.Drawing.Size(48, 20)
        Me.StockToolStripMenuItem.Text = "Stock"
        Me.StockToolStripMenuItem.Visible = False
        '
        'StockOverallToolStripMenuItem
        '
        Me.StockOverallToolStripMenuItem.Name = "StockOverallToolStripMenuItem"
        Me.StockOverallToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.StockOverallToolStripMenuItem.Text = "ภาพรวมสต็อก"
        '
        'StockByDesignToolStripMenuItem
        '
        Me.StockByDesignToolStripMenuItem.Name = "StockByDesignToolStripMenuItem"
        Me.StockByDesignToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.StockByDesignToolStripMenuItem.Text = "เช็คจำนวนตัวเป็นรุ่น"
        '
        'StockTransToolStripMenuItem
        '
        Me.StockTransToolStripMenuItem.Name = "StockTransToolStripMenuItem"
        Me.StockTransToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.StockTransToolStripMenuItem.Text = "ความเคลี่ยนไหวสต็อก"
        '
        'SearchStockToolStripMenuItem
        '
        Me.SearchStockToolStripMenuItem.Name = "SearchStockToolStripMenuItem"
        Me.SearchStockToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.SearchStockToolStripMenuItem.Text = "Search Stock"
        '
        'StockCardToolStripMenuItem
        '
        Me.StockCardToolStripMenuItem.Name = "StockCardToolStripMenuItem"
        Me.StockCardToolStripMenuItem.Size = New System.Drawing.Size(170, 22)
        Me.StockCardToolStripMenuItem.Text = "สต็อกการ์ด"
        '
        'TransferStockToolStripMenuItem
        '
        Me.TransferStockToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TransferInToolStripMenuItem, Me.TransferOutToolStripMenuItem, Me.TransferInByOneToolStripMenuItem})
        Me.TransferStockToolStripMenuItem.Name = "TransferStockToolStripMenuItem"
        Me.TransferStockToolStripMenuItem.Size = New System.Drawing.Size(75, 20)
        Me.TransferStockToolStripMenuItem.Text = "รับ-คืนสินค้า"
        Me.TransferStockToolStripMenuItem.Visible = False
        '
        'TransferInToolStripMenuItem
        '
        Me.TransferInToolStripMenuItem.Name = "TransferInToolStripMenuItem"
        Me.TransferInToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TransferInToolStripMenuItem.Text = "รับสินค้า"
        '
        'TransferOutToolStripMenuItem
        '
        Me.TransferOutToolStripMenuItem.Name = "TransferOutToolStripMenuItem"
        Me.TransferOutToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TransferOutToolStripMenuItem.Text = "คืนสินค้า RTV"
        '
        'TransferInByOneToolStripMenuItem
        '
        Me.TransferInByOneToolStripMenuItem.Name = "TransferInByOneToolStripMenuItem"
        Me.TransferInByOneToolStripMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.TransferInByOneToolStripMenuItem.Text = "รับสินค้า By One"
        Me.TransferInByOneToolStripMenuItem.Visible = False
        '
        'CustomerToolStripMenuItem
        '
        Me.CustomerToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CustDataToolStripMenuItem})
        Me.CustomerToolStripMenuItem.Name = "CustomerToolStripMenuItem"
        Me.CustomerToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.CustomerToolStripMenuItem.Text = "ลูกค้า"
        Me.CustomerToolStripMenuItem.Visible = False
        '
        'CustDataToolStripMenuItem
        '
        Me.CustDataToolStripMenuItem.Name = "CustDataToolStripMenuItem"
        Me.CustDataToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.CustDataToolStripMenuItem.Text = "ข้อมูลลูกค้า"
        '
        'OfflineToolStripMenuItem
        '
        Me.OfflineToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetupOfflineToolStripMenuItem})
        Me.OfflineToolStripMenuItem.Name = "OfflineToolStripMenuItem"
        Me.OfflineToolStripMenuItem.Size = New System.Drawing.Size(55, 20)
        Me.OfflineToolStripMenuItem.Text = "Offline"
        Me.OfflineToolStripMenuItem.Visible = False
        '
        'SetupOfflineToolStripMenuItem
        '
        Me.SetupOfflineToolStripMenuItem.Name = "SetupOfflineToolStripMenuItem"
        Me.SetupOfflineToolStripMenuItem.Size = New System.Drawing.Size(137, 22)
        Me.SetupOfflineToolStripMenuItem.Text = "ตั้งค่า Offline"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusNewVersion, Me.StatusVersion, Me.StatusServer, Me.StatusDatabase, Me.StatusUsername, Me.StatusTimer, Me.ToolStripProgressBar1})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 431)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(632, 22)
        Me.StatusStrip1.TabIndex = 11
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'StatusNewVersion
        '
        Me.StatusNewVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusNewVersion.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.StatusNewVersion.ForeColor = System.Drawing.Color.Red
        Me.StatusNewVersion.Name = "StatusNewVersion"
        Me.StatusNewVersion.Size = New System.Drawing.Size(135, 19)
        Me.StatusNewVersion.Text = "มี POS เวอร์ชั่นใหม่ คลิก"
        Me.StatusNewVersion.Visible = False
        '
        'StatusVersion
        '
        Me.StatusVersion.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusVersion.Name = "StatusVersion"
        Me.StatusVersion.Size = New System.Drawing.Size(4, 17)
        '
        'StatusServer
        '
        Me.StatusServer.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusServer.Name = "StatusServer"
        Me.StatusServer.Size = New System.Drawing.Size(4, 17)
        '
        'StatusDatabase
        '
        Me.StatusDatabase.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusDatabase.Name = "StatusDatabase"
        Me.StatusDatabase.Size = New System.Drawing.Size(4, 17)
        '
        'StatusUsername
        '
        Me.StatusUsername.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.StatusUsername.Name = "StatusUsername"
        Me.StatusUsername.Size = New System.Drawing.Size(4, 17)
        '
        'StatusTimer
        '
        Me.StatusTimer.Name = "StatusTimer"
        Me.StatusTimer.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripProgressBar1
        '
        Me.ToolStripProgressBar1.Name = "ToolStripProgressBar1"
        Me.ToolStripProgressBar1.Size = New System.Drawing.Size(100, 16)
        Me.ToolStripProgressBar1.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Name = "Main"
        Me.Text = "Main"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents SystemToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustomerToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CustDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PointOfSaleToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents LoginToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LogoutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectBranchToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents POSOptionToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusServer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusUsername As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusDatabase As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PCMenuToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PCDataToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetNoBillToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaleReportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ChgRtnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SearchStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReturnGoodsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents StatusTimer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StockTransToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrandCompareInputToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferStockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferInToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferOutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockByDesignToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockOverallToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StockCardToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BrandRankToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SelectBranchFromIDToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuFingerRegToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TransferInByOneToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OfflineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetupOfflineToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripProgressBar1 As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents ImportFromPOSToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusNewVersion As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents SaleReport_SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
