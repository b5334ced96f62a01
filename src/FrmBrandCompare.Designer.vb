Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBrandCompare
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
        Me.DTSaleDate = New System.Windows.Forms.DateTimePicker()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.fgBrand = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgBrand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(2, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "วันที่"
        '
        'DTSaleDate
        '
        Me.DTSaleDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.DTSaleDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTSaleDate.Location = New System.Drawing.Point(43, 8)
        Me.DTSaleDate.Name = "DTSaleDate"
        Me.DTSaleDate.Size = New System.Drawing.Size(123, 26)
        Me.DTSaleDate.TabIndex = 1
        '
        'CmdSave
        '
        Me.CmdSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdSave.Location = New System.Drawing.Point(172, 8)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(80, 26)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "บันทึก"
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'fgBrand
        '
        Me.fgBrand.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgBrand.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgBrand.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgBrand.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgBrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgBrand.Location = New System.Drawing.Point(0, 42)
        Me.fgBrand.Name = "fgBrand"
        Me.fgBrand.Rows.Count = 1
        Me.fgBrand.Rows.DefaultSize = 25
        Me.fgBrand.Size = New System.Drawing.Size(400, 420)
        Me.fgBrand.TabIndex = 3
        '
        'FrmBrandCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(400, 462)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DTSaleDate)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.fgBrand)
        Me.Name = "FrmBrandCompare"
        Me.Text = "บันทึกยอดคู่แข่ง"
        CType(Me.fgBrand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTSaleDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents fgBrand As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
