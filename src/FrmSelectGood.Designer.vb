Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectGood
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelectGood))
        Me.fgDesign = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.CmdSearch = New System.Windows.Forms.Button
        Me.LblBarcode = New System.Windows.Forms.Label
        Me.TxtDesign = New System.Windows.Forms.TextBox
        Me.CmdOK = New System.Windows.Forms.Button
        CType(Me.fgDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgDesign
        '
        Me.fgDesign.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgDesign.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgDesign.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgDesign.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgDesign.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgDesign.Location = New System.Drawing.Point(3, 44)
        Me.fgDesign.Name = "fgDesign"
        Me.fgDesign.Rows.DefaultSize = 21
        Me.fgDesign.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgDesign.Size = New System.Drawing.Size(442, 220)
        Me.fgDesign.StyleInfo = resources.GetString("fgDesign.StyleInfo")
        Me.fgDesign.TabIndex = 32
        '
        'CmdSearch
        '
        Me.CmdSearch.Location = New System.Drawing.Point(147, 15)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(45, 23)
        Me.CmdSearch.TabIndex = 31
        Me.CmdSearch.Text = "ค้นหา"
        Me.CmdSearch.UseVisualStyleBackColor = True
        '
        'LblBarcode
        '
        Me.LblBarcode.AutoSize = True
        Me.LblBarcode.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblBarcode.Location = New System.Drawing.Point(0, -1)
        Me.LblBarcode.Name = "LblBarcode"
        Me.LblBarcode.Size = New System.Drawing.Size(51, 16)
        Me.LblBarcode.TabIndex = 30
        Me.LblBarcode.Text = "Design"
        '
        'TxtDesign
        '
        Me.TxtDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtDesign.Location = New System.Drawing.Point(3, 18)
        Me.TxtDesign.Name = "TxtDesign"
        Me.TxtDesign.Size = New System.Drawing.Size(138, 20)
        Me.TxtDesign.TabIndex = 29
        '
        'CmdOK
        '
        Me.CmdOK.Location = New System.Drawing.Point(375, 270)
        Me.CmdOK.Name = "CmdOK"
        Me.CmdOK.Size = New System.Drawing.Size(70, 23)
        Me.CmdOK.TabIndex = 33
        Me.CmdOK.Text = "OK"
        Me.CmdOK.UseVisualStyleBackColor = True
        '
        'FrmSelectGood
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(446, 296)
        Me.Controls.Add(Me.CmdOK)
        Me.Controls.Add(Me.fgDesign)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.LblBarcode)
        Me.Controls.Add(Me.TxtDesign)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectGood"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ค้นหาสินค้า"
        CType(Me.fgDesign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents fgDesign As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents LblBarcode As System.Windows.Forms.Label
    Friend WithEvents TxtDesign As System.Windows.Forms.TextBox
    Friend WithEvents CmdOK As System.Windows.Forms.Button
End Class
End Namespace
