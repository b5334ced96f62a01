Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStockCard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStockCard))
        Me.fgStockCard = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CmdSearch = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtSearch = New System.Windows.Forms.TextBox
        CType(Me.fgStockCard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgStockCard
        '
        Me.fgStockCard.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgStockCard.AllowEditing = False
        Me.fgStockCard.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgStockCard.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgStockCard.ColumnInfo = "2,1,0,0,0,105,Columns:"
        Me.fgStockCard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgStockCard.Location = New System.Drawing.Point(0, 54)
        Me.fgStockCard.Name = "fgStockCard"
        Me.fgStockCard.Rows.Count = 1
        Me.fgStockCard.Rows.DefaultSize = 21
        Me.fgStockCard.Size = New System.Drawing.Size(951, 514)
        Me.fgStockCard.StyleInfo = resources.GetString("fgStockCard.StyleInfo")
        Me.fgStockCard.TabIndex = 117
        '
        'CmdSearch
        '
        Me.CmdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdSearch.Location = New System.Drawing.Point(203, 22)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(90, 27)
        Me.CmdSearch.TabIndex = 1
        Me.CmdSearch.Text = "ค้นหา"
        Me.CmdSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 16)
        Me.Label1.TabIndex = 119
        Me.Label1.Text = "Design No."
        '
        'TxtSearch
        '
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtSearch.Location = New System.Drawing.Point(3, 22)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(194, 26)
        Me.TxtSearch.TabIndex = 0
        '
        'FrmStockCard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(952, 567)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtSearch)
        Me.Controls.Add(Me.fgStockCard)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmStockCard"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "สต็อกการ์ด"
        CType(Me.fgStockCard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fgStockCard As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtSearch As System.Windows.Forms.TextBox
End Class
End Namespace
