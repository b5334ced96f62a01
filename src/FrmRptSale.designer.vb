Namespace POS
Partial Class FrmRptSale
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmRptSale))
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LblSumRetailD = New System.Windows.Forms.Label()
        Me.LblChgRetailD = New System.Windows.Forms.Label()
        Me.LblRtnRetailD = New System.Windows.Forms.Label()
        Me.LblSaleRetailD = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblSumNetSaleD = New System.Windows.Forms.Label()
        Me.LblSumQtyD = New System.Windows.Forms.Label()
        Me.LblChgQtyD = New System.Windows.Forms.Label()
        Me.LblRtnNetSaleD = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblChgNetSaleD = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblRtnQtyD = New System.Windows.Forms.Label()
        Me.LblSaleNetSaleD = New System.Windows.Forms.Label()
        Me.LblSaleQtyD = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.LblSaleQty = New System.Windows.Forms.Label()
        Me.fgShowSaleMonthly = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.LblRtnQty = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblGoodCode = New System.Windows.Forms.Label()
        Me.fgShowBillDT = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.fgShowBillHD = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblSaleNetSale = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmbMonth = New System.Windows.Forms.ComboBox()
        Me.CmdShow = New System.Windows.Forms.Button()
        Me.DTSaleDate = New System.Windows.Forms.DateTimePicker()
        Me.LblSumRetail = New System.Windows.Forms.Label()
        Me.LblChgRetail = New System.Windows.Forms.Label()
        Me.LblRtnRetail = New System.Windows.Forms.Label()
        Me.LblSaleRetail = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LblSumNetSale = New System.Windows.Forms.Label()
        Me.LblSumQty = New System.Windows.Forms.Label()
        Me.LblChgNetSale = New System.Windows.Forms.Label()
        Me.LblChgQty = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.LblSumOnTop = New System.Windows.Forms.Label()
        Me.LblChgOnTop = New System.Windows.Forms.Label()
        Me.LblRtnOnTop = New System.Windows.Forms.Label()
        Me.LblSaleOnTop = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ChkMonthlyPreview = New System.Windows.Forms.CheckBox()
        Me.CmdPrintMonthly = New System.Windows.Forms.Button()
        Me.LblRtnNetSale = New System.Windows.Forms.Label()
        Me.CmbYear = New System.Windows.Forms.ComboBox()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.LblSumOnTopD = New System.Windows.Forms.Label()
        Me.LblChgOntopD = New System.Windows.Forms.Label()
        Me.LblRtnOnTopD = New System.Windows.Forms.Label()
        Me.LblSaleOnTopD = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.ChkDailyPreview = New System.Windows.Forms.CheckBox()
        Me.CmdPrintDaily = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.MnuRCSalesHD = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuPrintInvDup = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPrintCNDup = New System.Windows.Forms.ToolStripMenuItem()
        Me.UploadSlipToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MnuPrintSlipDup = New System.Windows.Forms.ToolStripMenuItem()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.fgPayment = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgShowSaleMonthly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgShowBillDT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgShowBillHD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.MnuRCSalesHD.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        CType(Me.fgPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(435, 487)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(107, 23)
        Me.Label11.TabIndex = 51
        Me.Label11.Text = "NetSale"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(3, 575)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(109, 23)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "Total"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSumRetailD
        '
        Me.LblSumRetailD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumRetailD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumRetailD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumRetailD.ForeColor = System.Drawing.Color.Black
        Me.LblSumRetailD.Location = New System.Drawing.Point(219, 617)
        Me.LblSumRetailD.Name = "LblSumRetailD"
        Me.LblSumRetailD.Size = New System.Drawing.Size(109, 23)
        Me.LblSumRetailD.TabIndex = 87
        Me.LblSumRetailD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChgRetailD
        '
        Me.LblChgRetailD.BackColor = System.Drawing.Color.White
        Me.LblChgRetailD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgRetailD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgRetailD.ForeColor = System.Drawing.Color.Black
        Me.LblChgRetailD.Location = New System.Drawing.Point(219, 595)
        Me.LblChgRetailD.Name = "LblChgRetailD"
        Me.LblChgRetailD.Size = New System.Drawing.Size(109, 23)
        Me.LblChgRetailD.TabIndex = 86
        Me.LblChgRetailD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRtnRetailD
        '
        Me.LblRtnRetailD.BackColor = System.Drawing.Color.White
        Me.LblRtnRetailD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnRetailD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnRetailD.ForeColor = System.Drawing.Color.Red
        Me.LblRtnRetailD.Location = New System.Drawing.Point(219, 573)
        Me.LblRtnRetailD.Name = "LblRtnRetailD"
        Me.LblRtnRetailD.Size = New System.Drawing.Size(109, 23)
        Me.LblRtnRetailD.TabIndex = 85
        Me.LblRtnRetailD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSaleRetailD
        '
        Me.LblSaleRetailD.BackColor = System.Drawing.Color.White
        Me.LblSaleRetailD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleRetailD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleRetailD.ForeColor = System.Drawing.Color.Black
        Me.LblSaleRetailD.Location = New System.Drawing.Point(219, 551)
        Me.LblSaleRetailD.Name = "LblSaleRetailD"
        Me.LblSaleRetailD.Size = New System.Drawing.Size(109, 23)
        Me.LblSaleRetailD.TabIndex = 84
        Me.LblSaleRetailD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(219, 529)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(109, 23)
        Me.Label17.TabIndex = 83
        Me.Label17.Text = "Retail"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(3, 529)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(109, 23)
        Me.Label18.TabIndex = 82
        Me.Label18.Text = "Type"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.White
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(3, 553)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(109, 23)
        Me.Label8.TabIndex = 48
        Me.Label8.Text = "เปลี่ยนสินค้า"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.White
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(3, 531)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(109, 23)
        Me.Label7.TabIndex = 47
        Me.Label7.Text = "คืนสินค้า"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSumNetSaleD
        '
        Me.LblSumNetSaleD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumNetSaleD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumNetSaleD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumNetSaleD.ForeColor = System.Drawing.Color.Black
        Me.LblSumNetSaleD.Location = New System.Drawing.Point(435, 617)
        Me.LblSumNetSaleD.Name = "LblSumNetSaleD"
        Me.LblSumNetSaleD.Size = New System.Drawing.Size(109, 23)
        Me.LblSumNetSaleD.TabIndex = 81
        Me.LblSumNetSaleD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSumQtyD
        '
        Me.LblSumQtyD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumQtyD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumQtyD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumQtyD.ForeColor = System.Drawing.Color.Black
        Me.LblSumQtyD.Location = New System.Drawing.Point(111, 617)
        Me.LblSumQtyD.Name = "LblSumQtyD"
        Me.LblSumQtyD.Size = New System.Drawing.Size(109, 23)
        Me.LblSumQtyD.TabIndex = 80
        Me.LblSumQtyD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChgQtyD
        '
        Me.LblChgQtyD.BackColor = System.Drawing.Color.White
        Me.LblChgQtyD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgQtyD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgQtyD.ForeColor = System.Drawing.Color.Black
        Me.LblChgQtyD.Location = New System.Drawing.Point(111, 595)
        Me.LblChgQtyD.Name = "LblChgQtyD"
        Me.LblChgQtyD.Size = New System.Drawing.Size(109, 23)
        Me.LblChgQtyD.TabIndex = 78
        Me.LblChgQtyD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRtnNetSaleD
        '
        Me.LblRtnNetSaleD.BackColor = System.Drawing.Color.White
        Me.LblRtnNetSaleD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnNetSaleD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnNetSaleD.ForeColor = System.Drawing.Color.Red
        Me.LblRtnNetSaleD.Location = New System.Drawing.Point(435, 573)
        Me.LblRtnNetSaleD.Name = "LblRtnNetSaleD"
        Me.LblRtnNetSaleD.Size = New System.Drawing.Size(109, 23)
        Me.LblRtnNetSaleD.TabIndex = 77
        Me.LblRtnNetSaleD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(111, 487)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(109, 23)
        Me.Label10.TabIndex = 50
        Me.Label10.Text = "Qty"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(3, 509)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 23)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "ขาย"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblChgNetSaleD
        '
        Me.LblChgNetSaleD.BackColor = System.Drawing.Color.White
        Me.LblChgNetSaleD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgNetSaleD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgNetSaleD.ForeColor = System.Drawing.Color.Black
        Me.LblChgNetSaleD.Location = New System.Drawing.Point(435, 595)
        Me.LblChgNetSaleD.Name = "LblChgNetSaleD"
        Me.LblChgNetSaleD.Size = New System.Drawing.Size(109, 23)
        Me.LblChgNetSaleD.TabIndex = 79
        Me.LblChgNetSaleD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(100, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 20)
        Me.Label2.TabIndex = 21
        Me.Label2.Text = "เดือน"
        '
        'LblRtnQtyD
        '
        Me.LblRtnQtyD.BackColor = System.Drawing.Color.White
        Me.LblRtnQtyD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnQtyD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnQtyD.ForeColor = System.Drawing.Color.Red
        Me.LblRtnQtyD.Location = New System.Drawing.Point(111, 573)
        Me.LblRtnQtyD.Name = "LblRtnQtyD"
        Me.LblRtnQtyD.Size = New System.Drawing.Size(109, 23)
        Me.LblRtnQtyD.TabIndex = 76
        Me.LblRtnQtyD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSaleNetSaleD
        '
        Me.LblSaleNetSaleD.BackColor = System.Drawing.Color.White
        Me.LblSaleNetSaleD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleNetSaleD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleNetSaleD.ForeColor = System.Drawing.Color.Black
        Me.LblSaleNetSaleD.Location = New System.Drawing.Point(435, 551)
        Me.LblSaleNetSaleD.Name = "LblSaleNetSaleD"
        Me.LblSaleNetSaleD.Size = New System.Drawing.Size(109, 23)
        Me.LblSaleNetSaleD.TabIndex = 75
        Me.LblSaleNetSaleD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSaleQtyD
        '
        Me.LblSaleQtyD.BackColor = System.Drawing.Color.White
        Me.LblSaleQtyD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleQtyD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleQtyD.ForeColor = System.Drawing.Color.Black
        Me.LblSaleQtyD.Location = New System.Drawing.Point(111, 551)
        Me.LblSaleQtyD.Name = "LblSaleQtyD"
        Me.LblSaleQtyD.Size = New System.Drawing.Size(109, 23)
        Me.LblSaleQtyD.TabIndex = 74
        Me.LblSaleQtyD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(435, 529)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(109, 23)
        Me.Label27.TabIndex = 73
        Me.Label27.Text = "NetSale"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(111, 529)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(109, 23)
        Me.Label28.TabIndex = 72
        Me.Label28.Text = "Qty"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSaleQty
        '
        Me.LblSaleQty.BackColor = System.Drawing.Color.White
        Me.LblSaleQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleQty.ForeColor = System.Drawing.Color.Black
        Me.LblSaleQty.Location = New System.Drawing.Point(111, 509)
        Me.LblSaleQty.Name = "LblSaleQty"
        Me.LblSaleQty.Size = New System.Drawing.Size(109, 23)
        Me.LblSaleQty.TabIndex = 52
        Me.LblSaleQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'fgShowSaleMonthly
        '
        Me.fgShowSaleMonthly.AllowEditing = False
        Me.fgShowSaleMonthly.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgShowSaleMonthly.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgShowSaleMonthly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgShowSaleMonthly.Location = New System.Drawing.Point(3, 61)
        Me.fgShowSaleMonthly.Name = "fgShowSaleMonthly"
        Me.fgShowSaleMonthly.Rows.DefaultSize = 21
        Me.fgShowSaleMonthly.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgShowSaleMonthly.Size = New System.Drawing.Size(633, 423)
        Me.fgShowSaleMonthly.StyleInfo = resources.GetString("fgShowSaleMonthly.StyleInfo")
        Me.fgShowSaleMonthly.TabIndex = 22
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(3, 617)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(109, 23)
        Me.Label29.TabIndex = 71
        Me.Label29.Text = "Total"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblRtnQty
        '
        Me.LblRtnQty.BackColor = System.Drawing.Color.White
        Me.LblRtnQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnQty.ForeColor = System.Drawing.Color.Red
        Me.LblRtnQty.Location = New System.Drawing.Point(111, 531)
        Me.LblRtnQty.Name = "LblRtnQty"
        Me.LblRtnQty.Size = New System.Drawing.Size(109, 23)
        Me.LblRtnQty.TabIndex = 54
        Me.LblRtnQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(3, 595)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(109, 23)
        Me.Label30.TabIndex = 70
        Me.Label30.Text = "เปลี่ยนสินค้า"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.White
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(3, 573)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(109, 23)
        Me.Label31.TabIndex = 69
        Me.Label31.Text = "คืนสินค้า"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.White
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(3, 551)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(109, 23)
        Me.Label32.TabIndex = 68
        Me.Label32.Text = "ขาย"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 276)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(633, 23)
        Me.Label1.TabIndex = 21
        Me.Label1.Text = "รายละเอียด"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblGoodCode
        '
        Me.LblGoodCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblGoodCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblGoodCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblGoodCode.ForeColor = System.Drawing.Color.Blue
        Me.LblGoodCode.Location = New System.Drawing.Point(3, 54)
        Me.LblGoodCode.Name = "LblGoodCode"
        Me.LblGoodCode.Size = New System.Drawing.Size(633, 22)
        Me.LblGoodCode.TabIndex = 20
        Me.LblGoodCode.Text = "รายการใบเสร็จ"
        Me.LblGoodCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fgShowBillDT
        '
        Me.fgShowBillDT.AllowEditing = False
        Me.fgShowBillDT.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgShowBillDT.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgShowBillDT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgShowBillDT.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgShowBillDT.Location = New System.Drawing.Point(3, 3)
        Me.fgShowBillDT.Name = "fgShowBillDT"
        Me.fgShowBillDT.Rows.DefaultSize = 21
        Me.fgShowBillDT.Size = New System.Drawing.Size(619, 191)
        Me.fgShowBillDT.StyleInfo = resources.GetString("fgShowBillDT.StyleInfo")
        Me.fgShowBillDT.TabIndex = 19
        '
        'fgShowBillHD
        '
        Me.fgShowBillHD.AllowEditing = False
        Me.fgShowBillHD.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgShowBillHD.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgShowBillHD.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgShowBillHD.Location = New System.Drawing.Point(3, 79)
        Me.fgShowBillHD.Name = "fgShowBillHD"
        Me.fgShowBillHD.Rows.DefaultSize = 21
        Me.fgShowBillHD.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgShowBillHD.Size = New System.Drawing.Size(633, 192)
        Me.fgShowBillHD.StyleInfo = resources.GetString("fgShowBillHD.StyleInfo")
        Me.fgShowBillHD.TabIndex = 18
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 4)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 16)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "วันที่ขาย"
        '
        'LblSaleNetSale
        '
        Me.LblSaleNetSale.BackColor = System.Drawing.Color.White
        Me.LblSaleNetSale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleNetSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleNetSale.ForeColor = System.Drawing.Color.Black
        Me.LblSaleNetSale.Location = New System.Drawing.Point(435, 509)
        Me.LblSaleNetSale.Name = "LblSaleNetSale"
        Me.LblSaleNetSale.Size = New System.Drawing.Size(107, 23)
        Me.LblSaleNetSale.TabIndex = 53
        Me.LblSaleNetSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(6, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(18, 20)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "ปี"
        '
        'CmbMonth
        '
        Me.CmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbMonth.FormattingEnabled = True
        Me.CmbMonth.Location = New System.Drawing.Point(104, 27)
        Me.CmbMonth.Name = "CmbMonth"
        Me.CmbMonth.Size = New System.Drawing.Size(119, 28)
        Me.CmbMonth.TabIndex = 19
        '
        'CmdShow
        '
        Me.CmdShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdShow.Location = New System.Drawing.Point(229, 27)
        Me.CmdShow.Name = "CmdShow"
        Me.CmdShow.Size = New System.Drawing.Size(78, 28)
        Me.CmdShow.TabIndex = 17
        Me.CmdShow.Text = "แสดง"
        Me.CmdShow.UseVisualStyleBackColor = True
        '
        'DTSaleDate
        '
        Me.DTSaleDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTSaleDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTSaleDate.Location = New System.Drawing.Point(3, 23)
        Me.DTSaleDate.Name = "DTSaleDate"
        Me.DTSaleDate.Size = New System.Drawing.Size(120, 26)
        Me.DTSaleDate.TabIndex = 13
        '
        'LblSumRetail
        '
        Me.LblSumRetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumRetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumRetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumRetail.ForeColor = System.Drawing.Color.Black
        Me.LblSumRetail.Location = New System.Drawing.Point(219, 575)
        Me.LblSumRetail.Name = "LblSumRetail"
        Me.LblSumRetail.Size = New System.Drawing.Size(109, 23)
        Me.LblSumRetail.TabIndex = 67
        Me.LblSumRetail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChgRetail
        '
        Me.LblChgRetail.BackColor = System.Drawing.Color.White
        Me.LblChgRetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgRetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgRetail.ForeColor = System.Drawing.Color.Black
        Me.LblChgRetail.Location = New System.Drawing.Point(219, 553)
        Me.LblChgRetail.Name = "LblChgRetail"
        Me.LblChgRetail.Size = New System.Drawing.Size(109, 23)
        Me.LblChgRetail.TabIndex = 66
        Me.LblChgRetail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRtnRetail
        '
        Me.LblRtnRetail.BackColor = System.Drawing.Color.White
        Me.LblRtnRetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnRetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnRetail.ForeColor = System.Drawing.Color.Red
        Me.LblRtnRetail.Location = New System.Drawing.Point(219, 531)
        Me.LblRtnRetail.Name = "LblRtnRetail"
        Me.LblRtnRetail.Size = New System.Drawing.Size(109, 23)
        Me.LblRtnRetail.TabIndex = 65
        Me.LblRtnRetail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSaleRetail
        '
        Me.LblSaleRetail.BackColor = System.Drawing.Color.White
        Me.LblSaleRetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleRetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleRetail.ForeColor = System.Drawing.Color.Black
        Me.LblSaleRetail.Location = New System.Drawing.Point(219, 509)
        Me.LblSaleRetail.Name = "LblSaleRetail"
        Me.LblSaleRetail.Size = New System.Drawing.Size(109, 23)
        Me.LblSaleRetail.TabIndex = 64
        Me.LblSaleRetail.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(219, 487)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(109, 23)
        Me.Label16.TabIndex = 63
        Me.Label16.Text = "Retail"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(3, 487)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 23)
        Me.Label12.TabIndex = 62
        Me.Label12.Text = "Type"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblSumNetSale
        '
        Me.LblSumNetSale.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumNetSale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumNetSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumNetSale.ForeColor = System.Drawing.Color.Black
        Me.LblSumNetSale.Location = New System.Drawing.Point(435, 575)
        Me.LblSumNetSale.Name = "LblSumNetSale"
        Me.LblSumNetSale.Size = New System.Drawing.Size(107, 23)
        Me.LblSumNetSale.TabIndex = 59
        Me.LblSumNetSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSumQty
        '
        Me.LblSumQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumQty.ForeColor = System.Drawing.Color.Black
        Me.LblSumQty.Location = New System.Drawing.Point(111, 575)
        Me.LblSumQty.Name = "LblSumQty"
        Me.LblSumQty.Size = New System.Drawing.Size(109, 23)
        Me.LblSumQty.TabIndex = 58
        Me.LblSumQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChgNetSale
        '
        Me.LblChgNetSale.BackColor = System.Drawing.Color.White
        Me.LblChgNetSale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgNetSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgNetSale.ForeColor = System.Drawing.Color.Black
        Me.LblChgNetSale.Location = New System.Drawing.Point(435, 553)
        Me.LblChgNetSale.Name = "LblChgNetSale"
        Me.LblChgNetSale.Size = New System.Drawing.Size(107, 23)
        Me.LblChgNetSale.TabIndex = 57
        Me.LblChgNetSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChgQty
        '
        Me.LblChgQty.BackColor = System.Drawing.Color.White
        Me.LblChgQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgQty.ForeColor = System.Drawing.Color.Black
        Me.LblChgQty.Location = New System.Drawing.Point(111, 553)
        Me.LblChgQty.Name = "LblChgQty"
        Me.LblChgQty.Size = New System.Drawing.Size(109, 23)
        Me.LblChgQty.TabIndex = 56
        Me.LblChgQty.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.LblSumOnTop)
        Me.TabPage2.Controls.Add(Me.LblChgOnTop)
        Me.TabPage2.Controls.Add(Me.LblRtnOnTop)
        Me.TabPage2.Controls.Add(Me.LblSaleOnTop)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.ChkMonthlyPreview)
        Me.TabPage2.Controls.Add(Me.CmdPrintMonthly)
        Me.TabPage2.Controls.Add(Me.LblSumRetail)
        Me.TabPage2.Controls.Add(Me.LblChgRetail)
        Me.TabPage2.Controls.Add(Me.LblRtnRetail)
        Me.TabPage2.Controls.Add(Me.LblSaleRetail)
        Me.TabPage2.Controls.Add(Me.Label16)
        Me.TabPage2.Controls.Add(Me.Label12)
        Me.TabPage2.Controls.Add(Me.LblSumNetSale)
        Me.TabPage2.Controls.Add(Me.LblSumQty)
        Me.TabPage2.Controls.Add(Me.LblChgNetSale)
        Me.TabPage2.Controls.Add(Me.LblChgQty)
        Me.TabPage2.Controls.Add(Me.LblRtnNetSale)
        Me.TabPage2.Controls.Add(Me.LblRtnQty)
        Me.TabPage2.Controls.Add(Me.LblSaleNetSale)
        Me.TabPage2.Controls.Add(Me.LblSaleQty)
        Me.TabPage2.Controls.Add(Me.Label11)
        Me.TabPage2.Controls.Add(Me.Label10)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.fgShowSaleMonthly)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.CmbMonth)
        Me.TabPage2.Controls.Add(Me.CmbYear)
        Me.TabPage2.Controls.Add(Me.CmdShow)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(639, 601)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Monthly"
        '
        'LblSumOnTop
        '
        Me.LblSumOnTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumOnTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumOnTop.ForeColor = System.Drawing.Color.Black
        Me.LblSumOnTop.Location = New System.Drawing.Point(327, 575)
        Me.LblSumOnTop.Name = "LblSumOnTop"
        Me.LblSumOnTop.Size = New System.Drawing.Size(109, 23)
        Me.LblSumOnTop.TabIndex = 95
        Me.LblSumOnTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChgOnTop
        '
        Me.LblChgOnTop.BackColor = System.Drawing.Color.White
        Me.LblChgOnTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgOnTop.ForeColor = System.Drawing.Color.Black
        Me.LblChgOnTop.Location = New System.Drawing.Point(327, 553)
        Me.LblChgOnTop.Name = "LblChgOnTop"
        Me.LblChgOnTop.Size = New System.Drawing.Size(109, 23)
        Me.LblChgOnTop.TabIndex = 94
        Me.LblChgOnTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRtnOnTop
        '
        Me.LblRtnOnTop.BackColor = System.Drawing.Color.White
        Me.LblRtnOnTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnOnTop.ForeColor = System.Drawing.Color.Red
        Me.LblRtnOnTop.Location = New System.Drawing.Point(327, 531)
        Me.LblRtnOnTop.Name = "LblRtnOnTop"
        Me.LblRtnOnTop.Size = New System.Drawing.Size(109, 23)
        Me.LblRtnOnTop.TabIndex = 93
        Me.LblRtnOnTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSaleOnTop
        '
        Me.LblSaleOnTop.BackColor = System.Drawing.Color.White
        Me.LblSaleOnTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleOnTop.ForeColor = System.Drawing.Color.Black
        Me.LblSaleOnTop.Location = New System.Drawing.Point(327, 509)
        Me.LblSaleOnTop.Name = "LblSaleOnTop"
        Me.LblSaleOnTop.Size = New System.Drawing.Size(109, 23)
        Me.LblSaleOnTop.TabIndex = 92
        Me.LblSaleOnTop.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(327, 487)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(109, 23)
        Me.Label6.TabIndex = 91
        Me.Label6.Text = "OnTop"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkMonthlyPreview
        '
        Me.ChkMonthlyPreview.AutoSize = True
        Me.ChkMonthlyPreview.Location = New System.Drawing.Point(313, 8)
        Me.ChkMonthlyPreview.Name = "ChkMonthlyPreview"
        Me.ChkMonthlyPreview.Size = New System.Drawing.Size(88, 17)
        Me.ChkMonthlyPreview.TabIndex = 90
        Me.ChkMonthlyPreview.Text = "แสดงตัวอย่าง"
        Me.ChkMonthlyPreview.UseVisualStyleBackColor = True
        '
        'CmdPrintMonthly
        '
        Me.CmdPrintMonthly.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdPrintMonthly.Location = New System.Drawing.Point(313, 27)
        Me.CmdPrintMonthly.Name = "CmdPrintMonthly"
        Me.CmdPrintMonthly.Size = New System.Drawing.Size(102, 28)
        Me.CmdPrintMonthly.TabIndex = 89
        Me.CmdPrintMonthly.Text = "พิมพ์รายงาน"
        Me.CmdPrintMonthly.UseVisualStyleBackColor = True
        Me.CmdPrintMonthly.Visible = False
        '
        'LblRtnNetSale
        '
        Me.LblRtnNetSale.BackColor = System.Drawing.Color.White
        Me.LblRtnNetSale.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnNetSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnNetSale.ForeColor = System.Drawing.Color.Red
        Me.LblRtnNetSale.Location = New System.Drawing.Point(435, 531)
        Me.LblRtnNetSale.Name = "LblRtnNetSale"
        Me.LblRtnNetSale.Size = New System.Drawing.Size(107, 23)
        Me.LblRtnNetSale.TabIndex = 55
        Me.LblRtnNetSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbYear
        '
        Me.CmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbYear.FormattingEnabled = True
        Me.CmbYear.Location = New System.Drawing.Point(8, 27)
        Me.CmbYear.Name = "CmbYear"
        Me.CmbYear.Size = New System.Drawing.Size(90, 28)
        Me.CmbYear.TabIndex = 18
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TabPage1.Controls.Add(Me.TabControl2)
        Me.TabPage1.Controls.Add(Me.LblSumOnTopD)
        Me.TabPage1.Controls.Add(Me.LblChgOntopD)
        Me.TabPage1.Controls.Add(Me.LblRtnOnTopD)
        Me.TabPage1.Controls.Add(Me.LblSaleOnTopD)
        Me.TabPage1.Controls.Add(Me.Label20)
        Me.TabPage1.Controls.Add(Me.ChkDailyPreview)
        Me.TabPage1.Controls.Add(Me.CmdPrintDaily)
        Me.TabPage1.Controls.Add(Me.LblSumRetailD)
        Me.TabPage1.Controls.Add(Me.LblChgRetailD)
        Me.TabPage1.Controls.Add(Me.LblRtnRetailD)
        Me.TabPage1.Controls.Add(Me.LblSaleRetailD)
        Me.TabPage1.Controls.Add(Me.Label17)
        Me.TabPage1.Controls.Add(Me.Label18)
        Me.TabPage1.Controls.Add(Me.LblSumNetSaleD)
        Me.TabPage1.Controls.Add(Me.LblSumQtyD)
        Me.TabPage1.Controls.Add(Me.LblChgNetSaleD)
        Me.TabPage1.Controls.Add(Me.LblChgQtyD)
        Me.TabPage1.Controls.Add(Me.LblRtnNetSaleD)
        Me.TabPage1.Controls.Add(Me.LblRtnQtyD)
        Me.TabPage1.Controls.Add(Me.LblSaleNetSaleD)
        Me.TabPage1.Controls.Add(Me.LblSaleQtyD)
        Me.TabPage1.Controls.Add(Me.Label27)
        Me.TabPage1.Controls.Add(Me.Label28)
        Me.TabPage1.Controls.Add(Me.Label29)
        Me.TabPage1.Controls.Add(Me.Label30)
        Me.TabPage1.Controls.Add(Me.Label31)
        Me.TabPage1.Controls.Add(Me.Label32)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.LblGoodCode)
        Me.TabPage1.Controls.Add(Me.fgShowBillHD)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.DTSaleDate)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(639, 656)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Daily"
        '
        'LblSumOnTopD
        '
        Me.LblSumOnTopD.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblSumOnTopD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSumOnTopD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSumOnTopD.ForeColor = System.Drawing.Color.Black
        Me.LblSumOnTopD.Location = New System.Drawing.Point(327, 617)
        Me.LblSumOnTopD.Name = "LblSumOnTopD"
        Me.LblSumOnTopD.Size = New System.Drawing.Size(109, 23)
        Me.LblSumOnTopD.TabIndex = 100
        Me.LblSumOnTopD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChgOntopD
        '
        Me.LblChgOntopD.BackColor = System.Drawing.Color.White
        Me.LblChgOntopD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChgOntopD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChgOntopD.ForeColor = System.Drawing.Color.Black
        Me.LblChgOntopD.Location = New System.Drawing.Point(327, 595)
        Me.LblChgOntopD.Name = "LblChgOntopD"
        Me.LblChgOntopD.Size = New System.Drawing.Size(109, 23)
        Me.LblChgOntopD.TabIndex = 99
        Me.LblChgOntopD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRtnOnTopD
        '
        Me.LblRtnOnTopD.BackColor = System.Drawing.Color.White
        Me.LblRtnOnTopD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRtnOnTopD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRtnOnTopD.ForeColor = System.Drawing.Color.Red
        Me.LblRtnOnTopD.Location = New System.Drawing.Point(327, 573)
        Me.LblRtnOnTopD.Name = "LblRtnOnTopD"
        Me.LblRtnOnTopD.Size = New System.Drawing.Size(109, 23)
        Me.LblRtnOnTopD.TabIndex = 98
        Me.LblRtnOnTopD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblSaleOnTopD
        '
        Me.LblSaleOnTopD.BackColor = System.Drawing.Color.White
        Me.LblSaleOnTopD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblSaleOnTopD.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSaleOnTopD.ForeColor = System.Drawing.Color.Black
        Me.LblSaleOnTopD.Location = New System.Drawing.Point(327, 551)
        Me.LblSaleOnTopD.Name = "LblSaleOnTopD"
        Me.LblSaleOnTopD.Size = New System.Drawing.Size(109, 23)
        Me.LblSaleOnTopD.TabIndex = 97
        Me.LblSaleOnTopD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(327, 529)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(109, 23)
        Me.Label20.TabIndex = 96
        Me.Label20.Text = "OnTop"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ChkDailyPreview
        '
        Me.ChkDailyPreview.AutoSize = True
        Me.ChkDailyPreview.Location = New System.Drawing.Point(129, 7)
        Me.ChkDailyPreview.Name = "ChkDailyPreview"
        Me.ChkDailyPreview.Size = New System.Drawing.Size(88, 17)
        Me.ChkDailyPreview.TabIndex = 89
        Me.ChkDailyPreview.Text = "แสดงตัวอย่าง"
        Me.ChkDailyPreview.UseVisualStyleBackColor = True
        '
        'CmdPrintDaily
        '
        Me.CmdPrintDaily.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdPrintDaily.Location = New System.Drawing.Point(129, 23)
        Me.CmdPrintDaily.Name = "CmdPrintDaily"
        Me.CmdPrintDaily.Size = New System.Drawing.Size(102, 26)
        Me.CmdPrintDaily.TabIndex = 88
        Me.CmdPrintDaily.Text = "พิมพ์รายงาน"
        Me.CmdPrintDaily.UseVisualStyleBackColor = True
        Me.CmdPrintDaily.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(2, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(647, 682)
        Me.TabControl1.TabIndex = 1
        '
        'MnuRCSalesHD
        '
        Me.MnuRCSalesHD.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuPrintInvDup, Me.MnuPrintCNDup, Me.UploadSlipToolStripMenuItem, Me.MnuPrintSlipDup})
        Me.MnuRCSalesHD.Name = "MnuRC"
        Me.MnuRCSalesHD.Size = New System.Drawing.Size(154, 92)
        '
        'MnuPrintInvDup
        '
        Me.MnuPrintInvDup.Name = "MnuPrintInvDup"
        Me.MnuPrintInvDup.Size = New System.Drawing.Size(153, 22)
        Me.MnuPrintInvDup.Text = "พิมพ์ Invoice ซ้ำ"
        '
        'MnuPrintCNDup
        '
        Me.MnuPrintCNDup.Name = "MnuPrintCNDup"
        Me.MnuPrintCNDup.Size = New System.Drawing.Size(153, 22)
        Me.MnuPrintCNDup.Text = "พิมพ์ใบลดหนี้ซ้ำ"
        '
        'UploadSlipToolStripMenuItem
        '
        Me.UploadSlipToolStripMenuItem.Name = "UploadSlipToolStripMenuItem"
        Me.UploadSlipToolStripMenuItem.Size = New System.Drawing.Size(153, 22)
        Me.UploadSlipToolStripMenuItem.Text = "Upload Slip"
        '
        'MnuPrintSlipDup
        '
        Me.MnuPrintSlipDup.Name = "MnuPrintSlipDup"
        Me.MnuPrintSlipDup.Size = New System.Drawing.Size(153, 22)
        Me.MnuPrintSlipDup.Text = "พิมพ์ใบเสร็จสลิป"
        '
        'TabControl2
        '
        Me.TabControl2.Controls.Add(Me.TabPage3)
        Me.TabControl2.Controls.Add(Me.TabPage4)
        Me.TabControl2.Location = New System.Drawing.Point(3, 303)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(633, 223)
        Me.TabControl2.TabIndex = 101
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.fgShowBillDT)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(625, 197)
        Me.TabPage3.TabIndex = 0
        Me.TabPage3.Text = "สินค้า"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.fgPayment)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(380, 328)
        Me.TabPage4.TabIndex = 1
        Me.TabPage4.Text = "ช่องทางชำระเงิน"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'fgPayment
        '
        Me.fgPayment.AllowEditing = False
        Me.fgPayment.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgPayment.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgPayment.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgPayment.Location = New System.Drawing.Point(3, 3)
        Me.fgPayment.Name = "fgPayment"
        Me.fgPayment.Rows.DefaultSize = 21
        Me.fgPayment.Size = New System.Drawing.Size(374, 322)
        Me.fgPayment.StyleInfo = resources.GetString("fgPayment.StyleInfo")
        Me.fgPayment.TabIndex = 20
        '
        'FrmRptSale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(650, 672)
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "FrmRptSale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sale Report"
        CType(Me.fgShowSaleMonthly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgShowBillDT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgShowBillHD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.MnuRCSalesHD.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        CType(Me.fgPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
