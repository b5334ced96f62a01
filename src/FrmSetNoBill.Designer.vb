Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSetNoBill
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
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmdUpdateNoBill = New System.Windows.Forms.Button
        Me.LblNoBillStatus = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.DTSetNoBill = New System.Windows.Forms.DateTimePicker
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(2, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 20)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "วันที่"
        '
        'CmdUpdateNoBill
        '
        Me.CmdUpdateNoBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdUpdateNoBill.Location = New System.Drawing.Point(224, 32)
        Me.CmdUpdateNoBill.Name = "CmdUpdateNoBill"
        Me.CmdUpdateNoBill.Size = New System.Drawing.Size(112, 26)
        Me.CmdUpdateNoBill.TabIndex = 8
        Me.CmdUpdateNoBill.Text = "บันทึก"
        Me.CmdUpdateNoBill.UseVisualStyleBackColor = True
        '
        'LblNoBillStatus
        '
        Me.LblNoBillStatus.BackColor = System.Drawing.Color.White
        Me.LblNoBillStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblNoBillStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNoBillStatus.Location = New System.Drawing.Point(135, 32)
        Me.LblNoBillStatus.Name = "LblNoBillStatus"
        Me.LblNoBillStatus.Size = New System.Drawing.Size(83, 26)
        Me.LblNoBillStatus.TabIndex = 7
        Me.LblNoBillStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(134, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 20)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "สถานะ"
        '
        'DTSetNoBill
        '
        Me.DTSetNoBill.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTSetNoBill.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTSetNoBill.Location = New System.Drawing.Point(6, 32)
        Me.DTSetNoBill.Name = "DTSetNoBill"
        Me.DTSetNoBill.Size = New System.Drawing.Size(123, 26)
        Me.DTSetNoBill.TabIndex = 5
        '
        'FrmSetNoBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(351, 75)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.CmdUpdateNoBill)
        Me.Controls.Add(Me.LblNoBillStatus)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DTSetNoBill)
        Me.Name = "FrmSetNoBill"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Set No Bill"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmdUpdateNoBill As System.Windows.Forms.Button
    Friend WithEvents LblNoBillStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTSetNoBill As System.Windows.Forms.DateTimePicker
End Class
End Namespace
