' Declares part of a Windows Forms window with a label, a two-page tab control and a C1FlexGrid,
' plus Crystal Reports connection, logon and report-document objects that each form instance
' creates for itself, along with the standard designer constructor and Dispose.
Imports C1.Win.C1FlexGrid
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRptSale
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on an explicit Dispose, not during finalization, and
            ' the Finally block still runs the base Dispose if this throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents fgPayment As C1.Win.C1FlexGrid.C1FlexGrid

    Dim PosOpt As New POSOption
    Dim crConnectionInfo As New ConnectionInfo()
    Dim crtableLogoninfos As New TableLogOnInfos()
    Dim crtableLogoninfo As New TableLogOnInfo()
    Dim cryRptDaily As New ReportDocument
    Dim cryRptMonthly As New ReportDocument
    ''' <summary>
    ''' CrTables, CrTable and Printer_Slip_Name stay Nothing until something assigns them.
    ''' </summary>
    Dim CrTables As Tables
    Dim CrTable As Table
    Dim Printer_Slip_Name As String

End Class
End Namespace
