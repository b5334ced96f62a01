Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPOSPaidNew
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPOSPaidNew))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripCancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripFinish = New System.Windows.Forms.ToolStripButton
        Me.LblRoundingAmnt = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.LblTotalAmnt = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.LblNetAmnt = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdFinish = New System.Windows.Forms.Button
        Me.CmbPaymentType = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LblChangeAmnt = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtPayCash = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.GrpIsCash = New System.Windows.Forms.GroupBox
        Me.fgPayment = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.LblTotalPaid = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.CmdAddPayment = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.MnuRCPayment = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MnuDelPayment = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1.SuspendLayout()
        Me.GrpIsCash.SuspendLayout()
        CType(Me.fgPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MnuRCPayment.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripCancel, Me.ToolStripFinish})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(848, 31)
        Me.ToolStrip1.TabIndex = 38
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripCancel
        '
        Me.ToolStripCancel.Image = CType(resources.GetObject("ToolStripCancel.Image"), System.Drawing.Image)
        Me.ToolStripCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripCancel.Name = "ToolStripCancel"
        Me.ToolStripCancel.Size = New System.Drawing.Size(99, 28)
        Me.ToolStripCancel.Text = "Cancel(ESC)"
        '
        'ToolStripFinish
        '
        Me.ToolStripFinish.Image = CType(resources.GetObject("ToolStripFinish.Image"), System.Drawing.Image)
        Me.ToolStripFinish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripFinish.Name = "ToolStripFinish"
        Me.ToolStripFinish.Size = New System.Drawing.Size(109, 28)
        Me.ToolStripFinish.Text = "จบการขาย(F10)"
        Me.ToolStripFinish.Visible = False
        '
        'LblRoundingAmnt
        '
        Me.LblRoundingAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblRoundingAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRoundingAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRoundingAmnt.ForeColor = System.Drawing.Color.Red
        Me.LblRoundingAmnt.Location = New System.Drawing.Point(164, 58)
        Me.LblRoundingAmnt.Name = "LblRoundingAmnt"
        Me.LblRoundingAmnt.Size = New System.Drawing.Size(192, 25)
        Me.LblRoundingAmnt.TabIndex = 47
        Me.LblRoundingAmnt.Text = "0"
        Me.LblRoundingAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(13, 60)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 24)
        Me.Label9.TabIndex = 46
        Me.Label9.Text = "ปัดเศษ"
        '
        'LblTotalAmnt
        '
        Me.LblTotalAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblTotalAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTotalAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblTotalAmnt.Location = New System.Drawing.Point(164, 34)
        Me.LblTotalAmnt.Name = "LblTotalAmnt"
        Me.LblTotalAmnt.Size = New System.Drawing.Size(192, 25)
        Me.LblTotalAmnt.TabIndex = 45
        Me.LblTotalAmnt.Text = "0"
        Me.LblTotalAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(13, 36)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 24)
        Me.Label6.TabIndex = 44
        Me.Label6.Text = "ยอดสินค้า"
        '
        'LblNetAmnt
        '
        Me.LblNetAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblNetAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNetAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNetAmnt.Location = New System.Drawing.Point(164, 92)
        Me.LblNetAmnt.Name = "LblNetAmnt"
        Me.LblNetAmnt.Size = New System.Drawing.Size(192, 36)
        Me.LblNetAmnt.TabIndex = 43
        Me.LblNetAmnt.Text = "0"
        Me.LblNetAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(23, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 31)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "ยอดชำระ"
        '
        'CmdFinish
        '
        Me.CmdFinish.Enabled = False
        Me.CmdFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinish.Location = New System.Drawing.Point(331, 388)
        Me.CmdFinish.Name = "CmdFinish"
        Me.CmdFinish.Size = New System.Drawing.Size(120, 56)
        Me.CmdFinish.TabIndex = 48
        Me.CmdFinish.Text = "จบการขาย"
        Me.CmdFinish.UseVisualStyleBackColor = True
        '
        'CmbPaymentType
        '
        Me.CmbPaymentType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPaymentType.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbPaymentType.FormattingEnabled = True
        Me.CmbPaymentType.Location = New System.Drawing.Point(17, 175)
        Me.CmbPaymentType.Name = "CmbPaymentType"
        Me.CmbPaymentType.Size = New System.Drawing.Size(339, 28)
        Me.CmbPaymentType.TabIndex = 49
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(13, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(151, 24)
        Me.Label2.TabIndex = 50
        Me.Label2.Text = "ช่องทางการชำระเงิน"
        '
        'LblChangeAmnt
        '
        Me.LblChangeAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblChangeAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChangeAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChangeAmnt.Location = New System.Drawing.Point(164, 409)
        Me.LblChangeAmnt.Name = "LblChangeAmnt"
        Me.LblChangeAmnt.Size = New System.Drawing.Size(161, 36)
        Me.LblChangeAmnt.TabIndex = 52
        Me.LblChangeAmnt.Text = "0"
        Me.LblChangeAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(43, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 25)
        Me.Label3.TabIndex = 51
        Me.Label3.Text = "เงินทอน"
        '
        'TxtPayCash
        '
        Me.TxtPayCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtPayCash.Location = New System.Drawing.Point(183, 12)
        Me.TxtPayCash.Name = "TxtPayCash"
        Me.TxtPayCash.Size = New System.Drawing.Size(120, 31)
        Me.TxtPayCash.TabIndex = 53
        Me.TxtPayCash.Text = "0"
        Me.TxtPayCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(36, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(83, 25)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "รับเงินมา"
        '
        'GrpIsCash
        '
        Me.GrpIsCash.Controls.Add(Me.TxtPayCash)
        Me.GrpIsCash.Controls.Add(Me.Label3)
        Me.GrpIsCash.Controls.Add(Me.Label4)
        Me.GrpIsCash.Location = New System.Drawing.Point(408, 29)
        Me.GrpIsCash.Name = "GrpIsCash"
        Me.GrpIsCash.Size = New System.Drawing.Size(339, 105)
        Me.GrpIsCash.TabIndex = 55
        Me.GrpIsCash.TabStop = False
        Me.GrpIsCash.Visible = False
        '
        'fgPayment
        '
        Me.fgPayment.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgPayment.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgPayment.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.fgPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgPayment.Location = New System.Drawing.Point(17, 209)
        Me.fgPayment.Name = "fgPayment"
        Me.fgPayment.Rows.DefaultSize = 25
        Me.fgPayment.Size = New System.Drawing.Size(434, 151)
        Me.fgPayment.StyleInfo = resources.GetString("fgPayment.StyleInfo")
        Me.fgPayment.TabIndex = 57
        '
        'LblTotalPaid
        '
        Me.LblTotalPaid.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblTotalPaid.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTotalPaid.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblTotalPaid.Location = New System.Drawing.Point(164, 372)
        Me.LblTotalPaid.Name = "LblTotalPaid"
        Me.LblTotalPaid.Size = New System.Drawing.Size(161, 36)
        Me.LblTotalPaid.TabIndex = 58
        Me.LblTotalPaid.Text = "0"
        Me.LblTotalPaid.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.Location = New System.Drawing.Point(53, 377)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(106, 25)
        Me.Label7.TabIndex = 55
        Me.Label7.Text = "รับชำระรวม"
        '
        'CmdAddPayment
        '
        Me.CmdAddPayment.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdAddPayment.Location = New System.Drawing.Point(362, 175)
        Me.CmdAddPayment.Name = "CmdAddPayment"
        Me.CmdAddPayment.Size = New System.Drawing.Size(32, 28)
        Me.CmdAddPayment.TabIndex = 59
        Me.CmdAddPayment.Text = "+"
        Me.CmdAddPayment.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(79, 417)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 25)
        Me.Label5.TabIndex = 60
        Me.Label5.Text = "เงินทอน"
        '
        'MnuRCPayment
        '
        Me.MnuRCPayment.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MnuDelPayment})
        Me.MnuRCPayment.Name = "ContextMenuStrip1"
        Me.MnuRCPayment.Size = New System.Drawing.Size(121, 26)
        '
        'MnuDelPayment
        '
        Me.MnuDelPayment.Image = CType(resources.GetObject("MnuDelPayment.Image"), System.Drawing.Image)
        Me.MnuDelPayment.Name = "MnuDelPayment"
        Me.MnuDelPayment.Size = New System.Drawing.Size(120, 22)
        Me.MnuDelPayment.Text = "ลบรายการ"
        '
        'FrmPOSPaidNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(848, 454)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmdAddPayment)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.LblChangeAmnt)
        Me.Controls.Add(Me.LblTotalPaid)
        Me.Controls.Add(Me.fgPayment)
        Me.Controls.Add(Me.CmdFinish)
        Me.Controls.Add(Me.GrpIsCash)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbPaymentType)
        Me.Controls.Add(Me.LblRoundingAmnt)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LblTotalAmnt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LblNetAmnt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPOSPaidNew"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "รับเงิน"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GrpIsCash.ResumeLayout(False)
        Me.GrpIsCash.PerformLayout()
        CType(Me.fgPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MnuRCPayment.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripFinish As System.Windows.Forms.ToolStripButton
    Friend WithEvents LblRoundingAmnt As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents LblTotalAmnt As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblNetAmnt As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdFinish As System.Windows.Forms.Button
    Friend WithEvents CmbPaymentType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblChangeAmnt As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtPayCash As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GrpIsCash As System.Windows.Forms.GroupBox
    Friend WithEvents fgPayment As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblTotalPaid As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents CmdAddPayment As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents MnuRCPayment As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MnuDelPayment As System.Windows.Forms.ToolStripMenuItem
End Class
End Namespace
