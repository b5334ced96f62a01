Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPOS_Ext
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
        Me.LblNetSale = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LblNetSale
        '
        Me.LblNetSale.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblNetSale.BackColor = System.Drawing.Color.Black
        Me.LblNetSale.Font = New System.Drawing.Font("Microsoft Sans Serif", 48.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.LblNetSale.ForeColor = System.Drawing.Color.Lime
        Me.LblNetSale.Location = New System.Drawing.Point(697, 3)
        Me.LblNetSale.Name = "LblNetSale"
        Me.LblNetSale.Size = New System.Drawing.Size(394, 73)
        Me.LblNetSale.TabIndex = 24
        Me.LblNetSale.Text = "10,000.00"
        Me.LblNetSale.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FrmPOS_Ext
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1094, 534)
        Me.ControlBox = False
        Me.Controls.Add(Me.LblNetSale)
        Me.Name = "FrmPOS_Ext"
        Me.Text = "Sample Boutique"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LblNetSale As System.Windows.Forms.Label
End Class
End Namespace
