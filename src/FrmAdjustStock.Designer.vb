Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdjustStock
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdjustStock))
        Me.ChkShowDetail = New System.Windows.Forms.CheckBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LblStatusTxtFile = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.CmdUploadFile = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblDocStatus = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblDocNo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.DTDocDate = New System.Windows.Forms.DateTimePicker()
        Me.ToolStripExit = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripFind = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripNew = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TxtRemark = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmbBrch = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DTCountDate = New System.Windows.Forms.DateTimePicker()
        Me.fgCountStk = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.CmdAdjStk = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ToolStrip1.SuspendLayout()
        CType(Me.fgCountStk, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'ChkShowDetail
        '
        Me.ChkShowDetail.AutoSize = True
        Me.ChkShowDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkShowDetail.Location = New System.Drawing.Point(4, 146)
        Me.ChkShowDetail.Name = "ChkShowDetail"
        Me.ChkShowDetail.Size = New System.Drawing.Size(98, 20)
        Me.ChkShowDetail.TabIndex = 98
        Me.ChkShowDetail.Text = "Show Detail"
        Me.ChkShowDetail.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.Location = New System.Drawing.Point(393, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 16)
        Me.Label7.TabIndex = 96
        Me.Label7.Text = "สถานะ TextFile"
        '
        'LblStatusTxtFile
        '
        Me.LblStatusTxtFile.BackColor = System.Drawing.Color.White
        Me.LblStatusTxtFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStatusTxtFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblStatusTxtFile.ForeColor = System.Drawing.Color.Black
        Me.LblStatusTxtFile.Location = New System.Drawing.Point(396, 54)
        Me.LblStatusTxtFile.Name = "LblStatusTxtFile"
        Me.LblStatusTxtFile.Size = New System.Drawing.Size(126, 27)
        Me.LblStatusTxtFile.TabIndex = 95
        Me.LblStatusTxtFile.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(528, 83)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(120, 18)
        Me.ProgressBar1.TabIndex = 94
        Me.ProgressBar1.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'CmdUploadFile
        '
        Me.CmdUploadFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdUploadFile.Location = New System.Drawing.Point(528, 53)
        Me.CmdUploadFile.Name = "CmdUploadFile"
        Me.CmdUploadFile.Size = New System.Drawing.Size(120, 27)
        Me.CmdUploadFile.TabIndex = 93
        Me.CmdUploadFile.Text = "Upload Text File"
        Me.CmdUploadFile.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(261, 34)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(72, 16)
        Me.Label6.TabIndex = 92
        Me.Label6.Text = "สถานะเอกสาร"
        '
        'LblDocStatus
        '
        Me.LblDocStatus.BackColor = System.Drawing.Color.White
        Me.LblDocStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDocStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblDocStatus.ForeColor = System.Drawing.Color.Black
        Me.LblDocStatus.Location = New System.Drawing.Point(264, 54)
        Me.LblDocStatus.Name = "LblDocStatus"
        Me.LblDocStatus.Size = New System.Drawing.Size(126, 27)
        Me.LblDocStatus.TabIndex = 91
        Me.LblDocStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(127, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 16)
        Me.Label5.TabIndex = 90
        Me.Label5.Text = "เลขที่เอกสาร"
        '
        'LblDocNo
        '
        Me.LblDocNo.BackColor = System.Drawing.Color.White
        Me.LblDocNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblDocNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblDocNo.ForeColor = System.Drawing.Color.Black
        Me.LblDocNo.Location = New System.Drawing.Point(130, 54)
        Me.LblDocNo.Name = "LblDocNo"
        Me.LblDocNo.Size = New System.Drawing.Size(128, 27)
        Me.LblDocNo.TabIndex = 89
        Me.LblDocNo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(62, 16)
        Me.Label4.TabIndex = 88
        Me.Label4.Text = "วันที่เอกสาร"
        '
        'DTDocDate
        '
        Me.DTDocDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTDocDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTDocDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTDocDate.Location = New System.Drawing.Point(4, 54)
        Me.DTDocDate.Name = "DTDocDate"
        Me.DTDocDate.Size = New System.Drawing.Size(120, 26)
        Me.DTDocDate.TabIndex = 87
        '
        'ToolStripExit
        '
        Me.ToolStripExit.Image = CType(resources.GetObject("ToolStripExit.Image"), System.Drawing.Image)
        Me.ToolStripExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripExit.Name = "ToolStripExit"
        Me.ToolStripExit.Size = New System.Drawing.Size(48, 22)
        Me.ToolStripExit.Text = "Exit"
        Me.ToolStripExit.ToolTipText = "Exit("
        '
        'ToolStripFind
        '
        Me.ToolStripFind.Image = CType(resources.GetObject("ToolStripFind.Image"), System.Drawing.Image)
        Me.ToolStripFind.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripFind.Name = "ToolStripFind"
        Me.ToolStripFind.Size = New System.Drawing.Size(52, 22)
        Me.ToolStripFind.Text = "Find"
        '
        'ToolStripSave
        '
        Me.ToolStripSave.Image = CType(resources.GetObject("ToolStripSave.Image"), System.Drawing.Image)
        Me.ToolStripSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSave.Name = "ToolStripSave"
        Me.ToolStripSave.Size = New System.Drawing.Size(55, 22)
        Me.ToolStripSave.Text = "Save"
        Me.ToolStripSave.ToolTipText = "Save"
        '
        'ToolStripNew
        '
        Me.ToolStripNew.Image = CType(resources.GetObject("ToolStripNew.Image"), System.Drawing.Image)
        Me.ToolStripNew.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripNew.Name = "ToolStripNew"
        Me.ToolStripNew.Size = New System.Drawing.Size(54, 22)
        Me.ToolStripNew.Text = "New"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ToolStrip1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripNew, Me.ToolStripSave, Me.ToolStripFind, Me.ToolStripExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(953, 25)
        Me.ToolStrip1.TabIndex = 86
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(261, 83)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 16)
        Me.Label2.TabIndex = 85
        Me.Label2.Text = "หมายเหตุ"
        '
        'TxtRemark
        '
        Me.TxtRemark.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtRemark.Location = New System.Drawing.Point(264, 106)
        Me.TxtRemark.Name = "TxtRemark"
        Me.TxtRemark.Size = New System.Drawing.Size(292, 22)
        Me.TxtRemark.TabIndex = 84
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(127, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 16)
        Me.Label1.TabIndex = 83
        Me.Label1.Text = "สาขา"
        '
        'CmbBrch
        '
        Me.CmbBrch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbBrch.FormattingEnabled = True
        Me.CmbBrch.Location = New System.Drawing.Point(130, 104)
        Me.CmbBrch.Name = "CmbBrch"
        Me.CmbBrch.Size = New System.Drawing.Size(128, 24)
        Me.CmbBrch.TabIndex = 82
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 16)
        Me.Label3.TabIndex = 81
        Me.Label3.Text = "วันที่นับ"
        '
        'DTCountDate
        '
        Me.DTCountDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTCountDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTCountDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTCountDate.Location = New System.Drawing.Point(4, 102)
        Me.DTCountDate.Name = "DTCountDate"
        Me.DTCountDate.Size = New System.Drawing.Size(120, 26)
        Me.DTCountDate.TabIndex = 80
        '
        'fgCountStk
        '
        Me.fgCountStk.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgCountStk.AllowEditing = False
        Me.fgCountStk.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgCountStk.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgCountStk.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgCountStk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgCountStk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgCountStk.Location = New System.Drawing.Point(0, 0)
        Me.fgCountStk.Name = "fgCountStk"
        Me.fgCountStk.Rows.DefaultSize = 21
        Me.fgCountStk.Size = New System.Drawing.Size(953, 348)
        Me.fgCountStk.StyleInfo = resources.GetString("fgCountStk.StyleInfo")
        Me.fgCountStk.TabIndex = 0
        '
        'CmdAdjStk
        '
        Me.CmdAdjStk.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdAdjStk.Location = New System.Drawing.Point(654, 53)
        Me.CmdAdjStk.Name = "CmdAdjStk"
        Me.CmdAdjStk.Size = New System.Drawing.Size(90, 27)
        Me.CmdAdjStk.TabIndex = 97
        Me.CmdAdjStk.Text = "ปรับยอด"
        Me.CmdAdjStk.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.fgCountStk)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 264)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(953, 348)
        Me.Panel2.TabIndex = 79
        '
        'FrmAdjustStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(953, 612)
        Me.Controls.Add(Me.ChkShowDetail)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LblStatusTxtFile)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.CmdUploadFile)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LblDocStatus)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LblDocNo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DTDocDate)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TxtRemark)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbBrch)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.DTCountDate)
        Me.Controls.Add(Me.CmdAdjStk)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "FrmAdjustStock"
        Me.Text = "นับสต็อก"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.fgCountStk, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ChkShowDetail As System.Windows.Forms.CheckBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents LblStatusTxtFile As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents CmdUploadFile As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblDocStatus As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblDocNo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents DTDocDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolStripExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripFind As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripNew As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtRemark As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbBrch As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DTCountDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents fgCountStk As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmdAdjStk As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
End Class
End Namespace
