Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBillVoid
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBillVoid))
        Me.Label3 = New System.Windows.Forms.Label
        Me.DTRtnDate = New System.Windows.Forms.DateTimePicker
        Me.CmdSearchRefNo = New System.Windows.Forms.Button
        Me.CmdRun = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.LblNewGoodID = New System.Windows.Forms.Label
        Me.LblNewGoodCode = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtNewGoodBarcode = New System.Windows.Forms.TextBox
        Me.ChkChange = New System.Windows.Forms.RadioButton
        Me.ChkReturn = New System.Windows.Forms.RadioButton
        Me.LblGoodCode = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.CmdSearchChangeGood = New System.Windows.Forms.Button
        Me.CmbChangeType = New System.Windows.Forms.ComboBox
        Me.LblNewGoodRetail = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtNewGoodDisc = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.LblBarcode = New System.Windows.Forms.Label
        Me.TxtBarcodeScan = New System.Windows.Forms.TextBox
        Me.fgBill = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.GroupBox1.SuspendLayout()
        CType(Me.fgBill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(430, 372)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 16)
        Me.Label3.TabIndex = 46
        Me.Label3.Text = "วันที่คืน/เปลี่ยน"
        '
        'DTRtnDate
        '
        Me.DTRtnDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTRtnDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTRtnDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTRtnDate.Location = New System.Drawing.Point(433, 391)
        Me.DTRtnDate.Name = "DTRtnDate"
        Me.DTRtnDate.Size = New System.Drawing.Size(120, 26)
        Me.DTRtnDate.TabIndex = 45
        Me.DTRtnDate.Value = New Date(2015, 7, 27, 0, 0, 0, 0)
        '
        'CmdSearchRefNo
        '
        Me.CmdSearchRefNo.Location = New System.Drawing.Point(204, 23)
        Me.CmdSearchRefNo.Name = "CmdSearchRefNo"
        Me.CmdSearchRefNo.Size = New System.Drawing.Size(26, 23)
        Me.CmdSearchRefNo.TabIndex = 44
        Me.CmdSearchRefNo.Text = "..."
        Me.CmdSearchRefNo.UseVisualStyleBackColor = True
        '
        'CmdRun
        '
        Me.CmdRun.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdRun.Location = New System.Drawing.Point(433, 423)
        Me.CmdRun.Name = "CmdRun"
        Me.CmdRun.Size = New System.Drawing.Size(102, 26)
        Me.CmdRun.TabIndex = 43
        Me.CmdRun.Text = "คืน/เปลี่ยนสินค้า"
        Me.CmdRun.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(28, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 16)
        Me.Label2.TabIndex = 23
        Me.Label2.Text = "รหัสสินค้าที่เปลี่ยน"
        '
        'LblNewGoodID
        '
        Me.LblNewGoodID.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNewGoodID.Location = New System.Drawing.Point(213, 44)
        Me.LblNewGoodID.Name = "LblNewGoodID"
        Me.LblNewGoodID.Size = New System.Drawing.Size(56, 18)
        Me.LblNewGoodID.TabIndex = 22
        Me.LblNewGoodID.Text = "GoodID"
        Me.LblNewGoodID.Visible = False
        '
        'LblNewGoodCode
        '
        Me.LblNewGoodCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblNewGoodCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNewGoodCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNewGoodCode.Location = New System.Drawing.Point(157, 88)
        Me.LblNewGoodCode.Name = "LblNewGoodCode"
        Me.LblNewGoodCode.Size = New System.Drawing.Size(194, 18)
        Me.LblNewGoodCode.TabIndex = 21
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(28, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(126, 16)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Barcode สินค้าที่เปลี่ยน"
        '
        'TxtNewGoodBarcode
        '
        Me.TxtNewGoodBarcode.Enabled = False
        Me.TxtNewGoodBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtNewGoodBarcode.Location = New System.Drawing.Point(157, 65)
        Me.TxtNewGoodBarcode.Name = "TxtNewGoodBarcode"
        Me.TxtNewGoodBarcode.Size = New System.Drawing.Size(162, 20)
        Me.TxtNewGoodBarcode.TabIndex = 19
        '
        'ChkChange
        '
        Me.ChkChange.AutoSize = True
        Me.ChkChange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkChange.Location = New System.Drawing.Point(11, 42)
        Me.ChkChange.Name = "ChkChange"
        Me.ChkChange.Size = New System.Drawing.Size(81, 20)
        Me.ChkChange.TabIndex = 18
        Me.ChkChange.Text = "เปลี่ยนสินค้า"
        Me.ChkChange.UseVisualStyleBackColor = True
        '
        'ChkReturn
        '
        Me.ChkReturn.AutoSize = True
        Me.ChkReturn.Checked = True
        Me.ChkReturn.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkReturn.Location = New System.Drawing.Point(11, 19)
        Me.ChkReturn.Name = "ChkReturn"
        Me.ChkReturn.Size = New System.Drawing.Size(66, 20)
        Me.ChkReturn.TabIndex = 17
        Me.ChkReturn.TabStop = True
        Me.ChkReturn.Text = "คืนสินค้า"
        Me.ChkReturn.UseVisualStyleBackColor = True
        '
        'LblGoodCode
        '
        Me.LblGoodCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblGoodCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblGoodCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblGoodCode.ForeColor = System.Drawing.Color.Blue
        Me.LblGoodCode.Location = New System.Drawing.Point(4, 53)
        Me.LblGoodCode.Name = "LblGoodCode"
        Me.LblGoodCode.Size = New System.Drawing.Size(645, 23)
        Me.LblGoodCode.TabIndex = 41
        Me.LblGoodCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(29, 112)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(91, 16)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "ประเภทการเปลี่ยน"
        '
        'CmdSearchChangeGood
        '
        Me.CmdSearchChangeGood.Location = New System.Drawing.Point(325, 63)
        Me.CmdSearchChangeGood.Name = "CmdSearchChangeGood"
        Me.CmdSearchChangeGood.Size = New System.Drawing.Size(26, 23)
        Me.CmdSearchChangeGood.TabIndex = 27
        Me.CmdSearchChangeGood.Text = "..."
        Me.CmdSearchChangeGood.UseVisualStyleBackColor = True
        '
        'CmbChangeType
        '
        Me.CmbChangeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbChangeType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbChangeType.FormattingEnabled = True
        Me.CmbChangeType.Location = New System.Drawing.Point(157, 109)
        Me.CmbChangeType.Name = "CmbChangeType"
        Me.CmbChangeType.Size = New System.Drawing.Size(183, 24)
        Me.CmbChangeType.TabIndex = 27
        '
        'LblNewGoodRetail
        '
        Me.LblNewGoodRetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblNewGoodRetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNewGoodRetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNewGoodRetail.Location = New System.Drawing.Point(357, 88)
        Me.LblNewGoodRetail.Name = "LblNewGoodRetail"
        Me.LblNewGoodRetail.Size = New System.Drawing.Size(60, 18)
        Me.LblNewGoodRetail.TabIndex = 26
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(357, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(56, 16)
        Me.Label4.TabIndex = 25
        Me.Label4.Text = "ส่วนลด %"
        '
        'TxtNewGoodDisc
        '
        Me.TxtNewGoodDisc.Enabled = False
        Me.TxtNewGoodDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtNewGoodDisc.Location = New System.Drawing.Point(357, 65)
        Me.TxtNewGoodDisc.Name = "TxtNewGoodDisc"
        Me.TxtNewGoodDisc.Size = New System.Drawing.Size(60, 20)
        Me.TxtNewGoodDisc.TabIndex = 24
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.CmdSearchChangeGood)
        Me.GroupBox1.Controls.Add(Me.CmbChangeType)
        Me.GroupBox1.Controls.Add(Me.LblNewGoodRetail)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TxtNewGoodDisc)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.LblNewGoodID)
        Me.GroupBox1.Controls.Add(Me.LblNewGoodCode)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.TxtNewGoodBarcode)
        Me.GroupBox1.Controls.Add(Me.ChkChange)
        Me.GroupBox1.Controls.Add(Me.ChkReturn)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 307)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(423, 142)
        Me.GroupBox1.TabIndex = 42
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "เลือก"
        '
        'LblBarcode
        '
        Me.LblBarcode.AutoSize = True
        Me.LblBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBarcode.Location = New System.Drawing.Point(1, 6)
        Me.LblBarcode.Name = "LblBarcode"
        Me.LblBarcode.Size = New System.Drawing.Size(47, 16)
        Me.LblBarcode.TabIndex = 40
        Me.LblBarcode.Text = "Bill No"
        '
        'TxtBarcodeScan
        '
        Me.TxtBarcodeScan.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtBarcodeScan.Location = New System.Drawing.Point(4, 25)
        Me.TxtBarcodeScan.Name = "TxtBarcodeScan"
        Me.TxtBarcodeScan.Size = New System.Drawing.Size(194, 20)
        Me.TxtBarcodeScan.TabIndex = 38
        '
        'fgBill
        '
        Me.fgBill.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgBill.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgBill.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgBill.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgBill.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgBill.Location = New System.Drawing.Point(4, 79)
        Me.fgBill.Name = "fgBill"
        Me.fgBill.Rows.DefaultSize = 21
        Me.fgBill.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgBill.Size = New System.Drawing.Size(645, 222)
        Me.fgBill.StyleInfo = resources.GetString("fgBill.StyleInfo")
        Me.fgBill.TabIndex = 39
        '
        'FrmBillVoid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(676, 537)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DTRtnDate)
        Me.Controls.Add(Me.CmdSearchRefNo)
        Me.Controls.Add(Me.CmdRun)
        Me.Controls.Add(Me.LblGoodCode)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.LblBarcode)
        Me.Controls.Add(Me.TxtBarcodeScan)
        Me.Controls.Add(Me.fgBill)
        Me.Name = "FrmBillVoid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Bill Void"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.fgBill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DTRtnDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdSearchRefNo As System.Windows.Forms.Button
    Friend WithEvents CmdRun As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblNewGoodID As System.Windows.Forms.Label
    Friend WithEvents LblNewGoodCode As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtNewGoodBarcode As System.Windows.Forms.TextBox
    Friend WithEvents ChkChange As System.Windows.Forms.RadioButton
    Friend WithEvents ChkReturn As System.Windows.Forms.RadioButton
    Friend WithEvents LblGoodCode As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmdSearchChangeGood As System.Windows.Forms.Button
    Friend WithEvents CmbChangeType As System.Windows.Forms.ComboBox
    Friend WithEvents LblNewGoodRetail As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents TxtNewGoodDisc As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents LblBarcode As System.Windows.Forms.Label
    Friend WithEvents TxtBarcodeScan As System.Windows.Forms.TextBox
    Friend WithEvents fgBill As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
