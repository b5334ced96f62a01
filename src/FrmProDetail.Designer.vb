Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmProDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmProDetail))
        Me.LblStopdate = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.LblStartdate = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.LblDocNo = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LblProTopic = New System.Windows.Forms.Label
        Me.LblDocDate = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.TxtProDetail = New System.Windows.Forms.TextBox
        Me.C1DockingTab1 = New C1.Win.C1Command.C1DockingTab
        Me.C1DockingTabPage1 = New C1.Win.C1Command.C1DockingTabPage
        Me.fgProBrch = New C1.Win.C1FlexGrid.C1FlexGrid
        Me.C1DockingTabPage2 = New C1.Win.C1Command.C1DockingTabPage
        Me.fgProDesign = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTab1.SuspendLayout()
        Me.C1DockingTabPage1.SuspendLayout()
        CType(Me.fgProBrch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.C1DockingTabPage2.SuspendLayout()
        CType(Me.fgProDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LblStopdate
        '
        Me.LblStopdate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LblStopdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblStopdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblStopdate.Location = New System.Drawing.Point(118, 110)
        Me.LblStopdate.Name = "LblStopdate"
        Me.LblStopdate.Size = New System.Drawing.Size(111, 22)
        Me.LblStopdate.TabIndex = 37
        Me.LblStopdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.Location = New System.Drawing.Point(115, 93)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(64, 16)
        Me.Label8.TabIndex = 36
        Me.Label8.Text = "วันที่สิ้นสุด"
        '
        'LblStartdate
        '
        Me.LblStartdate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LblStartdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblStartdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblStartdate.Location = New System.Drawing.Point(1, 110)
        Me.LblStartdate.Name = "LblStartdate"
        Me.LblStartdate.Size = New System.Drawing.Size(111, 22)
        Me.LblStartdate.TabIndex = 35
        Me.LblStartdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(-2, 94)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(51, 16)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "วันที่เริ่ม"
        '
        'LblDocNo
        '
        Me.LblDocNo.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LblDocNo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDocNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblDocNo.Location = New System.Drawing.Point(118, 20)
        Me.LblDocNo.Name = "LblDocNo"
        Me.LblDocNo.Size = New System.Drawing.Size(111, 22)
        Me.LblDocNo.TabIndex = 33
        Me.LblDocNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(115, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(75, 16)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "เลขที่เอกสาร"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(-2, 147)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 16)
        Me.Label3.TabIndex = 31
        Me.Label3.Text = "รายละเอียด"
        '
        'LblProTopic
        '
        Me.LblProTopic.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LblProTopic.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblProTopic.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblProTopic.Location = New System.Drawing.Point(1, 64)
        Me.LblProTopic.Name = "LblProTopic"
        Me.LblProTopic.Size = New System.Drawing.Size(305, 23)
        Me.LblProTopic.TabIndex = 30
        Me.LblProTopic.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LblDocDate
        '
        Me.LblDocDate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.LblDocDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblDocDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblDocDate.Location = New System.Drawing.Point(1, 20)
        Me.LblDocDate.Name = "LblDocDate"
        Me.LblDocDate.Size = New System.Drawing.Size(111, 22)
        Me.LblDocDate.TabIndex = 29
        Me.LblDocDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(-2, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 16)
        Me.Label2.TabIndex = 28
        Me.Label2.Text = "วันที่เอกสาร"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(-2, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 16)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "ชื่อโปรฯ"
        '
        'TxtProDetail
        '
        Me.TxtProDetail.Enabled = False
        Me.TxtProDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.TxtProDetail.Location = New System.Drawing.Point(1, 166)
        Me.TxtProDetail.Multiline = True
        Me.TxtProDetail.Name = "TxtProDetail"
        Me.TxtProDetail.ReadOnly = True
        Me.TxtProDetail.Size = New System.Drawing.Size(305, 254)
        Me.TxtProDetail.TabIndex = 26
        '
        'C1DockingTab1
        '
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage1)
        Me.C1DockingTab1.Controls.Add(Me.C1DockingTabPage2)
        Me.C1DockingTab1.Location = New System.Drawing.Point(312, 4)
        Me.C1DockingTab1.Name = "C1DockingTab1"
        Me.C1DockingTab1.Size = New System.Drawing.Size(363, 416)
        Me.C1DockingTab1.TabIndex = 40
        Me.C1DockingTab1.TabsSpacing = 5
        Me.C1DockingTab1.TabStyle = C1.Win.C1Command.TabStyleEnum.Office2003
        Me.C1DockingTab1.VisualStyle = C1.Win.C1Command.VisualStyle.Office2007Black
        Me.C1DockingTab1.VisualStyleBase = C1.Win.C1Command.VisualStyle.Office2007Black
        '
        'C1DockingTabPage1
        '
        Me.C1DockingTabPage1.Controls.Add(Me.fgProBrch)
        Me.C1DockingTabPage1.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage1.Name = "C1DockingTabPage1"
        Me.C1DockingTabPage1.Size = New System.Drawing.Size(361, 391)
        Me.C1DockingTabPage1.TabIndex = 0
        Me.C1DockingTabPage1.Text = "สาขา"
        '
        'fgProBrch
        '
        Me.fgProBrch.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
        Me.fgProBrch.AllowEditing = False
        Me.fgProBrch.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.fgProBrch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgProBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fgProBrch.Location = New System.Drawing.Point(0, 0)
        Me.fgProBrch.Name = "fgProBrch"
        Me.fgProBrch.Rows.DefaultSize = 19
        Me.fgProBrch.Size = New System.Drawing.Size(361, 391)
        Me.fgProBrch.StyleInfo = resources.GetString("fgProBrch.StyleInfo")
        Me.fgProBrch.TabIndex = 39
        '
        'C1DockingTabPage2
        '
        Me.C1DockingTabPage2.Controls.Add(Me.fgProDesign)
        Me.C1DockingTabPage2.Location = New System.Drawing.Point(1, 24)
        Me.C1DockingTabPage2.Name = "C1DockingTabPage2"
        Me.C1DockingTabPage2.Size = New System.Drawing.Size(361, 391)
        Me.C1DockingTabPage2.TabIndex = 1
        Me.C1DockingTabPage2.Text = "รุ่นที่ร่วม"
        '
        'fgProDesign
        '
        Me.fgProDesign.AllowDragging = C1.Win.C1FlexGrid.AllowDraggingEnum.Rows
        Me.fgProDesign.AllowEditing = False
        Me.fgProDesign.ColumnInfo = "10,1,0,0,0,95,Columns:"
        Me.fgProDesign.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgProDesign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fgProDesign.Location = New System.Drawing.Point(0, 0)
        Me.fgProDesign.Name = "fgProDesign"
        Me.fgProDesign.Rows.DefaultSize = 19
        Me.fgProDesign.Size = New System.Drawing.Size(361, 391)
        Me.fgProDesign.StyleInfo = resources.GetString("fgProDesign.StyleInfo")
        Me.fgProDesign.TabIndex = 40
        '
        'FrmProDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(679, 423)
        Me.Controls.Add(Me.C1DockingTab1)
        Me.Controls.Add(Me.LblStopdate)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.LblStartdate)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.LblDocNo)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LblProTopic)
        Me.Controls.Add(Me.LblDocDate)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TxtProDetail)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmProDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "รายละเอียดโปรฯ"
        CType(Me.C1DockingTab1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTab1.ResumeLayout(False)
        Me.C1DockingTabPage1.ResumeLayout(False)
        CType(Me.fgProBrch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.C1DockingTabPage2.ResumeLayout(False)
        CType(Me.fgProDesign, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LblStopdate As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LblStartdate As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LblDocNo As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LblProTopic As System.Windows.Forms.Label
    Friend WithEvents LblDocDate As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TxtProDetail As System.Windows.Forms.TextBox
    Friend WithEvents C1DockingTab1 As C1.Win.C1Command.C1DockingTab
    Friend WithEvents C1DockingTabPage1 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgProBrch As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1DockingTabPage2 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgProDesign As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
