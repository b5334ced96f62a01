Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectRTVDoc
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelectRTVDoc))
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmbMonth = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmbYear = New System.Windows.Forms.ComboBox
        Me.CmdSearch = New System.Windows.Forms.Button
        Me.fgRTVDoc = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.OptPending = New System.Windows.Forms.RadioButton
        Me.OptComplete = New System.Windows.Forms.RadioButton
        Me.OptCNIssued = New System.Windows.Forms.RadioButton
        CType(Me.fgRTVDoc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(91, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 20)
        Me.Label1.TabIndex = 148
        Me.Label1.Text = "เดือน"
        '
        'CmbMonth
        '
        Me.CmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbMonth.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbMonth.FormattingEnabled = True
        Me.CmbMonth.Location = New System.Drawing.Point(95, 25)
        Me.CmbMonth.Name = "CmbMonth"
        Me.CmbMonth.Size = New System.Drawing.Size(120, 28)
        Me.CmbMonth.TabIndex = 147
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(0, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(18, 20)
        Me.Label2.TabIndex = 146
        Me.Label2.Text = "ปี"
        '
        'CmbYear
        '
        Me.CmbYear.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CmbYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmbYear.FormattingEnabled = True
        Me.CmbYear.Location = New System.Drawing.Point(0, 25)
        Me.CmbYear.Name = "CmbYear"
        Me.CmbYear.Size = New System.Drawing.Size(89, 28)
        Me.CmbYear.TabIndex = 145
        '
        'CmdSearch
        '
        Me.CmdSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.CmdSearch.Location = New System.Drawing.Point(304, 25)
        Me.CmdSearch.Name = "CmdSearch"
        Me.CmdSearch.Size = New System.Drawing.Size(58, 28)
        Me.CmdSearch.TabIndex = 144
        Me.CmdSearch.Text = "ค้นหา"
        Me.CmdSearch.UseVisualStyleBackColor = True
        '
        'fgRTVDoc
        '
        Me.fgRTVDoc.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.None
        Me.fgRTVDoc.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None
        Me.fgRTVDoc.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgRTVDoc.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.fgRTVDoc.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.fgRTVDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgRTVDoc.Location = New System.Drawing.Point(0, 68)
        Me.fgRTVDoc.Name = "fgRTVDoc"
        Me.fgRTVDoc.Rows.DefaultSize = 25
        Me.fgRTVDoc.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgRTVDoc.Size = New System.Drawing.Size(927, 537)
        Me.fgRTVDoc.StyleInfo = resources.GetString("fgRTVDoc.StyleInfo")
        Me.fgRTVDoc.TabIndex = 143
        '
        'OptPending
        '
        Me.OptPending.AutoSize = True
        Me.OptPending.Checked = True
        Me.OptPending.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.OptPending.Location = New System.Drawing.Point(222, 5)
        Me.OptPending.Name = "OptPending"
        Me.OptPending.Size = New System.Drawing.Size(70, 20)
        Me.OptPending.TabIndex = 149
        Me.OptPending.Text = "รอรับของ"
        Me.OptPending.UseVisualStyleBackColor = True
        '
        'OptComplete
        '
        Me.OptComplete.AutoSize = True
        Me.OptComplete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.OptComplete.Location = New System.Drawing.Point(222, 42)
        Me.OptComplete.Name = "OptComplete"
        Me.OptComplete.Size = New System.Drawing.Size(76, 20)
        Me.OptComplete.TabIndex = 150
        Me.OptComplete.Text = "รับของแล้ว"
        Me.OptComplete.UseVisualStyleBackColor = True
        '
        'OptCNIssued
        '
        Me.OptCNIssued.AutoSize = True
        Me.OptCNIssued.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.OptCNIssued.Location = New System.Drawing.Point(222, 24)
        Me.OptCNIssued.Name = "OptCNIssued"
        Me.OptCNIssued.Size = New System.Drawing.Size(74, 20)
        Me.OptCNIssued.TabIndex = 151
        Me.OptCNIssued.Text = "เปิดบิลแล้ว"
        Me.OptCNIssued.UseVisualStyleBackColor = True
        '
        'FrmSelectRTVDoc
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(927, 605)
        Me.Controls.Add(Me.OptCNIssued)
        Me.Controls.Add(Me.OptComplete)
        Me.Controls.Add(Me.OptPending)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.CmbMonth)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CmbYear)
        Me.Controls.Add(Me.CmdSearch)
        Me.Controls.Add(Me.fgRTVDoc)
        Me.Name = "FrmSelectRTVDoc"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ค้นหา RTV"
        CType(Me.fgRTVDoc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents CmbYear As System.Windows.Forms.ComboBox
    Friend WithEvents CmdSearch As System.Windows.Forms.Button
    Friend WithEvents fgRTVDoc As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents OptPending As System.Windows.Forms.RadioButton
    Friend WithEvents OptComplete As System.Windows.Forms.RadioButton
    Friend WithEvents OptCNIssued As System.Windows.Forms.RadioButton
End Class
End Namespace
