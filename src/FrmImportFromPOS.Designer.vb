Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmImportFromPOS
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
        Me.DTSaleDate = New System.Windows.Forms.DateTimePicker()
        Me.LblCurBrch = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LblBarcode = New System.Windows.Forms.Label()
        Me.CmdImport = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'DTSaleDate
        '
        Me.DTSaleDate.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTSaleDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTSaleDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTSaleDate.Location = New System.Drawing.Point(8, 73)
        Me.DTSaleDate.Name = "DTSaleDate"
        Me.DTSaleDate.Size = New System.Drawing.Size(120, 26)
        Me.DTSaleDate.TabIndex = 40
        Me.DTSaleDate.Value = New Date(2015, 7, 27, 0, 0, 0, 0)
        '
        'LblCurBrch
        '
        Me.LblCurBrch.AutoSize = True
        Me.LblCurBrch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCurBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblCurBrch.ForeColor = System.Drawing.Color.Blue
        Me.LblCurBrch.Location = New System.Drawing.Point(72, 9)
        Me.LblCurBrch.Name = "LblCurBrch"
        Me.LblCurBrch.Size = New System.Drawing.Size(137, 31)
        Me.LblCurBrch.TabIndex = 42
        Me.LblCurBrch.Text = "CurBranch"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(3, 9)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 29)
        Me.Label5.TabIndex = 41
        Me.Label5.Text = "สาขา"
        '
        'LblBarcode
        '
        Me.LblBarcode.AutoSize = True
        Me.LblBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBarcode.Location = New System.Drawing.Point(5, 54)
        Me.LblBarcode.Name = "LblBarcode"
        Me.LblBarcode.Size = New System.Drawing.Size(47, 16)
        Me.LblBarcode.TabIndex = 43
        Me.LblBarcode.Text = "วันที่ขาย"
        '
        'CmdImport
        '
        Me.CmdImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdImport.Location = New System.Drawing.Point(134, 75)
        Me.CmdImport.Name = "CmdImport"
        Me.CmdImport.Size = New System.Drawing.Size(87, 23)
        Me.CmdImport.TabIndex = 46
        Me.CmdImport.Text = "ส่งข้อมูล"
        Me.CmdImport.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 105)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(213, 23)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 47
        '
        'FrmImportFromPOS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 371)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.CmdImport)
        Me.Controls.Add(Me.LblBarcode)
        Me.Controls.Add(Me.LblCurBrch)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DTSaleDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmImportFromPOS"
        Me.Text = "โอนข้อมูลงานแฟร์"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DTSaleDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents LblCurBrch As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LblBarcode As System.Windows.Forms.Label
    Friend WithEvents CmdImport As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
End Class
End Namespace
