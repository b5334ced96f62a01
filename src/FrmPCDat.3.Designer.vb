Namespace POS
Partial Class FrmPCDat
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPCDat))
        Dim PrintStyle1 As C1.C1Schedule.Printing.PrintStyle = New C1.C1Schedule.Printing.PrintStyle()
        Dim PrintStyle2 As C1.C1Schedule.Printing.PrintStyle = New C1.C1Schedule.Printing.PrintStyle()
        Dim PrintStyle3 As C1.C1Schedule.Printing.PrintStyle = New C1.C1Schedule.Printing.PrintStyle()
        Dim PrintStyle4 As C1.C1Schedule.Printing.PrintStyle = New C1.C1Schedule.Printing.PrintStyle()
        Dim PrintStyle5 As C1.C1Schedule.Printing.PrintStyle = New C1.C1Schedule.Printing.PrintStyle()
        Me.LblSelectPC = New System.Windows.Forms.Label()
        Me.LblFullName = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CmbEmployee = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPageChkTime = New System.Windows.Forms.TabPage()
        Me.CmdFingerChkTime = New System.Windows.Forms.Button()
        Me.DTChkDate = New System.Windows.Forms.DateTimePicker()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CmbChooseDayType = New System.Windows.Forms.ComboBox()
        Me.LblCurBrch = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.fgShowChkTime = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdChkTime = New System.Windows.Forms.Button()
        Me.LblServerTime = New System.Windows.Forms.Label()
        Me.TabPageChkIn = New System.Windows.Forms.TabPage()
        Me.fgChkInShow = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LstChkInStopDate = New System.Windows.Forms.ListBox()
        Me.LstChkInStartDate = New System.Windows.Forms.ListBox()
        Me.CmbChkInPeriod = New System.Windows.Forms.ComboBox()
        Me.CmbChkInYear = New System.Windows.Forms.ComboBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CmdChkInShow = New System.Windows.Forms.Button()
        Me.TabPageViewTime = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Lbl_sick_day_bal = New System.Windows.Forms.Label()
        Me.Lbl_lea_day_bal = New System.Windows.Forms.Label()
        Me.Lbl_vac_day_bal = New System.Windows.Forms.Label()
        Me.Lbl_hol_day_bal = New System.Windows.Forms.Label()
        Me.Lbl_off_day_bal = New System.Windows.Forms.Label()
        Me.Lbl_sick_day_use = New System.Windows.Forms.Label()
        Me.Lbl_lea_day_use = New System.Windows.Forms.Label()
        Me.Lbl_vac_day_use = New System.Windows.Forms.Label()
        Me.Lbl_hol_day_use = New System.Windows.Forms.Label()
        Me.Lbl_off_day_use = New System.Windows.Forms.Label()
        Me.Lbl_sick_day = New System.Windows.Forms.Label()
        Me.Lbl_lea_day = New System.Windows.Forms.Label()
        Me.Lbl_vac_day = New System.Windows.Forms.Label()
        Me.Lbl_hol_day = New System.Windows.Forms.Label()
        Me.Lbl_off_day = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LstStopDate = New System.Windows.Forms.ListBox()
        Me.LstStartDate = New System.Windows.Forms.ListBox()
        Me.CmbPeriodDate = New System.Windows.Forms.ComboBox()
        Me.CmbYear = New System.Windows.Forms.ComboBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblOTTotal = New System.Windows.Forms.Label()
        Me.LblOutEarlyTotal = New System.Windows.Forms.Label()
        Me.LblInLateTotal = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.fgShowSalDay = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmdShowSalDay = New System.Windows.Forms.Button()
        Me.TabPageTimeTable = New System.Windows.Forms.TabPage()
        Me.CmdShowTimeTable = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.CmbTimeTableYear = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.CmbTimeTableMonth = New System.Windows.Forms.ComboBox()
        Me.C1SchedulePC = New C1.Win.C1Schedule.C1Schedule()
        Me.Panel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPageChkTime.SuspendLayout()
        CType(Me.fgShowChkTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageChkIn.SuspendLayout()
        CType(Me.fgChkInShow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageViewTime.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.fgShowSalDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPageTimeTable.SuspendLayout()
        CType(Me.C1SchedulePC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SchedulePC.DataStorage.AppointmentStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SchedulePC.DataStorage.CategoryStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SchedulePC.DataStorage.ContactStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SchedulePC.DataStorage.LabelStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SchedulePC.DataStorage.OwnerStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SchedulePC.DataStorage.ResourceStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.C1SchedulePC.DataStorage.StatusStorage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblSelectPC
        '
        Me.LblSelectPC.AutoSize = True
        Me.LblSelectPC.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblSelectPC.Location = New System.Drawing.Point(2, 0)
        Me.LblSelectPC.Name = "LblSelectPC"
        Me.LblSelectPC.Size = New System.Drawing.Size(65, 20)
        Me.LblSelectPC.TabIndex = 21
        Me.LblSelectPC.Text = "เลือก PC"
        '
        'LblFullName
        '
        Me.LblFullName.AutoSize = True
        Me.LblFullName.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblFullName.ForeColor = System.Drawing.Color.Blue
        Me.LblFullName.Location = New System.Drawing.Point(1, 19)
        Me.LblFullName.Name = "LblFullName"
        Me.LblFullName.Size = New System.Drawing.Size(126, 29)
        Me.LblFullName.TabIndex = 19
        Me.LblFullName.Text = "FullName"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'CmbEmployee
        '
        Me.CmbEmployee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbEmployee.FormattingEnabled = True
        Me.CmbEmployee.Location = New System.Drawing.Point(2, 23)
        Me.CmbEmployee.Name = "CmbEmployee"
        Me.CmbEmployee.Size = New System.Drawing.Size(211, 28)
        Me.CmbEmployee.TabIndex = 20
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TabControl1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 91)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1150, 493)
        Me.Panel1.TabIndex = 22
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPageChkIn)
        Me.TabControl1.Controls.Add(Me.TabPageChkTime)
        Me.TabControl1.Controls.Add(Me.TabPageViewTime)
        Me.TabControl1.Controls.Add(Me.TabPageTimeTable)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(1150, 493)
        Me.TabControl1.TabIndex = 19
        '
        'TabPageChkTime
        '
        Me.TabPageChkTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TabPageChkTime.Controls.Add(Me.CmdFingerChkTime)
        Me.TabPageChkTime.Controls.Add(Me.DTChkDate)
        Me.TabPageChkTime.Controls.Add(Me.Label11)
        Me.TabPageChkTime.Controls.Add(Me.CmbChooseDayType)
        Me.TabPageChkTime.Controls.Add(Me.LblCurBrch)
        Me.TabPageChkTime.Controls.Add(Me.Label6)
        Me.TabPageChkTime.Controls.Add(Me.fgShowChkTime)
        Me.TabPageChkTime.Controls.Add(Me.Label5)
        Me.TabPageChkTime.Controls.Add(Me.Label1)
        Me.TabPageChkTime.Controls.Add(Me.CmdChkTime)
        Me.TabPageChkTime.Controls.Add(Me.LblServerTime)
        Me.TabPageChkTime.Location = New System.Drawing.Point(4, 22)
        Me.TabPageChkTime.Name = "TabPageChkTime"
        Me.TabPageChkTime.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageChkTime.Size = New System.Drawing.Size(1142, 467)
        Me.TabPageChkTime.TabIndex = 0
        Me.TabPageChkTime.Text = "ลงเวลา"
        '
        'CmdFingerChkTime
        '
        Me.CmdFingerChkTime.Enabled = False
        Me.CmdFingerChkTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFingerChkTime.Image = My.Resources.Resources.fingerprints_icon_58921
        Me.CmdFingerChkTime.Location = New System.Drawing.Point(148, 116)
        Me.CmdFingerChkTime.Name = "CmdFingerChkTime"
        Me.CmdFingerChkTime.Size = New System.Drawing.Size(39, 42)
        Me.CmdFingerChkTime.TabIndex = 13
        Me.CmdFingerChkTime.UseVisualStyleBackColor = True
        '
        'DTChkDate
        '
        Me.DTChkDate.Enabled = False
        Me.DTChkDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTChkDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTChkDate.Location = New System.Drawing.Point(135, 167)
        Me.DTChkDate.Name = "DTChkDate"
        Me.DTChkDate.Size = New System.Drawing.Size(120, 26)
        Me.DTChkDate.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.Location = New System.Drawing.Point(6, 104)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(62, 20)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "เลือกกะ"
        '
        'CmbChooseDayType
        '
        Me.CmbChooseDayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChooseDayType.Enabled = False
        Me.CmbChooseDayType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbChooseDayType.FormattingEnabled = True
        Me.CmbChooseDayType.Location = New System.Drawing.Point(8, 127)
        Me.CmbChooseDayType.Name = "CmbChooseDayType"
        Me.CmbChooseDayType.Size = New System.Drawing.Size(121, 28)
        Me.CmbChooseDayType.TabIndex = 10
        '
        'LblCurBrch
        '
        Me.LblCurBrch.AutoSize = True
        Me.LblCurBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblCurBrch.ForeColor = System.Drawing.Color.Blue
        Me.LblCurBrch.Location = New System.Drawing.Point(245, 19)
        Me.LblCurBrch.Name = "LblCurBrch"
        Me.LblCurBrch.Size = New System.Drawing.Size(135, 29)
        Me.LblCurBrch.TabIndex = 9
        Me.LblCurBrch.Text = "CurBranch"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(4, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(126, 20)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "ข้อมูลลงเวลาวันที่"
        '
        'fgShowChkTime
        '
        Me.fgShowChkTime.AllowEditing = False
        Me.fgShowChkTime.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgShowChkTime.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.fgShowChkTime.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgShowChkTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgShowChkTime.Location = New System.Drawing.Point(3, 209)
        Me.fgShowChkTime.Name = "fgShowChkTime"
        Me.fgShowChkTime.Rows.DefaultSize = 25
        Me.fgShowChkTime.Size = New System.Drawing.Size(1136, 255)
        Me.fgShowChkTime.StyleInfo = resources.GetString("fgShowChkTime.StyleInfo")
        Me.fgShowChkTime.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 19)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(238, 29)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "ลงเวลาการทำงานสาขา"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(3, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(131, 29)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "เวลาปัจจุบัน"
        '
        'CmdChkTime
        '
        Me.CmdChkTime.Enabled = False
        Me.CmdChkTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdChkTime.Location = New System.Drawing.Point(135, 122)
        Me.CmdChkTime.Name = "CmdChkTime"
        Me.CmdChkTime.Size = New System.Drawing.Size(83, 36)
        Me.CmdChkTime.TabIndex = 3
        Me.CmdChkTime.Text = "ลงเวลา"
        Me.CmdChkTime.UseVisualStyleBackColor = True
        Me.CmdChkTime.Visible = False
        '
        'LblServerTime
        '
        Me.LblServerTime.AutoSize = True
        Me.LblServerTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblServerTime.ForeColor = System.Drawing.Color.Blue
        Me.LblServerTime.Location = New System.Drawing.Point(245, 59)
        Me.LblServerTime.Name = "LblServerTime"
        Me.LblServerTime.Size = New System.Drawing.Size(157, 29)
        Me.LblServerTime.TabIndex = 2
        Me.LblServerTime.Text = "Server Time"
        '
        'TabPageChkIn
        '
        Me.TabPageChkIn.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TabPageChkIn.Controls.Add(Me.fgChkInShow)
        Me.TabPageChkIn.Controls.Add(Me.Label13)
        Me.TabPageChkIn.Controls.Add(Me.Label18)
        Me.TabPageChkIn.Controls.Add(Me.LstChkInStopDate)
        Me.TabPageChkIn.Controls.Add(Me.LstChkInStartDate)
        Me.TabPageChkIn.Controls.Add(Me.CmbChkInPeriod)
        Me.TabPageChkIn.Controls.Add(Me.CmbChkInYear)
        Me.TabPageChkIn.Controls.Add(Me.Label20)
        Me.TabPageChkIn.Controls.Add(Me.CmdChkInShow)
        Me.TabPageChkIn.Location = New System.Drawing.Point(4, 22)
        Me.TabPageChkIn.Name = "TabPageChkIn"
        Me.TabPageChkIn.Size = New System.Drawing.Size(1142, 467)
        Me.TabPageChkIn.TabIndex = 3
        Me.TabPageChkIn.Text = "Check In"
        '
        'fgChkInShow
        '
        Me.fgChkInShow.AllowEditing = False
        Me.fgChkInShow.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgChkInShow.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.fgChkInShow.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgChkInShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgChkInShow.Location = New System.Drawing.Point(0, 181)
        Me.fgChkInShow.Name = "fgChkInShow"
        Me.fgChkInShow.Rows.DefaultSize = 25
        Me.fgChkInShow.Size = New System.Drawing.Size(1142, 286)
        Me.fgChkInShow.StyleInfo = resources.GetString("fgChkInShow.StyleInfo")
        Me.fgChkInShow.TabIndex = 25
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.Location = New System.Drawing.Point(6, 111)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(79, 20)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "ระหว่างวันที่"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.Location = New System.Drawing.Point(6, 57)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(18, 20)
        Me.Label18.TabIndex = 23
        Me.Label18.Text = "ปี"
        '
        'LstChkInStopDate
        '
        Me.LstChkInStopDate.FormattingEnabled = True
        Me.LstChkInStopDate.Location = New System.Drawing.Point(200, 95)
        Me.LstChkInStopDate.Name = "LstChkInStopDate"
        Me.LstChkInStopDate.Size = New System.Drawing.Size(120, 30)
        Me.LstChkInStopDate.TabIndex = 22
        Me.LstChkInStopDate.Visible = False
        '
        'LstChkInStartDate
        '
        Me.LstChkInStartDate.FormattingEnabled = True
        Me.LstChkInStartDate.Location = New System.Drawing.Point(200, 59)
        Me.LstChkInStartDate.Name = "LstChkInStartDate"
        Me.LstChkInStartDate.Size = New System.Drawing.Size(120, 30)
        Me.LstChkInStartDate.TabIndex = 21
        Me.LstChkInStartDate.Visible = False
        '
        'CmbChkInPeriod
        '
        Me.CmbChkInPeriod.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChkInPeriod.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbChkInPeriod.FormattingEnabled = True
        Me.CmbChkInPeriod.Location = New System.Drawing.Point(10, 134)
        Me.CmbChkInPeriod.Name = "CmbChkInPeriod"
        Me.CmbChkInPeriod.Size = New System.Drawing.Size(232, 28)
        Me.CmbChkInPeriod.TabIndex = 20
        '
        'CmbChkInYear
        '
        Me.CmbChkInYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChkInYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbChkInYear.FormattingEnabled = True
        Me.CmbChkInYear.Location = New System.Drawing.Point(10, 80)
        Me.CmbChkInYear.Name = "CmbChkInYear"
        Me.CmbChkInYear.Size = New System.Drawing.Size(121, 28)
        Me.CmbChkInYear.TabIndex = 19
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Blue
        Me.Label20.Location = New System.Drawing.Point(8, 13)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(264, 29)
        Me.Label20.TabIndex = 18
        Me.Label20.Text = "ตรวจสอบเวลา Check In"
        '
        'CmdChkInShow
        '
        Me.CmdChkInShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdChkInShow.Location = New System.Drawing.Point(248, 134)
        Me.CmdChkInShow.Name = "CmdChkInShow"
        Me.CmdChkInShow.Size = New System.Drawing.Size(100, 30)
        Me.CmdChkInShow.TabIndex = 17
        Me.CmdChkInShow.Text = "แสดงเวลา"
        Me.CmdChkInShow.UseVisualStyleBackColor = True
        '
        'TabPageViewTime
        '
        Me.TabPageViewTime.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TabPageViewTime.Controls.Add(Me.GroupBox2)
        Me.TabPageViewTime.Controls.Add(Me.Label3)
        Me.TabPageViewTime.Controls.Add(Me.Label2)
        Me.TabPageViewTime.Controls.Add(Me.LstStopDate)
        Me.TabPageViewTime.Controls.Add(Me.LstStartDate)
        Me.TabPageViewTime.Controls.Add(Me.CmbPeriodDate)
        Me.TabPageViewTime.Controls.Add(Me.CmbYear)
        Me.TabPageViewTime.Controls.Add(Me.GroupBox1)
        Me.TabPageViewTime.Controls.Add(Me.fgShowSalDay)
        Me.TabPageViewTime.Controls.Add(Me.Label4)
        Me.TabPageViewTime.Controls.Add(Me.CmdShowSalDay)
        Me.TabPageViewTime.Location = New System.Drawing.Point(4, 22)
        Me.TabPageViewTime.Name = "TabPageViewTime"
        Me.TabPageViewTime.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageViewTime.Size = New System.Drawing.Size(1142, 467)
        Me.TabPageViewTime.TabIndex = 1
        Me.TabPageViewTime.Text = "ตรวจสอบเวลา"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.Lbl_sick_day_bal)
        Me.GroupBox2.Controls.Add(Me.Lbl_lea_day_bal)
        Me.GroupBox2.Controls.Add(Me.Lbl_vac_day_bal)
        Me.GroupBox2.Controls.Add(Me.Lbl_hol_day_bal)
        Me.GroupBox2.Controls.Add(Me.Lbl_off_day_bal)
        Me.GroupBox2.Controls.Add(Me.Lbl_sick_day_use)
        Me.GroupBox2.Controls.Add(Me.Lbl_lea_day_use)
        Me.GroupBox2.Controls.Add(Me.Lbl_vac_day_use)
        Me.GroupBox2.Controls.Add(Me.Lbl_hol_day_use)
        Me.GroupBox2.Controls.Add(Me.Lbl_off_day_use)
        Me.GroupBox2.Controls.Add(Me.Lbl_sick_day)
        Me.GroupBox2.Controls.Add(Me.Lbl_lea_day)
        Me.GroupBox2.Controls.Add(Me.Lbl_vac_day)
        Me.GroupBox2.Controls.Add(Me.Lbl_hol_day)
        Me.GroupBox2.Controls.Add(Me.Lbl_off_day)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(546, 1)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(307, 165)
        Me.GroupBox2.TabIndex = 17
        Me.GroupBox2.TabStop = False
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label34.Location = New System.Drawing.Point(241, 16)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(60, 25)
        Me.Label34.TabIndex = 61
        Me.Label34.Text = "เหลือ"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label34.Visible = False
        '
        'Label35
        '
        Me.Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label35.Location = New System.Drawing.Point(182, 16)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(60, 25)
        Me.Label35.TabIndex = 60
        Me.Label35.Text = "ใช้ไป"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label36.Location = New System.Drawing.Point(123, 16)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(60, 25)
        Me.Label36.TabIndex = 59
        Me.Label36.Text = "สิทธิ์"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_sick_day_bal
        '
        Me.Lbl_sick_day_bal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lbl_sick_day_bal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_sick_day_bal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_sick_day_bal.Location = New System.Drawing.Point(241, 136)
        Me.Lbl_sick_day_bal.Name = "Lbl_sick_day_bal"
        Me.Lbl_sick_day_bal.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_sick_day_bal.TabIndex = 58
        Me.Lbl_sick_day_bal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_sick_day_bal.Visible = False
        '
        'Lbl_lea_day_bal
        '
        Me.Lbl_lea_day_bal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lbl_lea_day_bal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_lea_day_bal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_lea_day_bal.Location = New System.Drawing.Point(241, 112)
        Me.Lbl_lea_day_bal.Name = "Lbl_lea_day_bal"
        Me.Lbl_lea_day_bal.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_lea_day_bal.TabIndex = 57
        Me.Lbl_lea_day_bal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_lea_day_bal.Visible = False
        '
        'Lbl_vac_day_bal
        '
        Me.Lbl_vac_day_bal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_vac_day_bal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_vac_day_bal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_vac_day_bal.Location = New System.Drawing.Point(241, 88)
        Me.Lbl_vac_day_bal.Name = "Lbl_vac_day_bal"
        Me.Lbl_vac_day_bal.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_vac_day_bal.TabIndex = 56
        Me.Lbl_vac_day_bal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_vac_day_bal.Visible = False
        '
        'Lbl_hol_day_bal
        '
        Me.Lbl_hol_day_bal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_hol_day_bal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_hol_day_bal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_hol_day_bal.Location = New System.Drawing.Point(241, 64)
        Me.Lbl_hol_day_bal.Name = "Lbl_hol_day_bal"
        Me.Lbl_hol_day_bal.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_hol_day_bal.TabIndex = 55
        Me.Lbl_hol_day_bal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_hol_day_bal.Visible = False
        '
        'Lbl_off_day_bal
        '
        Me.Lbl_off_day_bal.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_off_day_bal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_off_day_bal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_off_day_bal.Location = New System.Drawing.Point(241, 40)
        Me.Lbl_off_day_bal.Name = "Lbl_off_day_bal"
        Me.Lbl_off_day_bal.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_off_day_bal.TabIndex = 54
        Me.Lbl_off_day_bal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Lbl_off_day_bal.Visible = False
        '
        'Lbl_sick_day_use
        '
        Me.Lbl_sick_day_use.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lbl_sick_day_use.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_sick_day_use.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_sick_day_use.Location = New System.Drawing.Point(182, 136)
        Me.Lbl_sick_day_use.Name = "Lbl_sick_day_use"
        Me.Lbl_sick_day_use.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_sick_day_use.TabIndex = 53
        Me.Lbl_sick_day_use.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_lea_day_use
        '
        Me.Lbl_lea_day_use.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lbl_lea_day_use.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_lea_day_use.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_lea_day_use.Location = New System.Drawing.Point(182, 112)
        Me.Lbl_lea_day_use.Name = "Lbl_lea_day_use"
        Me.Lbl_lea_day_use.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_lea_day_use.TabIndex = 52
        Me.Lbl_lea_day_use.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_vac_day_use
        '
        Me.Lbl_vac_day_use.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_vac_day_use.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_vac_day_use.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_vac_day_use.Location = New System.Drawing.Point(182, 88)
        Me.Lbl_vac_day_use.Name = "Lbl_vac_day_use"
        Me.Lbl_vac_day_use.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_vac_day_use.TabIndex = 51
        Me.Lbl_vac_day_use.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_hol_day_use
        '
        Me.Lbl_hol_day_use.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_hol_day_use.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_hol_day_use.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_hol_day_use.Location = New System.Drawing.Point(182, 64)
        Me.Lbl_hol_day_use.Name = "Lbl_hol_day_use"
        Me.Lbl_hol_day_use.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_hol_day_use.TabIndex = 50
        Me.Lbl_hol_day_use.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_off_day_use
        '
        Me.Lbl_off_day_use.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_off_day_use.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_off_day_use.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_off_day_use.Location = New System.Drawing.Point(182, 40)
        Me.Lbl_off_day_use.Name = "Lbl_off_day_use"
        Me.Lbl_off_day_use.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_off_day_use.TabIndex = 49
        Me.Lbl_off_day_use.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_sick_day
        '
        Me.Lbl_sick_day.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lbl_sick_day.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_sick_day.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_sick_day.Location = New System.Drawing.Point(123, 136)
        Me.Lbl_sick_day.Name = "Lbl_sick_day"
        Me.Lbl_sick_day.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_sick_day.TabIndex = 48
        Me.Lbl_sick_day.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_lea_day
        '
        Me.Lbl_lea_day.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Lbl_lea_day.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_lea_day.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_lea_day.Location = New System.Drawing.Point(123, 112)
        Me.Lbl_lea_day.Name = "Lbl_lea_day"
        Me.Lbl_lea_day.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_lea_day.TabIndex = 47
        Me.Lbl_lea_day.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_vac_day
        '
        Me.Lbl_vac_day.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_vac_day.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_vac_day.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_vac_day.Location = New System.Drawing.Point(123, 88)
        Me.Lbl_vac_day.Name = "Lbl_vac_day"
        Me.Lbl_vac_day.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_vac_day.TabIndex = 46
        Me.Lbl_vac_day.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_hol_day
        '
        Me.Lbl_hol_day.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_hol_day.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_hol_day.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_hol_day.Location = New System.Drawing.Point(123, 64)
        Me.Lbl_hol_day.Name = "Lbl_hol_day"
        Me.Lbl_hol_day.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_hol_day.TabIndex = 45
        Me.Lbl_hol_day.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Lbl_off_day
        '
        Me.Lbl_off_day.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Lbl_off_day.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Lbl_off_day.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Lbl_off_day.Location = New System.Drawing.Point(123, 40)
        Me.Lbl_off_day.Name = "Lbl_off_day"
        Me.Lbl_off_day.Size = New System.Drawing.Size(60, 25)
        Me.Lbl_off_day.TabIndex = 44
        Me.Lbl_off_day.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.Location = New System.Drawing.Point(4, 136)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(120, 25)
        Me.Label19.TabIndex = 43
        Me.Label19.Text = "ลาป่วย"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.Location = New System.Drawing.Point(4, 112)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(120, 25)
        Me.Label16.TabIndex = 42
        Me.Label16.Text = "ลากิจ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.Location = New System.Drawing.Point(4, 88)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(120, 25)
        Me.Label17.TabIndex = 41
        Me.Label17.Text = "วันหยุดพักร้อน"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.Location = New System.Drawing.Point(4, 64)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(120, 25)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = "วันหยุดประเพณี"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.Location = New System.Drawing.Point(4, 40)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 25)
        Me.Label12.TabIndex = 39
        Me.Label12.Text = "วันหยุดประจำ"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(4, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(79, 20)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "ระหว่างวันที่"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 20)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "ปี"
        '
        'LstStopDate
        '
        Me.LstStopDate.FormattingEnabled = True
        Me.LstStopDate.Location = New System.Drawing.Point(198, 95)
        Me.LstStopDate.Name = "LstStopDate"
        Me.LstStopDate.Size = New System.Drawing.Size(120, 30)
        Me.LstStopDate.TabIndex = 14
        Me.LstStopDate.Visible = False
        '
        'LstStartDate
        '
        Me.LstStartDate.FormattingEnabled = True
        Me.LstStartDate.Location = New System.Drawing.Point(198, 59)
        Me.LstStartDate.Name = "LstStartDate"
        Me.LstStartDate.Size = New System.Drawing.Size(120, 30)
        Me.LstStartDate.TabIndex = 13
        Me.LstStartDate.Visible = False
        '
        'CmbPeriodDate
        '
        Me.CmbPeriodDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPeriodDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbPeriodDate.FormattingEnabled = True
        Me.CmbPeriodDate.Location = New System.Drawing.Point(8, 134)
        Me.CmbPeriodDate.Name = "CmbPeriodDate"
        Me.CmbPeriodDate.Size = New System.Drawing.Size(232, 28)
        Me.CmbPeriodDate.TabIndex = 12
        '
        'CmbYear
        '
        Me.CmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbYear.FormattingEnabled = True
        Me.CmbYear.Location = New System.Drawing.Point(8, 80)
        Me.CmbYear.Name = "CmbYear"
        Me.CmbYear.Size = New System.Drawing.Size(121, 28)
        Me.CmbYear.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.LblOTTotal)
        Me.GroupBox1.Controls.Add(Me.LblOutEarlyTotal)
        Me.GroupBox1.Controls.Add(Me.LblInLateTotal)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label47)
        Me.GroupBox1.Controls.Add(Me.Label46)
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Location = New System.Drawing.Point(366, 76)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(180, 90)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        '
        'LblOTTotal
        '
        Me.LblOTTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblOTTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblOTTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblOTTotal.Location = New System.Drawing.Point(69, 61)
        Me.LblOTTotal.Name = "LblOTTotal"
        Me.LblOTTotal.Size = New System.Drawing.Size(51, 25)
        Me.LblOTTotal.TabIndex = 48
        Me.LblOTTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblOutEarlyTotal
        '
        Me.LblOutEarlyTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblOutEarlyTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblOutEarlyTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblOutEarlyTotal.Location = New System.Drawing.Point(69, 37)
        Me.LblOutEarlyTotal.Name = "LblOutEarlyTotal"
        Me.LblOutEarlyTotal.Size = New System.Drawing.Size(51, 25)
        Me.LblOutEarlyTotal.TabIndex = 47
        Me.LblOutEarlyTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblInLateTotal
        '
        Me.LblInLateTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblInLateTotal.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblInLateTotal.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblInLateTotal.Location = New System.Drawing.Point(69, 13)
        Me.LblInLateTotal.Name = "LblInLateTotal"
        Me.LblInLateTotal.Size = New System.Drawing.Size(51, 25)
        Me.LblInLateTotal.TabIndex = 46
        Me.LblInLateTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.Location = New System.Drawing.Point(119, 61)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(55, 25)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "ชั่วโมง"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.Location = New System.Drawing.Point(119, 37)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(55, 25)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "นาที"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.Location = New System.Drawing.Point(119, 13)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 25)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "นาที"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label47
        '
        Me.Label47.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label47.Location = New System.Drawing.Point(6, 61)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(64, 25)
        Me.Label47.TabIndex = 42
        Me.Label47.Text = "OT รวม"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label46
        '
        Me.Label46.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label46.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label46.Location = New System.Drawing.Point(6, 37)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(64, 25)
        Me.Label46.TabIndex = 41
        Me.Label46.Text = "ออกก่อน"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label45
        '
        Me.Label45.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label45.Location = New System.Drawing.Point(6, 13)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(64, 25)
        Me.Label45.TabIndex = 40
        Me.Label45.Text = "เข้าสาย"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'fgShowSalDay
        '
        Me.fgShowSalDay.AllowEditing = False
        Me.fgShowSalDay.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgShowSalDay.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.fgShowSalDay.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgShowSalDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgShowSalDay.Location = New System.Drawing.Point(3, 224)
        Me.fgShowSalDay.Name = "fgShowSalDay"
        Me.fgShowSalDay.Rows.DefaultSize = 25
        Me.fgShowSalDay.Size = New System.Drawing.Size(1136, 240)
        Me.fgShowSalDay.StyleInfo = resources.GetString("fgShowSalDay.StyleInfo")
        Me.fgShowSalDay.TabIndex = 6
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(6, 13)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(260, 29)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "ตรวจสอบเวลาการทำงาน"
        '
        'CmdShowSalDay
        '
        Me.CmdShowSalDay.Enabled = False
        Me.CmdShowSalDay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdShowSalDay.Location = New System.Drawing.Point(246, 134)
        Me.CmdShowSalDay.Name = "CmdShowSalDay"
        Me.CmdShowSalDay.Size = New System.Drawing.Size(100, 30)
        Me.CmdShowSalDay.TabIndex = 2
        Me.CmdShowSalDay.Text = "แสดงเวลา"
        Me.CmdShowSalDay.UseVisualStyleBackColor = True
        '
        'TabPageTimeTable
        '
        Me.TabPageTimeTable.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.TabPageTimeTable.Controls.Add(Me.CmdShowTimeTable)
        Me.TabPageTimeTable.Controls.Add(Me.Label10)
        Me.TabPageTimeTable.Controls.Add(Me.CmbTimeTableYear)
        Me.TabPageTimeTable.Controls.Add(Me.Label9)
        Me.TabPageTimeTable.Controls.Add(Me.CmbTimeTableMonth)
        Me.TabPageTimeTable.Controls.Add(Me.C1SchedulePC)
        Me.TabPageTimeTable.Location = New System.Drawing.Point(4, 22)
        Me.TabPageTimeTable.Name = "TabPageTimeTable"
        Me.TabPageTimeTable.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTimeTable.Size = New System.Drawing.Size(1142, 467)
        Me.TabPageTimeTable.TabIndex = 2
        Me.TabPageTimeTable.Text = "ตารางเข้างาน"
        '
        'CmdShowTimeTable
        '
        Me.CmdShowTimeTable.Enabled = False
        Me.CmdShowTimeTable.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdShowTimeTable.Location = New System.Drawing.Point(296, 18)
        Me.CmdShowTimeTable.Name = "CmdShowTimeTable"
        Me.CmdShowTimeTable.Size = New System.Drawing.Size(74, 30)
        Me.CmdShowTimeTable.TabIndex = 20
        Me.CmdShowTimeTable.Text = "แสดง"
        Me.CmdShowTimeTable.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.Location = New System.Drawing.Point(174, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(18, 20)
        Me.Label10.TabIndex = 19
        Me.Label10.Text = "ปี"
        '
        'CmbTimeTableYear
        '
        Me.CmbTimeTableYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTimeTableYear.Enabled = False
        Me.CmbTimeTableYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbTimeTableYear.FormattingEnabled = True
        Me.CmbTimeTableYear.Location = New System.Drawing.Point(198, 19)
        Me.CmbTimeTableYear.Name = "CmbTimeTableYear"
        Me.CmbTimeTableYear.Size = New System.Drawing.Size(81, 28)
        Me.CmbTimeTableYear.TabIndex = 18
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(6, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 20)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "เดือน"
        '
        'CmbTimeTableMonth
        '
        Me.CmbTimeTableMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbTimeTableMonth.Enabled = False
        Me.CmbTimeTableMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbTimeTableMonth.FormattingEnabled = True
        Me.CmbTimeTableMonth.Location = New System.Drawing.Point(50, 19)
        Me.CmbTimeTableMonth.Name = "CmbTimeTableMonth"
        Me.CmbTimeTableMonth.Size = New System.Drawing.Size(121, 28)
        Me.CmbTimeTableMonth.TabIndex = 16
        '
        'C1SchedulePC
        '
        Me.C1SchedulePC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.C1SchedulePC.CalendarInfo.CultureInfo = New System.Globalization.CultureInfo("th-TH")
        Me.C1SchedulePC.CalendarInfo.DateFormatString = "d/M/yyyy"
        Me.C1SchedulePC.CalendarInfo.EndDayTime = System.TimeSpan.Parse("19:00:00")
        Me.C1SchedulePC.CalendarInfo.FirstDate = New Date(2021, 3, 1, 0, 0, 0, 0)
        Me.C1SchedulePC.CalendarInfo.LastDate = New Date(2021, 3, 31, 0, 0, 0, 0)
        Me.C1SchedulePC.CalendarInfo.StartDayTime = System.TimeSpan.Parse("07:00:00")
        Me.C1SchedulePC.CalendarInfo.TimeScale = System.TimeSpan.Parse("00:30:00")
        Me.C1SchedulePC.CalendarInfo.WeekStart = System.DayOfWeek.Sunday
        Me.C1SchedulePC.CalendarInfo.WorkDays.AddRange(New System.DayOfWeek() {System.DayOfWeek.Monday, System.DayOfWeek.Tuesday, System.DayOfWeek.Wednesday, System.DayOfWeek.Thursday, System.DayOfWeek.Friday})
        Me.C1SchedulePC.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.C1SchedulePC.Enabled = False
        Me.C1SchedulePC.GroupPageSize = 2
        Me.C1SchedulePC.Location = New System.Drawing.Point(3, 67)
        Me.C1SchedulePC.Name = "C1SchedulePC"
        PrintStyle1.Description = "Daily Style"
        PrintStyle1.PreviewImage = CType(resources.GetObject("PrintStyle1.PreviewImage"), System.Drawing.Image)
        PrintStyle1.StyleName = "Daily"
        PrintStyle1.StyleSource = "day.c1d"
        PrintStyle2.Description = "Weekly Style"
        PrintStyle2.PreviewImage = CType(resources.GetObject("PrintStyle2.PreviewImage"), System.Drawing.Image)
        PrintStyle2.StyleName = "Week"
        PrintStyle2.StyleSource = "week.c1d"
        PrintStyle3.Description = "Monthly Style"
        PrintStyle3.PreviewImage = CType(resources.GetObject("PrintStyle3.PreviewImage"), System.Drawing.Image)
        PrintStyle3.StyleName = "Month"
        PrintStyle3.StyleSource = "month.c1d"
        PrintStyle4.Description = "Details Style"
        PrintStyle4.PreviewImage = CType(resources.GetObject("PrintStyle4.PreviewImage"), System.Drawing.Image)
        PrintStyle4.StyleName = "Details"
        PrintStyle4.StyleSource = "details.c1d"
        PrintStyle5.Context = C1.C1Schedule.Printing.PrintContextType.Appointment
        PrintStyle5.Description = "Memo Style"
        PrintStyle5.PreviewImage = CType(resources.GetObject("PrintStyle5.PreviewImage"), System.Drawing.Image)
        PrintStyle5.StyleName = "Memo"
        PrintStyle5.StyleSource = "memo.c1d"
        Me.C1SchedulePC.PrintInfo.PrintStyles.AddRange(New C1.C1Schedule.Printing.PrintStyle() {PrintStyle1, PrintStyle2, PrintStyle3, PrintStyle4, PrintStyle5})
        Me.C1SchedulePC.ShowTitle = False
        Me.C1SchedulePC.Size = New System.Drawing.Size(1136, 397)
        Me.C1SchedulePC.TabIndex = 1
        Me.C1SchedulePC.Theme.XmlDefinition = resources.GetString("resource.XmlDefinition")
        Me.C1SchedulePC.ViewType = C1.Win.C1Schedule.ScheduleViewEnum.MonthView
        Me.C1SchedulePC.VisualStyle = C1.Win.C1Schedule.UI.VisualStyle.Custom
        '
        'FrmPCDat
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1150, 584)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.LblSelectPC)
        Me.Controls.Add(Me.LblFullName)
        Me.Controls.Add(Me.CmbEmployee)
        Me.Name = "FrmPCDat"
        Me.Text = "PC Data"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPageChkTime.ResumeLayout(False)
        Me.TabPageChkTime.PerformLayout()
        CType(Me.fgShowChkTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageChkIn.ResumeLayout(False)
        Me.TabPageChkIn.PerformLayout()
        CType(Me.fgChkInShow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageViewTime.ResumeLayout(False)
        Me.TabPageViewTime.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.fgShowSalDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPageTimeTable.ResumeLayout(False)
        Me.TabPageTimeTable.PerformLayout()
        CType(Me.C1SchedulePC.DataStorage.AppointmentStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SchedulePC.DataStorage.CategoryStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SchedulePC.DataStorage.ContactStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SchedulePC.DataStorage.LabelStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SchedulePC.DataStorage.OwnerStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SchedulePC.DataStorage.ResourceStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SchedulePC.DataStorage.StatusStorage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.C1SchedulePC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
