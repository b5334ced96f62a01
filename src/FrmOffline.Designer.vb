Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOffline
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
        Me.Button1 = New System.Windows.Forms.Button()
        Me.CmdSendSalesData = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LblMasterDBName = New System.Windows.Forms.Label()
        Me.LblMasterServer = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LblOfflineDBName = New System.Windows.Forms.Label()
        Me.LblOfflineServer = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(162, 270)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Sync ข้อมูล"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'CmdSendSalesData
        '
        Me.CmdSendSalesData.Location = New System.Drawing.Point(350, 270)
        Me.CmdSendSalesData.Name = "CmdSendSalesData"
        Me.CmdSendSalesData.Size = New System.Drawing.Size(75, 23)
        Me.CmdSendSalesData.TabIndex = 1
        Me.CmdSendSalesData.Text = "ส่งยอดขาย"
        Me.CmdSendSalesData.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.LblMasterDBName)
        Me.GroupBox1.Controls.Add(Me.LblMasterServer)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(24, 35)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Master"
        '
        'LblMasterDBName
        '
        Me.LblMasterDBName.AutoSize = True
        Me.LblMasterDBName.Location = New System.Drawing.Point(75, 50)
        Me.LblMasterDBName.Name = "LblMasterDBName"
        Me.LblMasterDBName.Size = New System.Drawing.Size(27, 13)
        Me.LblMasterDBName.TabIndex = 3
        Me.LblMasterDBName.Text = "xxxx"
        '
        'LblMasterServer
        '
        Me.LblMasterServer.AutoSize = True
        Me.LblMasterServer.Location = New System.Drawing.Point(75, 28)
        Me.LblMasterServer.Name = "LblMasterServer"
        Me.LblMasterServer.Size = New System.Drawing.Size(40, 13)
        Me.LblMasterServer.TabIndex = 2
        Me.LblMasterServer.Text = "1.1.1.1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Database"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Server"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LblOfflineDBName)
        Me.GroupBox2.Controls.Add(Me.LblOfflineServer)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Location = New System.Drawing.Point(247, 35)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(200, 100)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Offline"
        '
        'LblOfflineDBName
        '
        Me.LblOfflineDBName.AutoSize = True
        Me.LblOfflineDBName.Location = New System.Drawing.Point(75, 50)
        Me.LblOfflineDBName.Name = "LblOfflineDBName"
        Me.LblOfflineDBName.Size = New System.Drawing.Size(27, 13)
        Me.LblOfflineDBName.TabIndex = 7
        Me.LblOfflineDBName.Text = "xxxx"
        '
        'LblOfflineServer
        '
        Me.LblOfflineServer.AutoSize = True
        Me.LblOfflineServer.Location = New System.Drawing.Point(75, 28)
        Me.LblOfflineServer.Name = "LblOfflineServer"
        Me.LblOfflineServer.Size = New System.Drawing.Size(40, 13)
        Me.LblOfflineServer.TabIndex = 6
        Me.LblOfflineServer.Text = "1.1.1.1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 50)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 13)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "Database"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 28)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Server"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(350, 239)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(75, 23)
        Me.ProgressBar1.TabIndex = 4
        '
        'FrmOffline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(822, 542)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmdSendSalesData)
        Me.Controls.Add(Me.Button1)
        Me.Name = "FrmOffline"
        Me.Text = "FrmOffline"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents CmdSendSalesData As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblMasterDBName As System.Windows.Forms.Label
    Friend WithEvents LblMasterServer As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LblOfflineDBName As System.Windows.Forms.Label
    Friend WithEvents LblOfflineServer As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
End Namespace
