Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCutBranch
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCutBranch))
        Me.fgCutBrch = New C1.Win.C1FlexGrid.C1FlexGrid()
        CType(Me.fgCutBrch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgCutBrch
        '
        Me.fgCutBrch.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgCutBrch.ColumnInfo = "10,1,0,0,0,125,Columns:"
        Me.fgCutBrch.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgCutBrch.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!)
        Me.fgCutBrch.Location = New System.Drawing.Point(0, 0)
        Me.fgCutBrch.Name = "fgCutBrch"
        Me.fgCutBrch.Rows.DefaultSize = 25
        Me.fgCutBrch.Size = New System.Drawing.Size(284, 261)
        Me.fgCutBrch.StyleInfo = resources.GetString("fgCutBrch.StyleInfo")
        Me.fgCutBrch.TabIndex = 23
        '
        'FrmCutBranch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 261)
        Me.Controls.Add(Me.fgCutBrch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCutBranch"
        Me.Text = "สาขา"
        CType(Me.fgCutBrch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgCutBrch As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
