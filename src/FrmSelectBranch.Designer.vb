Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectBranch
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
        Me.LstSelectBranch = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout
        '
        'LstSelectBranch
        '
        Me.LstSelectBranch.FormattingEnabled = true
        Me.LstSelectBranch.Location = New System.Drawing.Point(3, 22)
        Me.LstSelectBranch.Name = "LstSelectBranch"
        Me.LstSelectBranch.Size = New System.Drawing.Size(273, 108)
        Me.LstSelectBranch.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(0, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Select Branch"
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(201, 145)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(75, 23)
        Me.CmdOK.TabIndex = 4
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = true
        '
        'FrmSelectBranch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(283, 173)
        Me.Controls.Add(Me.LstSelectBranch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "FrmSelectBranch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "เลือกสาขา"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents LstSelectBranch As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdOK As System.Windows.Forms.Button
End Class
End Namespace
