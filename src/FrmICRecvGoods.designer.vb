Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmICRecvGoods
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmICRecvGoods))
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtSearchDocNo = New System.Windows.Forms.TextBox()
        Me.fgTrfItem = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LstInvNo = New System.Windows.Forms.ListBox()
        Me.LblQtyIn = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LblLockday = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.OptQtyMissed = New System.Windows.Forms.RadioButton()
        Me.OptQtyCorrect = New System.Windows.Forms.RadioButton()
        Me.CmdCancelTrfIn = New System.Windows.Forms.Button()
        Me.TxtTrfInDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdTrfIn = New System.Windows.Forms.Button()
        Me.LblTrfInDate = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblDocStatus = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblTrfOutDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblDocNo = New System.Windows.Forms.Label()
        Me.CmdCancelTrfInAPI = New System.Windows.Forms.Button()
        Me.CmdTrfInAPI = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.LblNoInv = New System.Windows.Forms.Label()
        CType(Me.fgTrfItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdFind
        '
        Me.CmdFind.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFind.Location = New System.Drawing.Point(203, 19)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(34, 24)
        Me.CmdFind.TabIndex = 114
        Me.CmdFind.Text = "..."
        Me.CmdFind.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(106, 16)
        Me.Label1.TabIndex = 113
        Me.Label1.Text = "เลขที่เอกสาร/บาร์โค้ด"
        '
        'TxtSearchDocNo
        '
        Me.TxtSearchDocNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtSearchDocNo.Location = New System.Drawing.Point(3, 20)
        Me.TxtSearchDocNo.Name = "TxtSearchDocNo"
        Me.TxtSearchDocNo.Size = New System.Drawing.Size(194, 26)
        Me.TxtSearchDocNo.TabIndex = 111
        '
        'fgTrfItem
        '
        Me.fgTrfItem.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgTrfItem.AllowEditing = False
        Me.fgTrfItem.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgTrfItem.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgTrfItem.ColumnInfo = "2,1,0,0,0,105,Columns:"
        Me.fgTrfItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgTrfItem.Location = New System.Drawing.Point(0, 195)
        Me.fgTrfItem.Name = "fgTrfItem"
        Me.fgTrfItem.Rows.Count = 1
        Me.fgTrfItem.Rows.DefaultSize = 21
        Me.fgTrfItem.Size = New System.Drawing.Size(833, 401)
        Me.fgTrfItem.StyleInfo = resources.GetString("fgTrfItem.StyleInfo")
        Me.fgTrfItem.TabIndex = 112
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblNoInv)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.LstInvNo)
        Me.GroupBox1.Controls.Add(Me.LblQtyIn)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.LblLockday)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.OptQtyMissed)
        Me.GroupBox1.Controls.Add(Me.OptQtyCorrect)
        Me.GroupBox1.Controls.Add(Me.CmdCancelTrfIn)
        Me.GroupBox1.Controls.Add(Me.TxtTrfInDate)
        Me.GroupBox1.Controls.Add(Me.CmdTrfIn)
        Me.GroupBox1.Controls.Add(Me.LblTrfInDate)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.LblDocStatus)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.LblTrfOutDate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.LblDocNo)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 53)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(810, 120)
        Me.GroupBox1.TabIndex = 115
        Me.GroupBox1.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.Location = New System.Drawing.Point(671, 11)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(63, 16)
        Me.Label7.TabIndex = 140
        Me.Label7.Text = "ใบกำกับภาษี"
        '
        'LstInvNo
        '
        Me.LstInvNo.FormattingEnabled = True
        Me.LstInvNo.Location = New System.Drawing.Point(674, 32)
        Me.LstInvNo.Name = "LstInvNo"
        Me.LstInvNo.Size = New System.Drawing.Size(120, 82)
        Me.LstInvNo.TabIndex = 139
        '
        'LblQtyIn
        '
        Me.LblQtyIn.BackColor = System.Drawing.Color.White
        Me.LblQtyIn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblQtyIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblQtyIn.Location = New System.Drawing.Point(548, 32)
        Me.LblQtyIn.Name = "LblQtyIn"
        Me.LblQtyIn.Size = New System.Drawing.Size(110, 25)
        Me.LblQtyIn.TabIndex = 138
        Me.LblQtyIn.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.Location = New System.Drawing.Point(544, 11)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(75, 16)
        Me.Label8.TabIndex = 137
        Me.Label8.Text = "จำนวนที่รับเข้า"
        '
        'LblLockday
        '
        Me.LblLockday.AutoSize = True
        Me.LblLockday.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblLockday.ForeColor = System.Drawing.Color.Red
        Me.LblLockday.Location = New System.Drawing.Point(9, 104)
        Me.LblLockday.Name = "LblLockday"
        Me.LblLockday.Size = New System.Drawing.Size(114, 13)
        Me.LblLockday.TabIndex = 134
        Me.LblLockday.Text = "เกินกำหนดรับสินค้า"
        Me.LblLockday.Visible = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(300, 96)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(94, 18)
        Me.ProgressBar1.TabIndex = 133
        Me.ProgressBar1.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(9, 61)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 16)
        Me.Label4.TabIndex = 132
        Me.Label4.Text = "จำนวนสินค้า"
        '
        'OptQtyMissed
        '
        Me.OptQtyMissed.AutoSize = True
        Me.OptQtyMissed.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.OptQtyMissed.Location = New System.Drawing.Point(92, 77)
        Me.OptQtyMissed.Name = "OptQtyMissed"
        Me.OptQtyMissed.Size = New System.Drawing.Size(86, 24)
        Me.OptQtyMissed.TabIndex = 1
        Me.OptQtyMissed.TabStop = True
        Me.OptQtyMissed.Text = "ไม่ถูกต้อง"
        Me.OptQtyMissed.UseVisualStyleBackColor = True
        '
        'OptQtyCorrect
        '
        Me.OptQtyCorrect.AutoSize = True
        Me.OptQtyCorrect.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.OptQtyCorrect.Location = New System.Drawing.Point(23, 77)
        Me.OptQtyCorrect.Name = "OptQtyCorrect"
        Me.OptQtyCorrect.Size = New System.Drawing.Size(69, 24)
        Me.OptQtyCorrect.TabIndex = 0
        Me.OptQtyCorrect.TabStop = True
        Me.OptQtyCorrect.Text = "ถูกต้อง"
        Me.OptQtyCorrect.UseVisualStyleBackColor = True
        '
        'CmdCancelTrfIn
        '
        Me.CmdCancelTrfIn.Enabled = False
        Me.CmdCancelTrfIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdCancelTrfIn.Location = New System.Drawing.Point(437, 67)
        Me.CmdCancelTrfIn.Name = "CmdCancelTrfIn"
        Me.CmdCancelTrfIn.Size = New System.Drawing.Size(106, 27)
        Me.CmdCancelTrfIn.TabIndex = 131
        Me.CmdCancelTrfIn.Text = "ยกเลิกรับโอนสินค้า"
        Me.CmdCancelTrfIn.UseVisualStyleBackColor = True
        '
        'TxtTrfInDate
        '
        Me.TxtTrfInDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtTrfInDate.Enabled = False
        Me.TxtTrfInDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtTrfInDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtTrfInDate.Location = New System.Drawing.Point(300, 68)
        Me.TxtTrfInDate.Name = "TxtTrfInDate"
        Me.TxtTrfInDate.Size = New System.Drawing.Size(120, 26)
        Me.TxtTrfInDate.TabIndex = 130
        Me.TxtTrfInDate.Value = New Date(2015, 9, 1, 0, 0, 0, 0)
        '
        'CmdTrfIn
        '
        Me.CmdTrfIn.Enabled = False
        Me.CmdTrfIn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdTrfIn.Location = New System.Drawing.Point(200, 67)
        Me.CmdTrfIn.Name = "CmdTrfIn"
        Me.CmdTrfIn.Size = New System.Drawing.Size(94, 27)
        Me.CmdTrfIn.TabIndex = 129
        Me.CmdTrfIn.Text = "รับโอนสินค้า"
        Me.CmdTrfIn.UseVisualStyleBackColor = True
        '
        'LblTrfInDate
        '
        Me.LblTrfInDate.BackColor = System.Drawing.Color.White
        Me.LblTrfInDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTrfInDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblTrfInDate.Location = New System.Drawing.Point(433, 32)
        Me.LblTrfInDate.Name = "LblTrfInDate"
        Me.LblTrfInDate.Size = New System.Drawing.Size(110, 25)
        Me.LblTrfInDate.TabIndex = 128
        Me.LblTrfInDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(429, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(60, 16)
        Me.Label6.TabIndex = 127
        Me.Label6.Text = "วันที่รับโอน"
        '
        'LblDocStatus
        '
        Me.LblDocStatus.BackColor = System.Drawing.Color.White
        Me.LblDocStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDocStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblDocStatus.Location = New System.Drawing.Point(317, 32)
        Me.LblDocStatus.Name = "LblDocStatus"
        Me.LblDocStatus.Size = New System.Drawing.Size(110, 25)
        Me.LblDocStatus.TabIndex = 126
        Me.LblDocStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(314, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 16)
        Me.Label5.TabIndex = 125
        Me.Label5.Text = "สถานะ"
        '
        'LblTrfOutDate
        '
        Me.LblTrfOutDate.BackColor = System.Drawing.Color.White
        Me.LblTrfOutDate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTrfOutDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblTrfOutDate.Location = New System.Drawing.Point(200, 32)
        Me.LblTrfOutDate.Name = "LblTrfOutDate"
        Me.LblTrfOutDate.Size = New System.Drawing.Size(110, 25)
        Me.LblTrfOutDate.TabIndex = 124
        Me.LblTrfOutDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(197, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 16)
        Me.Label3.TabIndex = 123
        Me.Label3.Text = "วันที่โอนออก"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(7, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 16)
        Me.Label2.TabIndex = 122
        Me.Label2.Text = "เลขที่เอกสาร"
        '
        'LblDocNo
        '
        Me.LblDocNo.BackColor = System.Drawing.Color.White
        Me.LblDocNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDocNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblDocNo.Location = New System.Drawing.Point(10, 32)
        Me.LblDocNo.Name = "LblDocNo"
        Me.LblDocNo.Size = New System.Drawing.Size(184, 25)
        Me.LblDocNo.TabIndex = 121
        Me.LblDocNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdCancelTrfInAPI
        '
        Me.CmdCancelTrfInAPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdCancelTrfInAPI.Location = New System.Drawing.Point(511, 21)
        Me.CmdCancelTrfInAPI.Name = "CmdCancelTrfInAPI"
        Me.CmdCancelTrfInAPI.Size = New System.Drawing.Size(106, 27)
        Me.CmdCancelTrfInAPI.TabIndex = 136
        Me.CmdCancelTrfInAPI.Text = "ยกเลิกสินค้า API"
        Me.CmdCancelTrfInAPI.UseVisualStyleBackColor = True
        Me.CmdCancelTrfInAPI.Visible = False
        '
        'CmdTrfInAPI
        '
        Me.CmdTrfInAPI.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdTrfInAPI.Location = New System.Drawing.Point(404, 21)
        Me.CmdTrfInAPI.Name = "CmdTrfInAPI"
        Me.CmdTrfInAPI.Size = New System.Drawing.Size(106, 27)
        Me.CmdTrfInAPI.TabIndex = 135
        Me.CmdTrfInAPI.Text = "รับสินค้า API"
        Me.CmdTrfInAPI.UseVisualStyleBackColor = True
        Me.CmdTrfInAPI.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(619, 20)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 116
        Me.Button1.Text = "Nest JSON"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'LblNoInv
        '
        Me.LblNoInv.AutoSize = True
        Me.LblNoInv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNoInv.ForeColor = System.Drawing.Color.Red
        Me.LblNoInv.Location = New System.Drawing.Point(192, 97)
        Me.LblNoInv.Name = "LblNoInv"
        Me.LblNoInv.Size = New System.Drawing.Size(107, 13)
        Me.LblNoInv.TabIndex = 141
        Me.LblNoInv.Text = "ไม่พบใบกำกับภาษี"
        Me.LblNoInv.Visible = False
        '
        'FrmICRecvGoods
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(833, 596)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmdCancelTrfInAPI)
        Me.Controls.Add(Me.CmdFind)
        Me.Controls.Add(Me.CmdTrfInAPI)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtSearchDocNo)
        Me.Controls.Add(Me.fgTrfItem)
        Me.Name = "FrmICRecvGoods"
        Me.Text = "รับสินค้า"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.fgTrfItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSearchDocNo As System.Windows.Forms.TextBox
    Friend WithEvents fgTrfItem As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblDocNo As System.Windows.Forms.Label
    Friend WithEvents LblDocStatus As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblTrfOutDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblTrfInDate As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmdTrfIn As System.Windows.Forms.Button
    Friend WithEvents TxtTrfInDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdCancelTrfIn As System.Windows.Forms.Button
    Friend WithEvents OptQtyMissed As System.Windows.Forms.RadioButton
    Friend WithEvents OptQtyCorrect As System.Windows.Forms.RadioButton
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents LblLockday As System.Windows.Forms.Label
    Friend WithEvents CmdTrfInAPI As System.Windows.Forms.Button
    Friend WithEvents CmdCancelTrfInAPI As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblQtyIn As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LstInvNo As System.Windows.Forms.ListBox
    Friend WithEvents LblNoInv As System.Windows.Forms.Label
End Class
End Namespace
