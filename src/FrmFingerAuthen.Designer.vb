Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFingerAuthen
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmFingerAuthen))
        Me.LblStatus = New System.Windows.Forms.Label
        Me.ZKFPEngX1 = New AxZKFPEngXControl.AxZKFPEngX
        Me.LblHandle = New System.Windows.Forms.Label
        CType(Me.ZKFPEngX1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblStatus
        '
        Me.LblStatus.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblStatus.Location = New System.Drawing.Point(0, 0)
        Me.LblStatus.Name = "LblStatus"
        Me.LblStatus.Size = New System.Drawing.Size(284, 36)
        Me.LblStatus.TabIndex = 2
        Me.LblStatus.Text = "Label1"
        Me.LblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ZKFPEngX1
        '
        Me.ZKFPEngX1.Enabled = True
        Me.ZKFPEngX1.Location = New System.Drawing.Point(12, 225)
        Me.ZKFPEngX1.Name = "ZKFPEngX1"
        Me.ZKFPEngX1.OcxState = CType(resources.GetObject("ZKFPEngX1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ZKFPEngX1.Size = New System.Drawing.Size(24, 24)
        Me.ZKFPEngX1.TabIndex = 1
        '
        'LblHandle
        '
        Me.LblHandle.Location = New System.Drawing.Point(-3, 36)
        Me.LblHandle.Name = "LblHandle"
        Me.LblHandle.Size = New System.Drawing.Size(100, 23)
        Me.LblHandle.TabIndex = 3
        '
        'FrmFingerAuthen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(608, 488)
        Me.Controls.Add(Me.LblHandle)
        Me.Controls.Add(Me.LblStatus)
        Me.Controls.Add(Me.ZKFPEngX1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmFingerAuthen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Finger Scan"
        CType(Me.ZKFPEngX1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ZKFPEngX1 As AxZKFPEngXControl.AxZKFPEngX
    Friend WithEvents LblStatus As System.Windows.Forms.Label
    Friend WithEvents LblHandle As System.Windows.Forms.Label
End Class
End Namespace
