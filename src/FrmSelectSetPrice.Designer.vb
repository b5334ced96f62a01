Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectSetPrice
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelectSetPrice))
        Me.fgSetPrice = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.fgSetPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgSetPrice
        '
        Me.fgSetPrice.AllowEditing = False
        Me.fgSetPrice.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgSetPrice.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgSetPrice.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgSetPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgSetPrice.Location = New System.Drawing.Point(0, 0)
        Me.fgSetPrice.Name = "fgSetPrice"
        Me.fgSetPrice.Rows.DefaultSize = 21
        Me.fgSetPrice.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgSetPrice.Size = New System.Drawing.Size(783, 228)
        Me.fgSetPrice.StyleInfo = resources.GetString("fgSetPrice.StyleInfo")
        Me.fgSetPrice.TabIndex = 23
        '
        'FrmSelectSetPrice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(783, 228)
        Me.Controls.Add(Me.fgSetPrice)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectSetPrice"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "เลือกส่วนลด"
        CType(Me.fgSetPrice, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgSetPrice As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
