Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSelectOnTop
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmSelectOnTop))
        Me.fgOnTop = New C1.Win.C1FlexGrid.C1FlexGrid
        CType(Me.fgOnTop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'fgOnTop
        '
        Me.fgOnTop.AllowEditing = False
        Me.fgOnTop.BorderStyle = C1.Win.C1FlexGrid.Util.BaseControls.BorderStyleEnum.FixedSingle
        Me.fgOnTop.ColumnInfo = "10,1,0,0,0,105,Columns:"
        Me.fgOnTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.fgOnTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.fgOnTop.Location = New System.Drawing.Point(0, 0)
        Me.fgOnTop.Name = "fgOnTop"
        Me.fgOnTop.Rows.DefaultSize = 21
        Me.fgOnTop.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
        Me.fgOnTop.Size = New System.Drawing.Size(847, 220)
        Me.fgOnTop.StyleInfo = resources.GetString("fgOnTop.StyleInfo")
        Me.fgOnTop.TabIndex = 22
        '
        'FrmSelectOnTop
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(847, 220)
        Me.Controls.Add(Me.fgOnTop)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmSelectOnTop"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "On Top Promotion"
        CType(Me.fgOnTop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents fgOnTop As C1.Win.C1FlexGrid.C1FlexGrid
End Class
End Namespace
