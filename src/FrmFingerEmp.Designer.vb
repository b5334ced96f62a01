Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFingerEmp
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
        Me.CmdFinger1 = New System.Windows.Forms.Button
        Me.CmdFinger2 = New System.Windows.Forms.Button
        Me.CmdFinger3 = New System.Windows.Forms.Button
        Me.CmdFinger4 = New System.Windows.Forms.Button
        Me.CmdFinger5 = New System.Windows.Forms.Button
        Me.CmdFinger10 = New System.Windows.Forms.Button
        Me.CmdFinger9 = New System.Windows.Forms.Button
        Me.CmdFinger8 = New System.Windows.Forms.Button
        Me.CmdFinger7 = New System.Windows.Forms.Button
        Me.CmdFinger6 = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtEmpSearch = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LblFullName = New System.Windows.Forms.Label
        Me.CmdSearchEmp = New System.Windows.Forms.Button
        Me.LblEmpCode = New System.Windows.Forms.Label
        Me.CmdTest = New System.Windows.Forms.Button
        Me.TxtUsername = New System.Windows.Forms.TextBox
        Me.TxtPassword = New System.Windows.Forms.TextBox
        Me.CmdLogin = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.LblUserAdmin = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.CmdLogout = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdFinger1
        '
        Me.CmdFinger1.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger1.Enabled = False
        Me.CmdFinger1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger1.ForeColor = System.Drawing.Color.White
        Me.CmdFinger1.Location = New System.Drawing.Point(80, 25)
        Me.CmdFinger1.Name = "CmdFinger1"
        Me.CmdFinger1.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger1.TabIndex = 0
        Me.CmdFinger1.Text = "โป้ง"
        Me.CmdFinger1.UseVisualStyleBackColor = False
        '
        'CmdFinger2
        '
        Me.CmdFinger2.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger2.Enabled = False
        Me.CmdFinger2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger2.ForeColor = System.Drawing.Color.White
        Me.CmdFinger2.Location = New System.Drawing.Point(142, 25)
        Me.CmdFinger2.Name = "CmdFinger2"
        Me.CmdFinger2.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger2.TabIndex = 1
        Me.CmdFinger2.Text = "ชี้"
        Me.CmdFinger2.UseVisualStyleBackColor = False
        '
        'CmdFinger3
        '
        Me.CmdFinger3.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger3.Enabled = False
        Me.CmdFinger3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger3.ForeColor = System.Drawing.Color.White
        Me.CmdFinger3.Location = New System.Drawing.Point(204, 25)
        Me.CmdFinger3.Name = "CmdFinger3"
        Me.CmdFinger3.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger3.TabIndex = 2
        Me.CmdFinger3.Text = "กลาง"
        Me.CmdFinger3.UseVisualStyleBackColor = False
        '
        'CmdFinger4
        '
        Me.CmdFinger4.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger4.Enabled = False
        Me.CmdFinger4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger4.ForeColor = System.Drawing.Color.White
        Me.CmdFinger4.Location = New System.Drawing.Point(266, 25)
        Me.CmdFinger4.Name = "CmdFinger4"
        Me.CmdFinger4.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger4.TabIndex = 3
        Me.CmdFinger4.Text = "นาง"
        Me.CmdFinger4.UseVisualStyleBackColor = False
        '
        'CmdFinger5
        '
        Me.CmdFinger5.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger5.Enabled = False
        Me.CmdFinger5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger5.ForeColor = System.Drawing.Color.White
        Me.CmdFinger5.Location = New System.Drawing.Point(328, 25)
        Me.CmdFinger5.Name = "CmdFinger5"
        Me.CmdFinger5.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger5.TabIndex = 4
        Me.CmdFinger5.Text = "ก้อย"
        Me.CmdFinger5.UseVisualStyleBackColor = False
        '
        'CmdFinger10
        '
        Me.CmdFinger10.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger10.Enabled = False
        Me.CmdFinger10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger10.ForeColor = System.Drawing.Color.White
        Me.CmdFinger10.Location = New System.Drawing.Point(328, 64)
        Me.CmdFinger10.Name = "CmdFinger10"
        Me.CmdFinger10.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger10.TabIndex = 9
        Me.CmdFinger10.Text = "ก้อย"
        Me.CmdFinger10.UseVisualStyleBackColor = False
        '
        'CmdFinger9
        '
        Me.CmdFinger9.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger9.Enabled = False
        Me.CmdFinger9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger9.ForeColor = System.Drawing.Color.White
        Me.CmdFinger9.Location = New System.Drawing.Point(266, 64)
        Me.CmdFinger9.Name = "CmdFinger9"
        Me.CmdFinger9.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger9.TabIndex = 8
        Me.CmdFinger9.Text = "นาง"
        Me.CmdFinger9.UseVisualStyleBackColor = False
        '
        'CmdFinger8
        '
        Me.CmdFinger8.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger8.Enabled = False
        Me.CmdFinger8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger8.ForeColor = System.Drawing.Color.White
        Me.CmdFinger8.Location = New System.Drawing.Point(204, 64)
        Me.CmdFinger8.Name = "CmdFinger8"
        Me.CmdFinger8.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger8.TabIndex = 7
        Me.CmdFinger8.Text = "กลาง"
        Me.CmdFinger8.UseVisualStyleBackColor = False
        '
        'CmdFinger7
        '
        Me.CmdFinger7.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger7.Enabled = False
        Me.CmdFinger7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger7.ForeColor = System.Drawing.Color.White
        Me.CmdFinger7.Location = New System.Drawing.Point(142, 64)
        Me.CmdFinger7.Name = "CmdFinger7"
        Me.CmdFinger7.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger7.TabIndex = 6
        Me.CmdFinger7.Text = "ชี้"
        Me.CmdFinger7.UseVisualStyleBackColor = False
        '
        'CmdFinger6
        '
        Me.CmdFinger6.BackColor = System.Drawing.Color.Silver
        Me.CmdFinger6.Enabled = False
        Me.CmdFinger6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFinger6.ForeColor = System.Drawing.Color.White
        Me.CmdFinger6.Location = New System.Drawing.Point(80, 64)
        Me.CmdFinger6.Name = "CmdFinger6"
        Me.CmdFinger6.Size = New System.Drawing.Size(62, 33)
        Me.CmdFinger6.TabIndex = 5
        Me.CmdFinger6.Text = "โป้ง"
        Me.CmdFinger6.UseVisualStyleBackColor = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.CmdFinger8)
        Me.GroupBox1.Controls.Add(Me.CmdFinger2)
        Me.GroupBox1.Controls.Add(Me.CmdFinger6)
        Me.GroupBox1.Controls.Add(Me.CmdFinger10)
        Me.GroupBox1.Controls.Add(Me.CmdFinger1)
        Me.GroupBox1.Controls.Add(Me.CmdFinger7)
        Me.GroupBox1.Controls.Add(Me.CmdFinger5)
        Me.GroupBox1.Controls.Add(Me.CmdFinger9)
        Me.GroupBox1.Controls.Add(Me.CmdFinger3)
        Me.GroupBox1.Controls.Add(Me.CmdFinger4)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(6, 106)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(405, 116)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "ลายนิ้วมือ"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 69)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(55, 20)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "มือขวา"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(11, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 20)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "มือซ้าย"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(504, 30)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "เก็บข้อมูลลายนิ้วมือ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtEmpSearch
        '
        Me.TxtEmpSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtEmpSearch.Location = New System.Drawing.Point(6, 35)
        Me.TxtEmpSearch.Name = "TxtEmpSearch"
        Me.TxtEmpSearch.Size = New System.Drawing.Size(100, 26)
        Me.TxtEmpSearch.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(6, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 16)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "รหัสพนักงาน"
        '
        'LblFullName
        '
        Me.LblFullName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblFullName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblFullName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblFullName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblFullName.Location = New System.Drawing.Point(112, 77)
        Me.LblFullName.Name = "LblFullName"
        Me.LblFullName.Size = New System.Drawing.Size(299, 26)
        Me.LblFullName.TabIndex = 15
        Me.LblFullName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdSearchEmp
        '
        Me.CmdSearchEmp.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdSearchEmp.Location = New System.Drawing.Point(111, 35)
        Me.CmdSearchEmp.Name = "CmdSearchEmp"
        Me.CmdSearchEmp.Size = New System.Drawing.Size(75, 26)
        Me.CmdSearchEmp.TabIndex = 16
        Me.CmdSearchEmp.Text = "ค้นหา"
        Me.CmdSearchEmp.UseVisualStyleBackColor = True
        '
        'LblEmpCode
        '
        Me.LblEmpCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblEmpCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblEmpCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblEmpCode.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblEmpCode.Location = New System.Drawing.Point(6, 77)
        Me.LblEmpCode.Name = "LblEmpCode"
        Me.LblEmpCode.Size = New System.Drawing.Size(100, 26)
        Me.LblEmpCode.TabIndex = 18
        Me.LblEmpCode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'CmdTest
        '
        Me.CmdTest.Enabled = False
        Me.CmdTest.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdTest.Location = New System.Drawing.Point(6, 228)
        Me.CmdTest.Name = "CmdTest"
        Me.CmdTest.Size = New System.Drawing.Size(75, 26)
        Me.CmdTest.TabIndex = 20
        Me.CmdTest.Text = "ทดสอบ"
        Me.CmdTest.UseVisualStyleBackColor = True
        '
        'TxtUsername
        '
        Me.TxtUsername.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtUsername.Location = New System.Drawing.Point(4, 66)
        Me.TxtUsername.Name = "TxtUsername"
        Me.TxtUsername.Size = New System.Drawing.Size(100, 26)
        Me.TxtUsername.TabIndex = 21
        '
        'TxtPassword
        '
        Me.TxtPassword.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtPassword.Location = New System.Drawing.Point(106, 66)
        Me.TxtPassword.Name = "TxtPassword"
        Me.TxtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.TxtPassword.Size = New System.Drawing.Size(100, 26)
        Me.TxtPassword.TabIndex = 22
        '
        'CmdLogin
        '
        Me.CmdLogin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdLogin.Location = New System.Drawing.Point(215, 66)
        Me.CmdLogin.Name = "CmdLogin"
        Me.CmdLogin.Size = New System.Drawing.Size(75, 26)
        Me.CmdLogin.TabIndex = 23
        Me.CmdLogin.Text = "Login"
        Me.CmdLogin.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(1, 47)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 16)
        Me.Label5.TabIndex = 24
        Me.Label5.Text = "Username"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(107, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 16)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Password"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.TxtEmpSearch)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.LblFullName)
        Me.GroupBox2.Controls.Add(Me.CmdSearchEmp)
        Me.GroupBox2.Controls.Add(Me.LblEmpCode)
        Me.GroupBox2.Controls.Add(Me.CmdTest)
        Me.GroupBox2.Enabled = False
        Me.GroupBox2.Location = New System.Drawing.Point(4, 158)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(437, 271)
        Me.GroupBox2.TabIndex = 26
        Me.GroupBox2.TabStop = False
        '
        'LblUserAdmin
        '
        Me.LblUserAdmin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LblUserAdmin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblUserAdmin.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblUserAdmin.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LblUserAdmin.Location = New System.Drawing.Point(4, 115)
        Me.LblUserAdmin.Name = "LblUserAdmin"
        Me.LblUserAdmin.Size = New System.Drawing.Size(299, 26)
        Me.LblUserAdmin.TabIndex = 27
        Me.LblUserAdmin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.Location = New System.Drawing.Point(1, 95)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(74, 16)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "ผู้เก็บลายนิ้วมือ"
        '
        'CmdLogout
        '
        Me.CmdLogout.Enabled = False
        Me.CmdLogout.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdLogout.Location = New System.Drawing.Point(296, 67)
        Me.CmdLogout.Name = "CmdLogout"
        Me.CmdLogout.Size = New System.Drawing.Size(75, 26)
        Me.CmdLogout.TabIndex = 29
        Me.CmdLogout.Text = "Logout"
        Me.CmdLogout.UseVisualStyleBackColor = True
        '
        'FrmFingerEmp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1194, 458)
        Me.Controls.Add(Me.CmdLogout)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LblUserAdmin)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.CmdLogin)
        Me.Controls.Add(Me.TxtPassword)
        Me.Controls.Add(Me.TxtUsername)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmFingerEmp"
        Me.Text = "เก็บลายนิ้วมือ"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdFinger1 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger2 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger3 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger4 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger5 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger10 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger9 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger8 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger7 As System.Windows.Forms.Button
    Friend WithEvents CmdFinger6 As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtEmpSearch As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LblFullName As System.Windows.Forms.Label
    Friend WithEvents CmdSearchEmp As System.Windows.Forms.Button
    Friend WithEvents LblEmpCode As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmdTest As System.Windows.Forms.Button
    Friend WithEvents TxtUsername As System.Windows.Forms.TextBox
    Friend WithEvents TxtPassword As System.Windows.Forms.TextBox
    Friend WithEvents CmdLogin As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LblUserAdmin As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents CmdLogout As System.Windows.Forms.Button
End Class
End Namespace
