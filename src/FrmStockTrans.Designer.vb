Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStockTrans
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStockTrans))
        Me.TxtStartDate = New System.Windows.Forms.DateTimePicker
        Me.TxtStopDate = New System.Windows.Forms.DateTimePicker
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbBrch = New System.Windows.Forms.ComboBox
        Me.CmdShowData = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.fgDataCard = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.Label3 = New System.Windows.Forms.Label
        Me.LblStockQty = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        CType(Me.fgDataCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TxtStartDate
        '
        Me.TxtStartDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtStartDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtStartDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtStartDate.Location = New System.Drawing.Point(4, 25)
        Me.TxtStartDate.Name = "TxtStartDate"
        Me.TxtStartDate.Size = New System.Drawing.Size(120, 26)
        Me.TxtStartDate.TabIndex = 81
        Me.TxtStartDate.Value = New Date(2015, 8, 31, 0, 0, 0, 0)
        '
        'TxtStopDate
        '
        Me.TxtStopDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtStopDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtStopDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.TxtStopDate.Location = New System.Drawing.Point(617, 25)
        Me.TxtStopDate.Name = "TxtStopDate"
        Me.TxtStopDate.Size = New System.Drawing.Size(120, 26)
        Me.TxtStopDate.TabIndex = 82
        Me.TxtStopDate.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(1, 6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 16)
        Me.Label4.TabIndex = 89
        Me.Label4.Text = "วันที่"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(614, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(57, 16)
        Me.Label1.TabIndex = 90
        Me.Label1.Text = "วันที่สิ้นสุด"
        Me.Label1.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(480, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 16)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "สาขา"
        Me.Label2.Visible = False
        '
        'CmbBrch
        '
        Me.CmbBrch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbBrch.FormattingEnabled = True
        Me.CmbBrch.Location = New System.Drawing.Point(483, 25)
        Me.CmbBrch.Name = "CmbBrch"
        Me.CmbBrch.Size = New System.Drawing.Size(128, 24)
        Me.CmbBrch.TabIndex = 106
        Me.CmbBrch.Visible = False
        '
        'CmdShowData
        '
        Me.CmdShowData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdShowData.Location = New System.Drawing.Point(743, 25)
        Me.CmdShowData.Name = "CmdShowData"
        Me.CmdShowData.Size = New System.Drawing.Size(90, 27)
        Me.CmdShowData.TabIndex = 108
        Me.CmdShowData.Text = "แสดง"
        Me.CmdShowData.UseVisualStyleBackColor = True
        Me.CmdShowData.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.fgDataCard)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 69)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1245, 456)
        Me.Panel1.TabIndex = 109
        '
        'fgDataCard
        '
        Me.fgDataCard.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgDataCard.AllowEditing = False
        Me.fgDataCard.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgDataCard.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgDataCard.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgDataCard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgDataCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgDataCard.Location = New System.Drawing.Point(0, 0)
        Me.fgDataCard.Name = "fgDataCard"
        Me.fgDataCard.Rows.DefaultSize = 21
        Me.fgDataCard.Size = New System.Drawing.Size(1245, 456)
        Me.fgDataCard.StyleInfo = resources.GetString("fgDataCard.StyleInfo")
        Me.fgDataCard.TabIndex = 106
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(130, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(123, 26)
        Me.Label3.TabIndex = 110
        Me.Label3.Text = "จำนวนคงเหลือรวม"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblStockQty
        '
        Me.LblStockQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblStockQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStockQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblStockQty.Location = New System.Drawing.Point(252, 25)
        Me.LblStockQty.Name = "LblStockQty"
        Me.LblStockQty.Size = New System.Drawing.Size(123, 26)
        Me.LblStockQty.TabIndex = 111
        Me.LblStockQty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmStockTrans
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1245, 525)
        Me.Controls.Add(Me.LblStockQty)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.CmdShowData)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbBrch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtStopDate)
        Me.Controls.Add(Me.TxtStartDate)
        Me.Name = "FrmStockTrans"
        Me.Text = "ความเคลื่อนไหวสต็อก"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel1.ResumeLayout(False)
        CType(Me.fgDataCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TxtStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents TxtStopDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbBrch As System.Windows.Forms.ComboBox
    Friend WithEvents CmdShowData As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents fgDataCard As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblStockQty As System.Windows.Forms.Label
End Class
End Namespace
