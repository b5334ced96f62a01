Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmICFindDocIn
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmICFindDocIn))
        Me.fgFincDoc = New C1.Win.C1FlexGrid.C1FlexGrid()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.OptNotTrf = New System.Windows.Forms.RadioButton()
        Me.OptTrfOK = New System.Windows.Forms.RadioButton()
        Me.OptAll = New System.Windows.Forms.RadioButton()
        CType(Me.fgFincDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'fgFincDoc
        '
        Me.fgFincDoc.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgFincDoc.AllowEditing = False
        Me.fgFincDoc.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgFincDoc.AllowSorting = C1.Win.C1FlexGrid.AllowSortingEnum.None
        Me.fgFincDoc.ColumnInfo = "2,1,0,0,0,105,Columns:"
        Me.fgFincDoc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgFincDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgFincDoc.Location = New System.Drawing.Point(0, 55)
        Me.fgFincDoc.Name = "fgFincDoc"
        Me.fgFincDoc.Rows.Count = 1
        Me.fgFincDoc.Rows.DefaultSize = 21
        Me.fgFincDoc.Size = New System.Drawing.Size(732, 413)
        Me.fgFincDoc.StyleInfo = resources.GetString("fgFincDoc.StyleInfo")
        Me.fgFincDoc.TabIndex = 113
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptNotTrf)
        Me.GroupBox1.Controls.Add(Me.OptTrfOK)
        Me.GroupBox1.Controls.Add(Me.OptAll)
        Me.GroupBox1.Location = New System.Drawing.Point(0, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(241, 43)
        Me.GroupBox1.TabIndex = 114
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "เลือกสถานะ"
        '
        'OptNotTrf
        '
        Me.OptNotTrf.AutoSize = True
        Me.OptNotTrf.Location = New System.Drawing.Point(166, 20)
        Me.OptNotTrf.Name = "OptNotTrf"
        Me.OptNotTrf.Size = New System.Drawing.Size(56, 17)
        Me.OptNotTrf.TabIndex = 2
        Me.OptNotTrf.Text = "รอโอน"
        Me.OptNotTrf.UseVisualStyleBackColor = True
        '
        'OptTrfOK
        '
        Me.OptTrfOK.AutoSize = True
        Me.OptTrfOK.Location = New System.Drawing.Point(76, 20)
        Me.OptTrfOK.Name = "OptTrfOK"
        Me.OptTrfOK.Size = New System.Drawing.Size(84, 17)
        Me.OptTrfOK.TabIndex = 1
        Me.OptTrfOK.Text = "รับสินค้าแล้ว"
        Me.OptTrfOK.UseVisualStyleBackColor = True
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
        'FrmICFindDocIn
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(732, 468)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.fgFincDoc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmICFindDocIn"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ค้นหาเอกสาร"
        CType(Me.fgFincDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgFincDoc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OptNotTrf As System.Windows.Forms.RadioButton
    Friend WithEvents OptTrfOK As System.Windows.Forms.RadioButton
    Friend WithEvents OptAll As System.Windows.Forms.RadioButton
End Class
End Namespace
