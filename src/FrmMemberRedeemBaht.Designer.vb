Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMemberRedeemBaht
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtSearch = New System.Windows.Forms.TextBox()
        Me.CmdSearch = New System.Windows.Forms.Button()
        Me.LblMember = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LblPoint = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TxtRedeem = New System.Windows.Forms.TextBox()
        Me.LblRule = New System.Windows.Forms.Label()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.CmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "สมาชิก"
        '
        'TxtSearch
        '
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtSearch.Location = New System.Drawing.Point(88, 5)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(180, 26)
        Me.TxtSearch.TabIndex = 1
        '
        'CmdSearch
        '
        Me.CmdSearch.Location = New System.Drawing.Point(274, 6)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(75, 24)
        Me.CmdSearch.TabIndex = 2
        Me.CmdSearch.Text = "ค้นหา"
        Me.CmdSearch.UseVisualStyleBackColor = True
        '
        'LblMember
        '
        Me.LblMember.BackColor = System.Drawing.Color.White
        Me.LblMember.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblMember.Location = New System.Drawing.Point(88, 37)
        Me.LblMember.Name = "LblMember"
        Me.LblMember.Size = New System.Drawing.Size(261, 23)
        Me.LblMember.TabIndex = 3
        Me.LblMember.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "คะแนนคงเหลือ"
        '
        'LblPoint
        '
        Me.LblPoint.BackColor = System.Drawing.Color.White
        Me.LblPoint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblPoint.Location = New System.Drawing.Point(88, 67)
        Me.LblPoint.Name = "LblPoint"
        Me.LblPoint.Size = New System.Drawing.Size(120, 23)
        Me.LblPoint.TabIndex = 5
        Me.LblPoint.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 102)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "ใช้คะแนน (บาท)"
        '
        'TxtRedeem
        '
        Me.TxtRedeem.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtRedeem.Location = New System.Drawing.Point(88, 97)
        Me.TxtRedeem.Name = "TxtRedeem"
        Me.TxtRedeem.Size = New System.Drawing.Size(120, 26)
        Me.TxtRedeem.TabIndex = 7
        Me.TxtRedeem.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LblRule
        '
        Me.LblRule.AutoSize = True
        Me.LblRule.Location = New System.Drawing.Point(6, 132)
        Me.LblRule.Name = "LblRule"
        Me.LblRule.Size = New System.Drawing.Size(0, 13)
        Me.LblRule.TabIndex = 8
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(193, 155)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(75, 24)
        Me.CmdOK.TabIndex = 9
        Me.CmdOK.Text = "ตกลง"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'CmdCancel
        '
        Me.CmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdCancel.Location = New System.Drawing.Point(274, 155)
        Me.CmdCancel.Name = "CmdCancel"
        Me.CmdCancel.Size = New System.Drawing.Size(75, 24)
        Me.CmdCancel.TabIndex = 10
        Me.CmdCancel.Text = "ยกเลิก"
        Me.CmdCancel.UseVisualStyleBackColor = True
        '
        'FrmMemberRedeemBaht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.CancelButton = Me.CmdCancel
        Me.ClientSize = New System.Drawing.Size(358, 188)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtSearch)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.LblMember)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.LblPoint)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtRedeem)
        Me.Controls.Add(Me.LblRule)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.CmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmMemberRedeemBaht"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "แลกคะแนนเป็นส่วนลด"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSearch As System.Windows.Forms.TextBox
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents LblMember As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblPoint As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TxtRedeem As System.Windows.Forms.TextBox
    Friend WithEvents LblRule As System.Windows.Forms.Label
    Friend WithEvents CmdOK As System.Windows.Forms.Button
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
End Class
End Namespace
