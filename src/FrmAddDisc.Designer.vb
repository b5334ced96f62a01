Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddDisc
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
        Me.Cmd5 = New System.Windows.Forms.Button()
        Me.Cmd10 = New System.Windows.Forms.Button()
        Me.Cmd15 = New System.Windows.Forms.Button()
        Me.Cmd20 = New System.Windows.Forms.Button()
        Me.Cmd25 = New System.Windows.Forms.Button()
        Me.Cmd30 = New System.Windows.Forms.Button()
        Me.CmdFree = New System.Windows.Forms.Button()
        Me.CmdNoDisc = New System.Windows.Forms.Button()
        Me.CmdOKAmnt = New System.Windows.Forms.Button()
        Me.TxtDiscAmnt = New System.Windows.Forms.TextBox()
        Me.Cmd50 = New System.Windows.Forms.Button()
        Me.Cmd40 = New System.Windows.Forms.Button()
        Me.RadioDiscAmnt = New System.Windows.Forms.RadioButton()
        Me.RadioDiscPer = New System.Windows.Forms.RadioButton()
        Me.TxtDiscPer = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Cmd5
        '
        Me.Cmd5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd5.Location = New System.Drawing.Point(12, 12)
        Me.Cmd5.Name = "Cmd5"
        Me.Cmd5.Size = New System.Drawing.Size(57, 30)
        Me.Cmd5.TabIndex = 0
        Me.Cmd5.Text = "5%"
        Me.Cmd5.UseVisualStyleBackColor = True
        '
        'Cmd10
        '
        Me.Cmd10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd10.Location = New System.Drawing.Point(75, 12)
        Me.Cmd10.Name = "Cmd10"
        Me.Cmd10.Size = New System.Drawing.Size(57, 30)
        Me.Cmd10.TabIndex = 1
        Me.Cmd10.Text = "10%"
        Me.Cmd10.UseVisualStyleBackColor = True
        '
        'Cmd15
        '
        Me.Cmd15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd15.Location = New System.Drawing.Point(138, 12)
        Me.Cmd15.Name = "Cmd15"
        Me.Cmd15.Size = New System.Drawing.Size(57, 30)
        Me.Cmd15.TabIndex = 2
        Me.Cmd15.Text = "15%"
        Me.Cmd15.UseVisualStyleBackColor = True
        '
        'Cmd20
        '
        Me.Cmd20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd20.Location = New System.Drawing.Point(12, 48)
        Me.Cmd20.Name = "Cmd20"
        Me.Cmd20.Size = New System.Drawing.Size(57, 30)
        Me.Cmd20.TabIndex = 3
        Me.Cmd20.Text = "20%"
        Me.Cmd20.UseVisualStyleBackColor = True
        '
        'Cmd25
        '
        Me.Cmd25.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd25.Location = New System.Drawing.Point(74, 48)
        Me.Cmd25.Name = "Cmd25"
        Me.Cmd25.Size = New System.Drawing.Size(57, 30)
        Me.Cmd25.TabIndex = 4
        Me.Cmd25.Text = "25%"
        Me.Cmd25.UseVisualStyleBackColor = True
        '
        'Cmd30
        '
        Me.Cmd30.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd30.Location = New System.Drawing.Point(137, 48)
        Me.Cmd30.Name = "Cmd30"
        Me.Cmd30.Size = New System.Drawing.Size(57, 30)
        Me.Cmd30.TabIndex = 5
        Me.Cmd30.Text = "30%"
        Me.Cmd30.UseVisualStyleBackColor = True
        '
        'CmdFree
        '
        Me.CmdFree.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdFree.Location = New System.Drawing.Point(12, 120)
        Me.CmdFree.Name = "CmdFree"
        Me.CmdFree.Size = New System.Drawing.Size(57, 30)
        Me.CmdFree.TabIndex = 6
        Me.CmdFree.Text = "Free"
        Me.CmdFree.UseVisualStyleBackColor = True
        '
        'CmdNoDisc
        '
        Me.CmdNoDisc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdNoDisc.Location = New System.Drawing.Point(75, 120)
        Me.CmdNoDisc.Name = "CmdNoDisc"
        Me.CmdNoDisc.Size = New System.Drawing.Size(57, 30)
        Me.CmdNoDisc.TabIndex = 7
        Me.CmdNoDisc.Text = "No Disc"
        Me.CmdNoDisc.UseVisualStyleBackColor = True
        '
        'CmdOKAmnt
        '
        Me.CmdOKAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdOKAmnt.Location = New System.Drawing.Point(121, 212)
        Me.CmdOKAmnt.Name = "CmdOKAmnt"
        Me.CmdOKAmnt.Size = New System.Drawing.Size(73, 26)
        Me.CmdOKAmnt.TabIndex = 9
        Me.CmdOKAmnt.Text = "OK"
        Me.CmdOKAmnt.UseVisualStyleBackColor = True
        '
        'TxtDiscAmnt
        '
        Me.TxtDiscAmnt.Enabled = False
        Me.TxtDiscAmnt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtDiscAmnt.Location = New System.Drawing.Point(14, 174)
        Me.TxtDiscAmnt.Name = "TxtDiscAmnt"
        Me.TxtDiscAmnt.Size = New System.Drawing.Size(80, 22)
        Me.TxtDiscAmnt.TabIndex = 12
        Me.TxtDiscAmnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Cmd50
        '
        Me.Cmd50.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd50.Location = New System.Drawing.Point(74, 83)
        Me.Cmd50.Name = "Cmd50"
        Me.Cmd50.Size = New System.Drawing.Size(57, 30)
        Me.Cmd50.TabIndex = 13
        Me.Cmd50.Text = "50%"
        Me.Cmd50.UseVisualStyleBackColor = True
        '
        'Cmd40
        '
        Me.Cmd40.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Cmd40.Location = New System.Drawing.Point(12, 84)
        Me.Cmd40.Name = "Cmd40"
        Me.Cmd40.Size = New System.Drawing.Size(57, 30)
        Me.Cmd40.TabIndex = 14
        Me.Cmd40.Text = "40%"
        Me.Cmd40.UseVisualStyleBackColor = True
        '
        'RadioDiscAmnt
        '
        Me.RadioDiscAmnt.AutoSize = True
        Me.RadioDiscAmnt.Location = New System.Drawing.Point(12, 156)
        Me.RadioDiscAmnt.Name = "RadioDiscAmnt"
        Me.RadioDiscAmnt.Size = New System.Drawing.Size(103, 17)
        Me.RadioDiscAmnt.TabIndex = 15
        Me.RadioDiscAmnt.TabStop = True
        Me.RadioDiscAmnt.Text = "ส่วนลดเป็นมูลค่า"
        Me.RadioDiscAmnt.UseVisualStyleBackColor = True
        '
        'RadioDiscPer
        '
        Me.RadioDiscPer.AutoSize = True
        Me.RadioDiscPer.Location = New System.Drawing.Point(12, 198)
        Me.RadioDiscPer.Name = "RadioDiscPer"
        Me.RadioDiscPer.Size = New System.Drawing.Size(89, 17)
        Me.RadioDiscPer.TabIndex = 17
        Me.RadioDiscPer.TabStop = True
        Me.RadioDiscPer.Text = "ส่วนลดเป็น %"
        Me.RadioDiscPer.UseVisualStyleBackColor = True
        '
        'TxtDiscPer
        '
        Me.TxtDiscPer.Enabled = False
        Me.TxtDiscPer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtDiscPer.Location = New System.Drawing.Point(14, 216)
        Me.TxtDiscPer.Name = "TxtDiscPer"
        Me.TxtDiscPer.Size = New System.Drawing.Size(55, 22)
        Me.TxtDiscPer.TabIndex = 16
        Me.TxtDiscPer.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(71, 218)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 20)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "%"
        '
        'FrmAddDisc
        '
        Me.AcceptButton = Me.CmdOKAmnt
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(209, 250)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RadioDiscPer)
        Me.Controls.Add(Me.TxtDiscPer)
        Me.Controls.Add(Me.RadioDiscAmnt)
        Me.Controls.Add(Me.Cmd40)
        Me.Controls.Add(Me.Cmd50)
        Me.Controls.Add(Me.TxtDiscAmnt)
        Me.Controls.Add(Me.CmdOKAmnt)
        Me.Controls.Add(Me.CmdNoDisc)
        Me.Controls.Add(Me.CmdFree)
        Me.Controls.Add(Me.Cmd30)
        Me.Controls.Add(Me.Cmd25)
        Me.Controls.Add(Me.Cmd20)
        Me.Controls.Add(Me.Cmd15)
        Me.Controls.Add(Me.Cmd10)
        Me.Controls.Add(Me.Cmd5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAddDisc"
        Me.Text = "ใส่ส่วนลด"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Cmd5 As System.Windows.Forms.Button
    Friend WithEvents Cmd10 As System.Windows.Forms.Button
    Friend WithEvents Cmd15 As System.Windows.Forms.Button
    Friend WithEvents Cmd20 As System.Windows.Forms.Button
    Friend WithEvents Cmd25 As System.Windows.Forms.Button
    Friend WithEvents Cmd30 As System.Windows.Forms.Button
    Friend WithEvents CmdFree As System.Windows.Forms.Button
    Friend WithEvents CmdNoDisc As System.Windows.Forms.Button
    Friend WithEvents CmdOKAmnt As System.Windows.Forms.Button
    Friend WithEvents TxtDiscAmnt As System.Windows.Forms.TextBox
    Friend WithEvents Cmd50 As System.Windows.Forms.Button
    Friend WithEvents Cmd40 As System.Windows.Forms.Button
    Friend WithEvents RadioDiscAmnt As System.Windows.Forms.RadioButton
    Friend WithEvents RadioDiscPer As System.Windows.Forms.RadioButton
    Friend WithEvents TxtDiscPer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
