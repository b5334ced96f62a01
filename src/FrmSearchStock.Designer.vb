Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSearchStock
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSearchStock))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CmdSearchByDesign = New System.Windows.Forms.Button()
        Me.fgSearch = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.TxtSearchByDesign = New System.Windows.Forms.TextBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ChkNotZero = New System.Windows.Forms.CheckBox()
        Me.CmdShow = New System.Windows.Forms.Button()
        Me.ChkAllBrch = New System.Windows.Forms.CheckBox()
        Me.ChkAllGrade = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ChkAllSize = New System.Windows.Forms.CheckBox()
        Me.ChkAllColor = New System.Windows.Forms.CheckBox()
        Me.ChkAllFabric = New System.Windows.Forms.CheckBox()
        Me.ChkAllType = New System.Windows.Forms.CheckBox()
        Me.ChkAllCate = New System.Windows.Forms.CheckBox()
        Me.ChkAllGroup = New System.Windows.Forms.CheckBox()
        Me.ChkAllSeason = New System.Windows.Forms.CheckBox()
        Me.ChkAllBrand = New System.Windows.Forms.CheckBox()
        Me.ChkLstCate = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstBrch = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstBrand = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstGrade = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstSeason = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstColor = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstType = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstSize = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstGroup = New System.Windows.Forms.CheckedListBox()
        Me.ChkLstFabric = New System.Windows.Forms.CheckedListBox()
        CType(Me.fgSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(295, 252)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 16)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Design No"
        Me.Label1.Visible = False
        '
        'CmdSearchByDesign
        '
        Me.CmdSearchByDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdSearchByDesign.Location = New System.Drawing.Point(479, 247)
        Me.CmdSearchByDesign.Name = "CmdSearchByDesign"
        Me.CmdSearchByDesign.Size = New System.Drawing.Size(119, 24)
        Me.CmdSearchByDesign.TabIndex = 32
        Me.CmdSearchByDesign.Text = "หาโดย Design"
        Me.CmdSearchByDesign.UseVisualStyleBackColor = True
        Me.CmdSearchByDesign.Visible = False
        '
        'fgSearch
        '
        Me.fgSearch.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgSearch.AllowEditing = False
        Me.fgSearch.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgSearch.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgSearch.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgSearch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgSearch.Location = New System.Drawing.Point(0, 0)
        Me.fgSearch.Name = "fgSearch"
        Me.fgSearch.Rows.DefaultSize = 21
        Me.fgSearch.Size = New System.Drawing.Size(1268, 263)
        Me.fgSearch.StyleInfo = resources.GetString("fgSearch.StyleInfo")
        Me.fgSearch.TabIndex = 0
        '
        'TxtSearchByDesign
        '
        Me.TxtSearchByDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtSearchByDesign.Location = New System.Drawing.Point(373, 249)
        Me.TxtSearchByDesign.Name = "TxtSearchByDesign"
        Me.TxtSearchByDesign.Size = New System.Drawing.Size(100, 22)
        Me.TxtSearchByDesign.TabIndex = 33
        Me.TxtSearchByDesign.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.fgSearch)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 278)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1268, 263)
        Me.Panel2.TabIndex = 31
        '
        'ChkNotZero
        '
        Me.ChkNotZero.AutoSize = True
        Me.ChkNotZero.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkNotZero.Location = New System.Drawing.Point(4, 251)
        Me.ChkNotZero.Name = "ChkNotZero"
        Me.ChkNotZero.Size = New System.Drawing.Size(178, 20)
        Me.ChkNotZero.TabIndex = 30
        Me.ChkNotZero.Text = "แสดงเฉพาะสินค้าที่เหลือในสต็อก"
        Me.ChkNotZero.UseVisualStyleBackColor = True
        '
        'CmdShow
        '
        Me.CmdShow.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdShow.Location = New System.Drawing.Point(190, 247)
        Me.CmdShow.Name = "CmdShow"
        Me.CmdShow.Size = New System.Drawing.Size(75, 23)
        Me.CmdShow.TabIndex = 29
        Me.CmdShow.Text = "แสดง"
        Me.CmdShow.UseVisualStyleBackColor = True
        '
        'ChkAllBrch
        '
        Me.ChkAllBrch.AutoSize = True
        Me.ChkAllBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllBrch.Location = New System.Drawing.Point(1151, 9)
        Me.ChkAllBrch.Name = "ChkAllBrch"
        Me.ChkAllBrch.Size = New System.Drawing.Size(51, 20)
        Me.ChkAllBrch.TabIndex = 16
        Me.ChkAllBrch.Text = "สาขา"
        Me.ChkAllBrch.UseVisualStyleBackColor = True
        '
        'ChkAllGrade
        '
        Me.ChkAllGrade.AutoSize = True
        Me.ChkAllGrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllGrade.Location = New System.Drawing.Point(1071, 9)
        Me.ChkAllGrade.Name = "ChkAllGrade"
        Me.ChkAllGrade.Size = New System.Drawing.Size(49, 20)
        Me.ChkAllGrade.TabIndex = 19
        Me.ChkAllGrade.Text = "เกรด"
        Me.ChkAllGrade.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.Controls.Add(Me.ChkAllBrch)
        Me.Panel1.Controls.Add(Me.ChkAllGrade)
        Me.Panel1.Controls.Add(Me.ChkAllSize)
        Me.Panel1.Controls.Add(Me.ChkAllColor)
        Me.Panel1.Controls.Add(Me.ChkAllFabric)
        Me.Panel1.Controls.Add(Me.ChkAllType)
        Me.Panel1.Controls.Add(Me.ChkAllCate)
        Me.Panel1.Controls.Add(Me.ChkAllGroup)
        Me.Panel1.Controls.Add(Me.ChkAllSeason)
        Me.Panel1.Controls.Add(Me.ChkAllBrand)
        Me.Panel1.Controls.Add(Me.ChkLstCate)
        Me.Panel1.Controls.Add(Me.ChkLstBrch)
        Me.Panel1.Controls.Add(Me.ChkLstBrand)
        Me.Panel1.Controls.Add(Me.ChkLstGrade)
        Me.Panel1.Controls.Add(Me.ChkLstSeason)
        Me.Panel1.Controls.Add(Me.ChkLstColor)
        Me.Panel1.Controls.Add(Me.ChkLstType)
        Me.Panel1.Controls.Add(Me.ChkLstSize)
        Me.Panel1.Controls.Add(Me.ChkLstGroup)
        Me.Panel1.Controls.Add(Me.ChkLstFabric)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1268, 241)
        Me.Panel1.TabIndex = 28
        '
        'ChkAllSize
        '
        Me.ChkAllSize.AutoSize = True
        Me.ChkAllSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllSize.Location = New System.Drawing.Point(989, 9)
        Me.ChkAllSize.Name = "ChkAllSize"
        Me.ChkAllSize.Size = New System.Drawing.Size(46, 20)
        Me.ChkAllSize.TabIndex = 18
        Me.ChkAllSize.Text = "ไซส์"
        Me.ChkAllSize.UseVisualStyleBackColor = True
        '
        'ChkAllColor
        '
        Me.ChkAllColor.AutoSize = True
        Me.ChkAllColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllColor.Location = New System.Drawing.Point(858, 9)
        Me.ChkAllColor.Name = "ChkAllColor"
        Me.ChkAllColor.Size = New System.Drawing.Size(34, 20)
        Me.ChkAllColor.TabIndex = 17
        Me.ChkAllColor.Text = "สี"
        Me.ChkAllColor.UseVisualStyleBackColor = True
        '
        'ChkAllFabric
        '
        Me.ChkAllFabric.AutoSize = True
        Me.ChkAllFabric.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllFabric.Location = New System.Drawing.Point(713, 9)
        Me.ChkAllFabric.Name = "ChkAllFabric"
        Me.ChkAllFabric.Size = New System.Drawing.Size(87, 20)
        Me.ChkAllFabric.TabIndex = 16
        Me.ChkAllFabric.Text = "โครงสร้างผ้า"
        Me.ChkAllFabric.UseVisualStyleBackColor = True
        '
        'ChkAllType
        '
        Me.ChkAllType.AutoSize = True
        Me.ChkAllType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllType.Location = New System.Drawing.Point(538, 9)
        Me.ChkAllType.Name = "ChkAllType"
        Me.ChkAllType.Size = New System.Drawing.Size(91, 20)
        Me.ChkAllType.TabIndex = 15
        Me.ChkAllType.Text = "แบบสินค้า/Fit"
        Me.ChkAllType.UseVisualStyleBackColor = True
        '
        'ChkAllCate
        '
        Me.ChkAllCate.AutoSize = True
        Me.ChkAllCate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllCate.Location = New System.Drawing.Point(389, 9)
        Me.ChkAllCate.Name = "ChkAllCate"
        Me.ChkAllCate.Size = New System.Drawing.Size(60, 20)
        Me.ChkAllCate.TabIndex = 14
        Me.ChkAllCate.Text = "ชนิดผ้า"
        Me.ChkAllCate.UseVisualStyleBackColor = True
        '
        'ChkAllGroup
        '
        Me.ChkAllGroup.AutoSize = True
        Me.ChkAllGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllGroup.Location = New System.Drawing.Point(242, 9)
        Me.ChkAllGroup.Name = "ChkAllGroup"
        Me.ChkAllGroup.Size = New System.Drawing.Size(72, 20)
        Me.ChkAllGroup.TabIndex = 13
        Me.ChkAllGroup.Text = "กลุ่มสินค้า"
        Me.ChkAllGroup.UseVisualStyleBackColor = True
        '
        'ChkAllSeason
        '
        Me.ChkAllSeason.AutoSize = True
        Me.ChkAllSeason.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllSeason.Location = New System.Drawing.Point(137, 9)
        Me.ChkAllSeason.Name = "ChkAllSeason"
        Me.ChkAllSeason.Size = New System.Drawing.Size(48, 20)
        Me.ChkAllSeason.TabIndex = 12
        Me.ChkAllSeason.Text = "ซีซั่น"
        Me.ChkAllSeason.UseVisualStyleBackColor = True
        '
        'ChkAllBrand
        '
        Me.ChkAllBrand.AutoSize = True
        Me.ChkAllBrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkAllBrand.Location = New System.Drawing.Point(5, 9)
        Me.ChkAllBrand.Name = "ChkAllBrand"
        Me.ChkAllBrand.Size = New System.Drawing.Size(60, 20)
        Me.ChkAllBrand.TabIndex = 11
        Me.ChkAllBrand.Text = "แบรนด์"
        Me.ChkAllBrand.UseVisualStyleBackColor = True
        '
        'ChkLstCate
        '
        Me.ChkLstCate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstCate.FormattingEnabled = True
        Me.ChkLstCate.Location = New System.Drawing.Point(389, 35)
        Me.ChkLstCate.Name = "ChkLstCate"
        Me.ChkLstCate.Size = New System.Drawing.Size(141, 174)
        Me.ChkLstCate.TabIndex = 3
        '
        'ChkLstBrch
        '
        Me.ChkLstBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstBrch.FormattingEnabled = True
        Me.ChkLstBrch.Location = New System.Drawing.Point(1151, 35)
        Me.ChkLstBrch.Name = "ChkLstBrch"
        Me.ChkLstBrch.Size = New System.Drawing.Size(110, 174)
        Me.ChkLstBrch.TabIndex = 9
        '
        'ChkLstBrand
        '
        Me.ChkLstBrand.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstBrand.FormattingEnabled = True
        Me.ChkLstBrand.Location = New System.Drawing.Point(4, 35)
        Me.ChkLstBrand.Name = "ChkLstBrand"
        Me.ChkLstBrand.Size = New System.Drawing.Size(127, 174)
        Me.ChkLstBrand.TabIndex = 0
        '
        'ChkLstGrade
        '
        Me.ChkLstGrade.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstGrade.FormattingEnabled = True
        Me.ChkLstGrade.Location = New System.Drawing.Point(1071, 35)
        Me.ChkLstGrade.Name = "ChkLstGrade"
        Me.ChkLstGrade.Size = New System.Drawing.Size(74, 174)
        Me.ChkLstGrade.TabIndex = 8
        '
        'ChkLstSeason
        '
        Me.ChkLstSeason.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstSeason.FormattingEnabled = True
        Me.ChkLstSeason.Location = New System.Drawing.Point(137, 35)
        Me.ChkLstSeason.Name = "ChkLstSeason"
        Me.ChkLstSeason.Size = New System.Drawing.Size(99, 174)
        Me.ChkLstSeason.TabIndex = 1
        '
        'ChkLstColor
        '
        Me.ChkLstColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstColor.FormattingEnabled = True
        Me.ChkLstColor.Location = New System.Drawing.Point(858, 35)
        Me.ChkLstColor.Name = "ChkLstColor"
        Me.ChkLstColor.Size = New System.Drawing.Size(125, 174)
        Me.ChkLstColor.TabIndex = 7
        '
        'ChkLstType
        '
        Me.ChkLstType.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstType.FormattingEnabled = True
        Me.ChkLstType.Location = New System.Drawing.Point(536, 35)
        Me.ChkLstType.Name = "ChkLstType"
        Me.ChkLstType.Size = New System.Drawing.Size(169, 174)
        Me.ChkLstType.TabIndex = 4
        '
        'ChkLstSize
        '
        Me.ChkLstSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstSize.FormattingEnabled = True
        Me.ChkLstSize.Location = New System.Drawing.Point(989, 35)
        Me.ChkLstSize.Name = "ChkLstSize"
        Me.ChkLstSize.Size = New System.Drawing.Size(76, 174)
        Me.ChkLstSize.TabIndex = 6
        '
        'ChkLstGroup
        '
        Me.ChkLstGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstGroup.FormattingEnabled = True
        Me.ChkLstGroup.Location = New System.Drawing.Point(242, 35)
        Me.ChkLstGroup.Name = "ChkLstGroup"
        Me.ChkLstGroup.Size = New System.Drawing.Size(141, 174)
        Me.ChkLstGroup.TabIndex = 2
        '
        'ChkLstFabric
        '
        Me.ChkLstFabric.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.ChkLstFabric.FormattingEnabled = True
        Me.ChkLstFabric.Location = New System.Drawing.Point(711, 35)
        Me.ChkLstFabric.Name = "ChkLstFabric"
        Me.ChkLstFabric.Size = New System.Drawing.Size(141, 174)
        Me.ChkLstFabric.TabIndex = 5
        '
        'FrmSearchStock
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1268, 541)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmdSearchByDesign)
        Me.Controls.Add(Me.TxtSearchByDesign)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.ChkNotZero)
        Me.Controls.Add(Me.CmdShow)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "FrmSearchStock"
        Me.Text = "Search Stock"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.fgSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdSearchByDesign As System.Windows.Forms.Button
    Friend WithEvents fgSearch As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TxtSearchByDesign As System.Windows.Forms.TextBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ChkNotZero As System.Windows.Forms.CheckBox
    Friend WithEvents CmdShow As System.Windows.Forms.Button
    Friend WithEvents ChkAllBrch As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllGrade As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ChkAllSize As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllColor As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllFabric As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllType As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllCate As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllGroup As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllSeason As System.Windows.Forms.CheckBox
    Friend WithEvents ChkAllBrand As System.Windows.Forms.CheckBox
    Friend WithEvents ChkLstCate As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstBrch As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstBrand As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstGrade As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstSeason As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstColor As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstType As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstSize As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstGroup As System.Windows.Forms.CheckedListBox
    Friend WithEvents ChkLstFabric As System.Windows.Forms.CheckedListBox
End Class
End Namespace
