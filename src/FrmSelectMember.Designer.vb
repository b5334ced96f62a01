Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectMember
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelectMember))
        Me.CmdSearch = New System.Windows.Forms.Button()
        Me.fgSearchMember = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TxtSearch = New System.Windows.Forms.TextBox()
        CType(Me.fgSearchMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CmdSearch
        '
        Me.CmdSearch.Location = New System.Drawing.Point(361, 16)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(75, 23)
        Me.CmdSearch.TabIndex = 7
        Me.CmdSearch.Text = "ค้นหา"
        Me.CmdSearch.UseVisualStyleBackColor = True
        Me.CmdSearch.Visible = False
        '
        'fgSearchMember
        '
        Me.fgSearchMember.AllowEditing = False
        Me.fgSearchMember.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgSearchMember.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.fgSearchMember.Location = New System.Drawing.Point(1, 42)
        Me.fgSearchMember.Name = "fgSearchMember"
        Me.fgSearchMember.Rows.DefaultSize = 21
        Me.fgSearchMember.Size = New System.Drawing.Size(562, 322)
        Me.fgSearchMember.StyleInfo = resources.GetString("fgSearchMember.StyleInfo")
        Me.fgSearchMember.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(-2, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(34, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "ค้นหา"
        '
        'TxtSearch
        '
        Me.TxtSearch.Location = New System.Drawing.Point(1, 16)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(354, 20)
        Me.TxtSearch.TabIndex = 4
        '
        'FrmSelectMember
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(564, 365)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.fgSearchMember)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectMember"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ค้นหาสมาชิก"
        CType(Me.fgSearchMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents fgSearchMember As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSearch As System.Windows.Forms.TextBox

End Class
End Namespace
