Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPOSPaid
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPOSPaid))
        Me.TxtPayCreditCard = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtPayCash = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.TxtPayCoupon = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.LblNetAmnt = New System.Windows.Forms.Label
        Me.LblChangeAmnt = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolStripCancel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripFinish = New System.Windows.Forms.ToolStripButton
        Me.CmdFinish = New System.Windows.Forms.Button
        Me.Label6 = New System.Windows.Forms.Label
        Me.LblTotalAmnt = New System.Windows.Forms.Label
        Me.LblRoundingAmnt = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtPayCreditCard
        '
        Me.TxtPayCreditCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtPayCreditCard.Location = New System.Drawing.Point(238, 169)
        Me.TxtPayCreditCard.Name = "TxtPayCreditCard"
        Me.TxtPayCreditCard.Size = New System.Drawing.Size(120, 31)
        Me.TxtPayCreditCard.TabIndex = 1
        Me.TxtPayCreditCard.Text = "0"
        Me.TxtPayCreditCard.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(12, 268)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(97, 31)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "เงินทอน"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(33, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(98, 25)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "บัตรเครดิต"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 92)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 31)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "ยอดชำระ"
        '
        'TxtPayCash
        '
        Me.TxtPayCash.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtPayCash.Location = New System.Drawing.Point(238, 132)
        Me.TxtPayCash.Name = "TxtPayCash"
        Me.TxtPayCash.Size = New System.Drawing.Size(120, 31)
        Me.TxtPayCash.TabIndex = 0
        Me.TxtPayCash.Text = "0"
        Me.TxtPayCash.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(33, 135)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 25)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "เงินสด"
        '
        'TxtPayCoupon
        '
        Me.TxtPayCoupon.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtPayCoupon.Location = New System.Drawing.Point(38, 234)
        Me.TxtPayCoupon.Name = "TxtPayCoupon"
        Me.TxtPayCoupon.Size = New System.Drawing.Size(120, 31)
        Me.TxtPayCoupon.TabIndex = 2
        Me.TxtPayCoupon.Text = "0"
        Me.TxtPayCoupon.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TxtPayCoupon.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(33, 209)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 25)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "คูปองส่วนลด"
        Me.Label5.Visible = False
        '
        'LblNetAmnt
        '
        Me.LblNetAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblNetAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNetAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNetAmnt.Location = New System.Drawing.Point(166, 87)
        Me.LblNetAmnt.Name = "LblNetAmnt"
        Me.LblNetAmnt.Size = New System.Drawing.Size(192, 36)
        Me.LblNetAmnt.TabIndex = 18
        Me.LblNetAmnt.Text = "0"
        Me.LblNetAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblChangeAmnt
        '
        Me.LblChangeAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblChangeAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblChangeAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblChangeAmnt.Location = New System.Drawing.Point(166, 268)
        Me.LblChangeAmnt.Name = "LblChangeAmnt"
        Me.LblChangeAmnt.Size = New System.Drawing.Size(192, 36)
        Me.LblChangeAmnt.TabIndex = 19
        Me.LblChangeAmnt.Text = "0"
        Me.LblChangeAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripCancel, Me.ToolStripFinish})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(378, 25)
        Me.ToolStrip1.TabIndex = 37
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripCancel
        '
        Me.ToolStripCancel.Image = CType(resources.GetObject("ToolStripCancel.Image"), System.Drawing.Image)
        Me.ToolStripCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripCancel.Name = "ToolStripCancel"
        Me.ToolStripCancel.Size = New System.Drawing.Size(91, 22)
        Me.ToolStripCancel.Text = "Cancel(ESC)"
        '
        'ToolStripFinish
        '
        Me.ToolStripFinish.Image = CType(resources.GetObject("ToolStripFinish.Image"), System.Drawing.Image)
        Me.ToolStripFinish.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripFinish.Name = "ToolStripFinish"
        Me.ToolStripFinish.Size = New System.Drawing.Size(101, 22)
        Me.ToolStripFinish.Text = "จบการขาย(F10)"
        Me.ToolStripFinish.Visible = False
        '
        'CmdFinish
        '
        Me.CmdFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinish.Location = New System.Drawing.Point(238, 209)
        Me.CmdFinish.Name = "CmdFinish"
        Me.CmdFinish.Size = New System.Drawing.Size(120, 56)
        Me.CmdFinish.TabIndex = 3
        Me.CmdFinish.Text = "จบการขาย"
        Me.CmdFinish.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 31)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 24)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "ยอดสินค้า"
        '
        'LblTotalAmnt
        '
        Me.LblTotalAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblTotalAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTotalAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblTotalAmnt.Location = New System.Drawing.Point(166, 30)
        Me.LblTotalAmnt.Name = "LblTotalAmnt"
        Me.LblTotalAmnt.Size = New System.Drawing.Size(192, 25)
        Me.LblTotalAmnt.TabIndex = 39
        Me.LblTotalAmnt.Text = "0"
        Me.LblTotalAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LblRoundingAmnt
        '
        Me.LblRoundingAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblRoundingAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRoundingAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRoundingAmnt.ForeColor = System.Drawing.Color.Red
        Me.LblRoundingAmnt.Location = New System.Drawing.Point(166, 54)
        Me.LblRoundingAmnt.Name = "LblRoundingAmnt"
        Me.LblRoundingAmnt.Size = New System.Drawing.Size(192, 25)
        Me.LblRoundingAmnt.TabIndex = 41
        Me.LblRoundingAmnt.Text = "0"
        Me.LblRoundingAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 55)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 24)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "ปัดเศษ"
        '
        'FrmPOSPaid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(378, 327)
        Me.Controls.Add(Me.LblRoundingAmnt)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LblTotalAmnt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmdFinish)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.LblChangeAmnt)
        Me.Controls.Add(Me.LblNetAmnt)
        Me.Controls.Add(Me.TxtPayCoupon)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtPayCash)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.TxtPayCreditCard)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPOSPaid"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "รับเงิน"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
End Namespace
