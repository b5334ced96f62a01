Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStockOverAll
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStockOverAll))
        Me.fgByGrade = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.LblBranch = New System.Windows.Forms.Label()
        Me.LblStockQty = New System.Windows.Forms.Label()
        Me.LblCost = New System.Windows.Forms.Label()
        Me.LblRetail = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.fgByGroup = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        CType(Me.fgByGrade, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.fgByGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgByGrade
        '
        Me.fgByGrade.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgByGrade.AllowEditing = False
        Me.fgByGrade.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgByGrade.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgByGrade.ColumnInfo = "2,1,0,0,0,105,Columns:"
        Me.fgByGrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgByGrade.Location = New System.Drawing.Point(388, 156)
        Me.fgByGrade.Name = "fgByGrade"
        Me.fgByGrade.Rows.Count = 1
        Me.fgByGrade.Rows.DefaultSize = 21
        Me.fgByGrade.Size = New System.Drawing.Size(375, 475)
        Me.fgByGrade.StyleInfo = resources.GetString("fgByGrade.StyleInfo")
        Me.fgByGrade.TabIndex = 108
        '
        'LblBranch
        '
        Me.LblBranch.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LblBranch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBranch.Location = New System.Drawing.Point(0, 1)
        Me.LblBranch.Name = "LblBranch"
        Me.LblBranch.Size = New System.Drawing.Size(271, 33)
        Me.LblBranch.TabIndex = 109
        Me.LblBranch.Text = "Branch"
        Me.LblBranch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblStockQty
        '
        Me.LblStockQty.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LblStockQty.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblStockQty.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblStockQty.Location = New System.Drawing.Point(0, 65)
        Me.LblStockQty.Name = "LblStockQty"
        Me.LblStockQty.Size = New System.Drawing.Size(136, 33)
        Me.LblStockQty.TabIndex = 110
        Me.LblStockQty.Text = "Label1"
        Me.LblStockQty.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LblCost
        '
        Me.LblCost.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LblCost.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblCost.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblCost.Location = New System.Drawing.Point(277, 76)
        Me.LblCost.Name = "LblCost"
        Me.LblCost.Size = New System.Drawing.Size(136, 33)
        Me.LblCost.TabIndex = 111
        Me.LblCost.Text = "Label1"
        Me.LblCost.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LblCost.Visible = False
        '
        'LblRetail
        '
        Me.LblRetail.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.LblRetail.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LblRetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblRetail.Location = New System.Drawing.Point(135, 65)
        Me.LblRetail.Name = "LblRetail"
        Me.LblRetail.Size = New System.Drawing.Size(136, 33)
        Me.LblRetail.TabIndex = 112
        Me.LblRetail.Text = "Label1"
        Me.LblRetail.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(135, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 33)
        Me.Label1.TabIndex = 115
        Me.Label1.Text = "มูลค่า"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(277, 44)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 33)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "ต้นทุน"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(0, 33)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 33)
        Me.Label3.TabIndex = 113
        Me.Label3.Text = "จำนวนตัว"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fgByGroup
        '
        Me.fgByGroup.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgByGroup.AllowEditing = False
        Me.fgByGroup.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgByGroup.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgByGroup.ColumnInfo = "2,1,0,0,0,105,Columns:"
        Me.fgByGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgByGroup.Location = New System.Drawing.Point(0, 156)
        Me.fgByGroup.Name = "fgByGroup"
        Me.fgByGroup.Rows.Count = 1
        Me.fgByGroup.Rows.DefaultSize = 21
        Me.fgByGroup.Size = New System.Drawing.Size(382, 475)
        Me.fgByGroup.StyleInfo = resources.GetString("fgByGroup.StyleInfo")
        Me.fgByGroup.TabIndex = 116
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Lime
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(0, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(382, 27)
        Me.Label4.TabIndex = 117
        Me.Label4.Text = "แบ่งตามกลุ่มสินค้า"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Lime
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(388, 126)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(375, 27)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "แบ่งตามเกรดสินค้า / Season"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'FrmStockOverAll
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(764, 631)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.fgByGroup)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LblRetail)
        Me.Controls.Add(Me.LblCost)
        Me.Controls.Add(Me.LblStockQty)
        Me.Controls.Add(Me.LblBranch)
        Me.Controls.Add(Me.fgByGrade)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmStockOverAll"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ภาพรวมสต็อก"
        CType(Me.fgByGrade, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.fgByGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgByGrade As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents LblBranch As System.Windows.Forms.Label
    Friend WithEvents LblStockQty As System.Windows.Forms.Label
    Friend WithEvents LblCost As System.Windows.Forms.Label
    Friend WithEvents LblRetail As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents fgByGroup As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
End Namespace
