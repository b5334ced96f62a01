Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectCountDoc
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
        Me.fgCountDoc = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OptNotAdjusted = New System.Windows.Forms.RadioButton()
        Me.OptAdjusted = New System.Windows.Forms.RadioButton()
        Me.OptAll = New System.Windows.Forms.RadioButton()
        CType(Me.fgCountDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fgCountDoc
        '
        Me.fgCountDoc.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgCountDoc.AllowEditing = False
        Me.fgCountDoc.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgCountDoc.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgCountDoc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgCountDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgCountDoc.Location = New System.Drawing.Point(0, 55)
        Me.fgCountDoc.Name = "fgCountDoc"
        Me.fgCountDoc.Rows.Count = 1
        Me.fgCountDoc.Rows.DefaultSize = 21
        Me.fgCountDoc.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgCountDoc.Size = New System.Drawing.Size(732, 413)
        Me.fgCountDoc.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptNotAdjusted)
        Me.GroupBox1.Controls.Add(Me.OptAdjusted)
        Me.GroupBox1.Controls.Add(Me.OptAll)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 43)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "เลือกสถานะ"
        '
        'OptNotAdjusted
        '
        Me.OptNotAdjusted.AutoSize = True
        Me.OptNotAdjusted.Location = New System.Drawing.Point(176, 20)
        Me.OptNotAdjusted.Name = "OptNotAdjusted"
        Me.OptNotAdjusted.Size = New System.Drawing.Size(90, 17)
        Me.OptNotAdjusted.TabIndex = 2
        Me.OptNotAdjusted.Text = "ยังไม่ปรับยอด"
        Me.OptNotAdjusted.UseVisualStyleBackColor = True
        '
        'OptAdjusted
        '
        Me.OptAdjusted.AutoSize = True
        Me.OptAdjusted.Location = New System.Drawing.Point(76, 20)
        Me.OptAdjusted.Name = "OptAdjusted"
        Me.OptAdjusted.Size = New System.Drawing.Size(84, 17)
        Me.OptAdjusted.TabIndex = 1
        Me.OptAdjusted.Text = "ปรับยอดแล้ว"
        Me.OptAdjusted.UseVisualStyleBackColor = True
        '
        'OptAll
        '
        Me.OptAll.AutoSize = True
        Me.OptAll.Location = New System.Drawing.Point(12, 20)
        Me.OptAll.Name = "OptAll"
        Me.OptAll.Size = New System.Drawing.Size(58, 17)
        Me.OptAll.TabIndex = 0
        Me.OptAll.Text = "ทั้งหมด"
        Me.OptAll.UseVisualStyleBackColor = True
        '
        'FrmSelectCountDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(732, 468)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.fgCountDoc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectCountDoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ค้นหาเอกสารนับสต็อก"
        CType(Me.fgCountDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgCountDoc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OptNotAdjusted As System.Windows.Forms.RadioButton
    Friend WithEvents OptAdjusted As System.Windows.Forms.RadioButton
    Friend WithEvents OptAll As System.Windows.Forms.RadioButton
End Class
End Namespace
