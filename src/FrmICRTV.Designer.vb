Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmICRTV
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
        Me.CmdFind = New System.Windows.Forms.Button()
        Me.CmdPrint = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LblDocNo = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblDocDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LblRTVNo = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LblDestBrch = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblStatus = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblRemark = New System.Windows.Forms.Label()
        Me.fgRTVItem = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgRTVItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdFind
        '
        Me.CmdFind.Location = New System.Drawing.Point(6, 6)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(75, 26)
        Me.CmdFind.TabIndex = 0
        Me.CmdFind.Text = "ค้นหา"
        Me.CmdFind.UseVisualStyleBackColor = True
        '
        'CmdPrint
        '
        Me.CmdPrint.Enabled = False
        Me.CmdPrint.Location = New System.Drawing.Point(87, 6)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(75, 26)
        Me.CmdPrint.TabIndex = 1
        Me.CmdPrint.Text = "พิมพ์"
        Me.CmdPrint.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "เลขที่เอกสาร"
        '
        'LblDocNo
        '
        Me.LblDocNo.AutoSize = True
        Me.LblDocNo.Location = New System.Drawing.Point(90, 42)
        Me.LblDocNo.Name = "LblDocNo"
        Me.LblDocNo.Size = New System.Drawing.Size(0, 13)
        Me.LblDocNo.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(260, 42)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "วันที่เอกสาร"
        '
        'LblDocDate
        '
        Me.LblDocDate.AutoSize = True
        Me.LblDocDate.Location = New System.Drawing.Point(340, 42)
        Me.LblDocDate.Name = "LblDocDate"
        Me.LblDocDate.Size = New System.Drawing.Size(0, 13)
        Me.LblDocDate.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(55, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "เลขที่ RTV"
        '
        'LblRTVNo
        '
        Me.LblRTVNo.AutoSize = True
        Me.LblRTVNo.Location = New System.Drawing.Point(90, 64)
        Me.LblRTVNo.Name = "LblRTVNo"
        Me.LblRTVNo.Size = New System.Drawing.Size(0, 13)
        Me.LblRTVNo.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(260, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "ปลายทาง"
        '
        'LblDestBrch
        '
        Me.LblDestBrch.AutoSize = True
        Me.LblDestBrch.Location = New System.Drawing.Point(340, 64)
        Me.LblDestBrch.Name = "LblDestBrch"
        Me.LblDestBrch.Size = New System.Drawing.Size(0, 13)
        Me.LblDestBrch.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(40, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "สถานะ"
        '
        'LblStatus
        '
        Me.LblStatus.AutoSize = True
        Me.LblStatus.Location = New System.Drawing.Point(90, 86)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(0, 13)
        Me.LblStatus.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(260, 86)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(50, 13)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "หมายเหตุ"
        '
        'LblRemark
        '
        Me.LblRemark.AutoSize = True
        Me.LblRemark.Location = New System.Drawing.Point(340, 86)
        Me.LblRemark.Name = "LblRemark"
        Me.LblRemark.Size = New System.Drawing.Size(0, 13)
        Me.LblRemark.TabIndex = 13
        '
        'fgRTVItem
        '
        Me.fgRTVItem.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgRTVItem.AllowEditing = False
        Me.fgRTVItem.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgRTVItem.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgRTVItem.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.fgRTVItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgRTVItem.Location = New System.Drawing.Point(6, 110)
        Me.fgRTVItem.Name = "fgRTVItem"
        Me.fgRTVItem.Rows.Count = 1
        Me.fgRTVItem.Rows.DefaultSize = 21
        Me.fgRTVItem.Size = New System.Drawing.Size(620, 350)
        Me.fgRTVItem.TabIndex = 14
        '
        'FrmICRTV
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(632, 466)
        Me.Controls.Add(Me.CmdFind)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.LblDocNo)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblDocDate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LblRTVNo)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LblDestBrch)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.LblStatus)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LblRemark)
        Me.Controls.Add(Me.fgRTVItem)
        Me.Name = "FrmICRTV"
        Me.Text = "คืนสินค้า RTV"
        CType(Me.fgRTVItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdFind As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblDocNo As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblDocDate As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblRTVNo As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LblDestBrch As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblRemark As System.Windows.Forms.Label
    Friend WithEvents fgRTVItem As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
