Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmStockByDesign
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmStockByDesign))
        Me.fgSearchResult = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtSearch = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdSearch = New System.Windows.Forms.Button()
        CType(Me.fgSearchResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgSearchResult
        '
        Me.fgSearchResult.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgSearchResult.AllowEditing = False
        Me.fgSearchResult.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgSearchResult.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgSearchResult.ColumnInfo = "2,1,0,0,0,105,Columns:"
        Me.fgSearchResult.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgSearchResult.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgSearchResult.Location = New System.Drawing.Point(0, 71)
        Me.fgSearchResult.Name = "fgSearchResult"
        Me.fgSearchResult.Rows.Count = 1
        Me.fgSearchResult.Rows.DefaultSize = 21
        Me.fgSearchResult.Size = New System.Drawing.Size(854, 559)
        Me.fgSearchResult.StyleInfo = resources.GetString("fgSearchResult.StyleInfo")
        Me.fgSearchResult.TabIndex = 107
        '
        'TxtSearch
        '
        Me.TxtSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtSearch.Location = New System.Drawing.Point(3, 38)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(194, 26)
        Me.TxtSearch.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(0, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 16)
        Me.Label1.TabIndex = 109
        Me.Label1.Text = "Design No. / Barcode"
        '
        'CmdSearch
        '
        Me.CmdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdSearch.Location = New System.Drawing.Point(203, 38)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(90, 27)
        Me.CmdSearch.TabIndex = 110
        Me.CmdSearch.Text = "ค้นหา"
        Me.CmdSearch.UseVisualStyleBackColor = True
        '
        'FrmStockByDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(854, 630)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtSearch)
        Me.Controls.Add(Me.fgSearchResult)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmStockByDesign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ค้นหาสินค้าเป็นรุ่น"
        CType(Me.fgSearchResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fgSearchResult As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtSearch As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
End Class
End Namespace
