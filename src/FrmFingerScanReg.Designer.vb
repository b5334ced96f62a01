Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFingerScanReg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFingerScanReg))
        Me.LblPreview = New System.Windows.Forms.Label
        Me.TextFingerName = New System.Windows.Forms.TextBox
        Me.CmdInit = New System.Windows.Forms.Button
        Me.CmdEndEngine = New System.Windows.Forms.Button
        Me.TextSensorCount = New System.Windows.Forms.TextBox
        Me.TextSensorIndex = New System.Windows.Forms.TextBox
        Me.TextSensorSN = New System.Windows.Forms.TextBox
        Me.TextStatus = New System.Windows.Forms.TextBox
        Me.CmdEnroll = New System.Windows.Forms.Button
        Me.CmdVerify = New System.Windows.Forms.Button
        Me.CmdIdentify = New System.Windows.Forms.Button
        Me.CmdPopFinger = New System.Windows.Forms.Button
        Me.CmdSaveImage = New System.Windows.Forms.Button
        Me.OptionBMP = New System.Windows.Forms.RadioButton
        Me.OptionJPG = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ZKFPEngX1 = New AxZKFPEngXControl.AxZKFPEngX
        Me.GroupBox1.SuspendLayout()
        CType(Me.ZKFPEngX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblPreview
        '
        Me.LblPreview.AutoSize = True
        Me.LblPreview.Location = New System.Drawing.Point(395, 2)
        Me.LblPreview.Name = "LblPreview"
        Me.LblPreview.Size = New System.Drawing.Size(45, 13)
        Me.LblPreview.TabIndex = 1
        Me.LblPreview.Text = "Preview"
        '
        'TextFingerName
        '
        Me.TextFingerName.Location = New System.Drawing.Point(104, 177)
        Me.TextFingerName.Name = "TextFingerName"
        Me.TextFingerName.Size = New System.Drawing.Size(100, 20)
        Me.TextFingerName.TabIndex = 2
        '
        'CmdInit
        '
        Me.CmdInit.Location = New System.Drawing.Point(23, 70)
        Me.CmdInit.Name = "CmdInit"
        Me.CmdInit.Size = New System.Drawing.Size(75, 23)
        Me.CmdInit.TabIndex = 3
        Me.CmdInit.Text = "Initial"
        Me.CmdInit.UseVisualStyleBackColor = True
        '
        'CmdEndEngine
        '
        Me.CmdEndEngine.Location = New System.Drawing.Point(23, 99)
        Me.CmdEndEngine.Name = "CmdEndEngine"
        Me.CmdEndEngine.Size = New System.Drawing.Size(75, 23)
        Me.CmdEndEngine.TabIndex = 4
        Me.CmdEndEngine.Text = "End Engine"
        Me.CmdEndEngine.UseVisualStyleBackColor = True
        '
        'TextSensorCount
        '
        Me.TextSensorCount.Location = New System.Drawing.Point(104, 73)
        Me.TextSensorCount.Name = "TextSensorCount"
        Me.TextSensorCount.Size = New System.Drawing.Size(100, 20)
        Me.TextSensorCount.TabIndex = 5
        '
        'TextSensorIndex
        '
        Me.TextSensorIndex.Location = New System.Drawing.Point(210, 73)
        Me.TextSensorIndex.Name = "TextSensorIndex"
        Me.TextSensorIndex.Size = New System.Drawing.Size(100, 20)
        Me.TextSensorIndex.TabIndex = 6
        '
        'TextSensorSN
        '
        Me.TextSensorSN.Location = New System.Drawing.Point(104, 102)
        Me.TextSensorSN.Name = "TextSensorSN"
        Me.TextSensorSN.Size = New System.Drawing.Size(206, 20)
        Me.TextSensorSN.TabIndex = 7
        '
        'TextStatus
        '
        Me.TextStatus.Location = New System.Drawing.Point(23, 128)
        Me.TextStatus.Name = "TextStatus"
        Me.TextStatus.Size = New System.Drawing.Size(287, 20)
        Me.TextStatus.TabIndex = 8
        '
        'CmdEnroll
        '
        Me.CmdEnroll.Location = New System.Drawing.Point(23, 174)
        Me.CmdEnroll.Name = "CmdEnroll"
        Me.CmdEnroll.Size = New System.Drawing.Size(75, 23)
        Me.CmdEnroll.TabIndex = 9
        Me.CmdEnroll.Text = "Register"
        Me.CmdEnroll.UseVisualStyleBackColor = True
        '
        'CmdVerify
        '
        Me.CmdVerify.Location = New System.Drawing.Point(23, 222)
        Me.CmdVerify.Name = "CmdVerify"
        Me.CmdVerify.Size = New System.Drawing.Size(75, 23)
        Me.CmdVerify.TabIndex = 10
        Me.CmdVerify.Text = "Verify"
        Me.CmdVerify.UseVisualStyleBackColor = True
        '
        'CmdIdentify
        '
        Me.CmdIdentify.Location = New System.Drawing.Point(104, 222)
        Me.CmdIdentify.Name = "CmdIdentify"
        Me.CmdIdentify.Size = New System.Drawing.Size(75, 23)
        Me.CmdIdentify.TabIndex = 11
        Me.CmdIdentify.Text = "Identify"
        Me.CmdIdentify.UseVisualStyleBackColor = True
        '
        'CmdPopFinger
        '
        Me.CmdPopFinger.Location = New System.Drawing.Point(210, 175)
        Me.CmdPopFinger.Name = "CmdPopFinger"
        Me.CmdPopFinger.Size = New System.Drawing.Size(75, 23)
        Me.CmdPopFinger.TabIndex = 12
        Me.CmdPopFinger.Text = "Pop Finger"
        Me.CmdPopFinger.UseVisualStyleBackColor = True
        '
        'CmdSaveImage
        '
        Me.CmdSaveImage.Location = New System.Drawing.Point(23, 310)
        Me.CmdSaveImage.Name = "CmdSaveImage"
        Me.CmdSaveImage.Size = New System.Drawing.Size(75, 23)
        Me.CmdSaveImage.TabIndex = 13
        Me.CmdSaveImage.Text = "Save Image"
        Me.CmdSaveImage.UseVisualStyleBackColor = True
        '
        'OptionBMP
        '
        Me.OptionBMP.AutoSize = True
        Me.OptionBMP.Location = New System.Drawing.Point(19, 19)
        Me.OptionBMP.Name = "OptionBMP"
        Me.OptionBMP.Size = New System.Drawing.Size(48, 17)
        Me.OptionBMP.TabIndex = 14
        Me.OptionBMP.TabStop = True
        Me.OptionBMP.Text = "BMP"
        Me.OptionBMP.UseVisualStyleBackColor = True
        '
        'OptionJPG
        '
        Me.OptionJPG.AutoSize = True
        Me.OptionJPG.Location = New System.Drawing.Point(73, 19)
        Me.OptionJPG.Name = "OptionJPG"
        Me.OptionJPG.Size = New System.Drawing.Size(45, 17)
        Me.OptionJPG.TabIndex = 15
        Me.OptionJPG.TabStop = True
        Me.OptionJPG.Text = "JPG"
        Me.OptionJPG.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptionBMP)
        Me.GroupBox1.Controls.Add(Me.OptionJPG)
        Me.GroupBox1.Location = New System.Drawing.Point(104, 297)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(122, 45)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'ZKFPEngX1
        '
        Me.ZKFPEngX1.Enabled = True
        Me.ZKFPEngX1.Location = New System.Drawing.Point(2, 350)
        Me.ZKFPEngX1.Name = "ZKFPEngX1"
        Me.ZKFPEngX1.OcxState = CType(resources.GetObject("ZKFPEngX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ZKFPEngX1.Size = New System.Drawing.Size(24, 24)
        Me.ZKFPEngX1.TabIndex = 0
        '
        'FrmFingerScanReg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(785, 620)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmdSaveImage)
        Me.Controls.Add(Me.CmdPopFinger)
        Me.Controls.Add(Me.CmdIdentify)
        Me.Controls.Add(Me.CmdVerify)
        Me.Controls.Add(Me.CmdEnroll)
        Me.Controls.Add(Me.TextStatus)
        Me.Controls.Add(Me.TextSensorSN)
        Me.Controls.Add(Me.TextSensorIndex)
        Me.Controls.Add(Me.TextSensorCount)
        Me.Controls.Add(Me.CmdEndEngine)
        Me.Controls.Add(Me.CmdInit)
        Me.Controls.Add(Me.TextFingerName)
        Me.Controls.Add(Me.LblPreview)
        Me.Controls.Add(Me.ZKFPEngX1)
        Me.Name = "FrmFingerScanReg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "FingerScan"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ZKFPEngX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ZKFPEngX1 As AxZKFPEngXControl.AxZKFPEngX
    Friend WithEvents LblPreview As System.Windows.Forms.Label
    Friend WithEvents TextFingerName As System.Windows.Forms.TextBox
    Friend WithEvents CmdInit As System.Windows.Forms.Button
    Friend WithEvents CmdEndEngine As System.Windows.Forms.Button
    Friend WithEvents TextSensorCount As System.Windows.Forms.TextBox
    Friend WithEvents TextSensorIndex As System.Windows.Forms.TextBox
    Friend WithEvents TextSensorSN As System.Windows.Forms.TextBox
    Friend WithEvents TextStatus As System.Windows.Forms.TextBox
    Friend WithEvents CmdEnroll As System.Windows.Forms.Button
    Friend WithEvents CmdVerify As System.Windows.Forms.Button
    Friend WithEvents CmdIdentify As System.Windows.Forms.Button
    Friend WithEvents CmdPopFinger As System.Windows.Forms.Button
    Friend WithEvents CmdSaveImage As System.Windows.Forms.Button
    Friend WithEvents OptionBMP As System.Windows.Forms.RadioButton
    Friend WithEvents OptionJPG As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
End Namespace
