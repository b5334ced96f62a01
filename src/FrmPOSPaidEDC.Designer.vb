Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPOSPaidEDC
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPOSPaidEDC))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripFinish = New System.Windows.Forms.ToolStripButton()
        Me.LblRoundingAmnt = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LblTotalAmnt = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.LblNetAmnt = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.CmbBaudRate = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CmbPort = New System.Windows.Forms.ComboBox()
        Me.GrpBoxKbank = New System.Windows.Forms.GroupBox()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.CmdWeChatPay = New System.Windows.Forms.Button()
        Me.CmdAliPay = New System.Windows.Forms.Button()
        Me.CmdThaiQR = New System.Windows.Forms.Button()
        Me.CmdSaleCR = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CmdPortRefresh = New System.Windows.Forms.Button()
        Me.ToolStrip1.SuspendLayout()
        Me.GrpBoxKbank.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripCancel, Me.ToolStripFinish})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(365, 31)
        Me.ToolStrip1.TabIndex = 39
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
        Me.LblRoundingAmnt.Location = New System.Drawing.Point(166, 115)
        Me.LblRoundingAmnt.Name = "LblRoundingAmnt"
        Me.LblRoundingAmnt.Size = New System.Drawing.Size(192, 25)
        Me.LblRoundingAmnt.TabIndex = 53
        Me.LblRoundingAmnt.Text = "0"
        Me.LblRoundingAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(15, 117)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 24)
        Me.Label9.TabIndex = 52
        Me.Label9.Text = "ปัดเศษ"
        '
        'LblTotalAmnt
        '
        Me.LblTotalAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblTotalAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblTotalAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblTotalAmnt.Location = New System.Drawing.Point(166, 91)
        Me.LblTotalAmnt.Name = "LblTotalAmnt"
        Me.LblTotalAmnt.Size = New System.Drawing.Size(192, 25)
        Me.LblTotalAmnt.TabIndex = 51
        Me.LblTotalAmnt.Text = "0"
        Me.LblTotalAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(15, 93)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(81, 24)
        Me.Label6.TabIndex = 50
        Me.Label6.Text = "ยอดสินค้า"
        '
        'LblNetAmnt
        '
        Me.LblNetAmnt.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblNetAmnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNetAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNetAmnt.Location = New System.Drawing.Point(166, 149)
        Me.LblNetAmnt.Name = "LblNetAmnt"
        Me.LblNetAmnt.Size = New System.Drawing.Size(192, 36)
        Me.LblNetAmnt.TabIndex = 49
        Me.LblNetAmnt.Text = "0"
        Me.LblNetAmnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(25, 149)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(108, 31)
        Me.Label1.TabIndex = 48
        Me.Label1.Text = "ยอดชำระ"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(106, 34)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(58, 13)
        Me.Label2.TabIndex = 57
        Me.Label2.Text = "Baud Rate"
        '
        'CmbBaudRate
        '
        Me.CmbBaudRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbBaudRate.Enabled = False
        Me.CmbBaudRate.FormattingEnabled = True
        Me.CmbBaudRate.Location = New System.Drawing.Point(109, 51)
        Me.CmbBaudRate.Name = "CmbBaudRate"
        Me.CmbBaudRate.Size = New System.Drawing.Size(81, 21)
        Me.CmbBaudRate.TabIndex = 56
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(26, 13)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "Port"
        '
        'CmbPort
        '
        Me.CmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbPort.FormattingEnabled = True
        Me.CmbPort.Location = New System.Drawing.Point(20, 51)
        Me.CmbPort.Name = "CmbPort"
        Me.CmbPort.Size = New System.Drawing.Size(83, 21)
        Me.CmbPort.TabIndex = 54
        '
        'GrpBoxKbank
        '
        Me.GrpBoxKbank.Controls.Add(Me.ProgressBar1)
        Me.GrpBoxKbank.Controls.Add(Me.CmdWeChatPay)
        Me.GrpBoxKbank.Controls.Add(Me.CmdAliPay)
        Me.GrpBoxKbank.Controls.Add(Me.CmdThaiQR)
        Me.GrpBoxKbank.Controls.Add(Me.CmdSaleCR)
        Me.GrpBoxKbank.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GrpBoxKbank.Location = New System.Drawing.Point(11, 207)
        Me.GrpBoxKbank.Name = "GrpBoxKbank"
        Me.GrpBoxKbank.Size = New System.Drawing.Size(347, 141)
        Me.GrpBoxKbank.TabIndex = 58
        Me.GrpBoxKbank.TabStop = False
        Me.GrpBoxKbank.Text = "KBANK"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 103)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(329, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 59
        Me.ProgressBar1.Visible = False
        '
        'CmdWeChatPay
        '
        Me.CmdWeChatPay.Location = New System.Drawing.Point(189, 64)
        Me.CmdWeChatPay.Name = "CmdWeChatPay"
        Me.CmdWeChatPay.Size = New System.Drawing.Size(148, 33)
        Me.CmdWeChatPay.TabIndex = 62
        Me.CmdWeChatPay.Text = "WeChat Pay"
        Me.CmdWeChatPay.UseVisualStyleBackColor = True
        '
        'CmdAliPay
        '
        Me.CmdAliPay.Location = New System.Drawing.Point(8, 64)
        Me.CmdAliPay.Name = "CmdAliPay"
        Me.CmdAliPay.Size = New System.Drawing.Size(148, 33)
        Me.CmdAliPay.TabIndex = 61
        Me.CmdAliPay.Text = "Alipay"
        Me.CmdAliPay.UseVisualStyleBackColor = True
        '
        'CmdThaiQR
        '
        Me.CmdThaiQR.Location = New System.Drawing.Point(189, 25)
        Me.CmdThaiQR.Name = "CmdThaiQR"
        Me.CmdThaiQR.Size = New System.Drawing.Size(148, 33)
        Me.CmdThaiQR.TabIndex = 60
        Me.CmdThaiQR.Text = "Thai QR"
        Me.CmdThaiQR.UseVisualStyleBackColor = True
        '
        'CmdSaleCR
        '
        Me.CmdSaleCR.Location = New System.Drawing.Point(8, 25)
        Me.CmdSaleCR.Name = "CmdSaleCR"
        Me.CmdSaleCR.Size = New System.Drawing.Size(148, 33)
        Me.CmdSaleCR.TabIndex = 59
        Me.CmdSaleCR.Text = "Visa / Master"
        Me.CmdSaleCR.UseVisualStyleBackColor = True
        '
        'CmdPortRefresh
        '
        Me.CmdPortRefresh.Location = New System.Drawing.Point(196, 50)
        Me.CmdPortRefresh.Name = "CmdPortRefresh"
        Me.CmdPortRefresh.Size = New System.Drawing.Size(60, 23)
        Me.CmdPortRefresh.TabIndex = 59
        Me.CmdPortRefresh.Text = "Refresh"
        Me.CmdPortRefresh.UseVisualStyleBackColor = True
        '
        'FrmPOSPaidEDC
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(365, 354)
        Me.Controls.Add(Me.CmdPortRefresh)
        Me.Controls.Add(Me.GrpBoxKbank)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbBaudRate)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmbPort)
        Me.Controls.Add(Me.LblRoundingAmnt)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.LblTotalAmnt)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LblNetAmnt)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.KeyPreview = True
        Me.Name = "FrmPOSPaidEDC"
        Me.Text = "FrmPOSPaidEDC"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GrpBoxKbank.ResumeLayout(False)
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
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbBaudRate As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents GrpBoxKbank As System.Windows.Forms.GroupBox
    Friend WithEvents CmdSaleCR As System.Windows.Forms.Button
    Friend WithEvents CmdWeChatPay As System.Windows.Forms.Button
    Friend WithEvents CmdAliPay As System.Windows.Forms.Button
    Friend WithEvents CmdThaiQR As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CmdPortRefresh As System.Windows.Forms.Button
End Class
End Namespace
