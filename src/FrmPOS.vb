' Declares the point-of-sale form's controls and its per-form working state, and handles its
' construction and disposal. Construction runs the field initializers first, so the branch
' DataTable is fetched and the sale, option and Crystal Reports objects exist before
' InitializeComponent builds the controls. Controls live in WithEvents fields, so handler methods
' in the partial class can bind to them through Handles clauses. Disposal releases the designer's
' component container and then the base form.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Namespace POS
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control field is Friend WithEvents. Code anywhere in the same assembly can reach it,
    ''' and assigning a new instance to a field moves any Handles-bound event handlers over to that
    ''' new instance.
    ''' </summary>
    Friend WithEvents ToolStripExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripReturn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDelRow As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripMember As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents CmdCancel As System.Windows.Forms.Button
    Friend WithEvents RefreshMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRCInfo As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LblBuyer As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdDelRow As System.Windows.Forms.Button
    Friend WithEvents DeleteRowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MnuRCfgSale As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents LblBarcode As System.Windows.Forms.Label
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdMember As System.Windows.Forms.Button
    Friend WithEvents CmdPay As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LblNetSale As System.Windows.Forms.Label
    Friend WithEvents TxtBarcodeScan As System.Windows.Forms.TextBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents CmdSearchRefNo As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DTSaleDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents ToolStripBillVoid As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripOnTop As System.Windows.Forms.ToolStripButton
    Friend WithEvents LblBillDiscFormula As System.Windows.Forms.Label
    Friend WithEvents GrpOnTop As System.Windows.Forms.GroupBox
    Friend WithEvents LblBillDiscAmnt As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ToolStripInvIssue As System.Windows.Forms.ToolStripButton
    Friend WithEvents TxtOnTopCode As System.Windows.Forms.TextBox
    Friend WithEvents LblOnTopDesc As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CmdClearOnTop As System.Windows.Forms.Button
    Friend WithEvents TabGoodsDetail As C1.Win.C1Command.C1DockingTab
    Friend WithEvents TabPageGoods As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgSaleRow As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents TabPageShipment As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TxtBillRemark As System.Windows.Forms.TextBox
    Friend WithEvents TxtBillTaxBrch As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents TxtBillTaxID As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ChkUseBillContact As System.Windows.Forms.CheckBox
    Friend WithEvents CmbOnlineChannel As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TxtShipRemark As System.Windows.Forms.TextBox
    Friend WithEvents TxtShipPostalCode As System.Windows.Forms.TextBox
    Friend WithEvents TxtShipName As System.Windows.Forms.TextBox
    Friend WithEvents TxtShipAddr As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents CmbShipProvince As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents CmbShipAmphur As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents CmbShipDistrict As System.Windows.Forms.ComboBox
    Friend WithEvents TxtShipTel As System.Windows.Forms.TextBox
    Friend WithEvents LinkLblClear As System.Windows.Forms.LinkLabel
    Friend WithEvents C1DockingTabPage4 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgBranchSale As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TxtShipEmail As System.Windows.Forms.TextBox
    Friend WithEvents LblOnline As System.Windows.Forms.Label
    Friend WithEvents ToolStripUploadSlip As System.Windows.Forms.ToolStripButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CmdClearImg As System.Windows.Forms.Button
    Friend WithEvents CmdBrowse As System.Windows.Forms.Button
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents CmdMemberSearch As System.Windows.Forms.Button
    Friend WithEvents TxtMemberSearch As System.Windows.Forms.TextBox
    Friend WithEvents CmdClearMemberID As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents TxtOrderNoRef As System.Windows.Forms.TextBox
    Friend WithEvents C1DockingTabPage5 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgNewsFeed As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents C1DockingTabPage6 As C1.Win.C1Command.C1DockingTabPage
    Friend WithEvents fgCurPromotion As C1.Win.C1FlexGrid.C1FlexGrid
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents LblMemberType As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents ToolStripLostOppo As System.Windows.Forms.ToolStripButton
    Friend WithEvents CmdGetGoodDetailAPI As System.Windows.Forms.Button
    Friend WithEvents ToolStripSaveCredit As System.Windows.Forms.ToolStripButton

    '_________________Program Varibale 
    Dim ValBeforeEdit

    ''' <summary>
    ''' These initializers run before the constructor body. Both objects therefore already exist
    ''' while InitializeComponent creates controls and any events that setup raises are handled.
    ''' </summary>
    Private SO As New Bill
    Private POSOpt As New POSOption
    ''' <summary>
    ''' Until code assigns it, this holds Date's default value, Date.MinValue.
    ''' </summary>
    Dim ServerTime As Date
    ''' <summary>
    ''' This is Nothing until assigned, so any code that reads it must allow for that case.
    ''' </summary>
    Private Printer_Slip_Name As String

    ''' <summary>
    ''' GetBrchOnline is called once per form instance, during construction and before
    ''' InitializeComponent. If it throws, the form cannot be constructed. CurBranch is read only at
    ''' that moment, so a later change to it does not refresh this table.
    ''' </summary>
    Dim dt_brch_online As DataTable = GetBrchOnline(CurBranch)
    ''' <summary>
    ''' This has no initializer, so it stays Nothing until code fills it.
    ''' </summary>
    Dim dt_goods_items As DataTable

    ''' <summary>
    ''' The connection and logon objects start empty. They carry values only after code assigns
    ''' server, database or table logon settings to them.
    ''' </summary>
    Dim crConnectionInfo As New ConnectionInfo   ' Crystal Report Connection
    Dim crtableLogoninfos As New TableLogOnInfos ' Crystal Report
    Dim crtableLogoninfo As New TableLogOnInfo  ' Crystal Report
    ''' <summary>
    ''' Two independent report documents are created per form. Each one can load, hold and print its
    ''' own report without affecting the other.
    ''' </summary>
    Dim cryRpt As New ReportDocument ' Crystal Report
    Dim cryRpt_stub As New ReportDocument ' Crystal Report
    ''' <summary>
    ''' These have no New, so both start as Nothing. They must be assigned before any member is
    ''' used, or a NullReferenceException follows.
    ''' </summary>
    Dim CrTables As Tables          ' Crystal Report
    Dim CrTable As CrystalDecisions.CrystalReports.Engine.Table
    ''' <summary>
    ''' This is a custom .NET date-time pattern: a four-digit year, then month and day, then 24-hour
    ''' time. Uppercase HH means three in the afternoon appears as 15, and uppercase MM means month
    ''' while lowercase mm means minutes.
    ''' </summary>
    Dim expectedFormat As String = "yyyy-MM-dd HH:mm:ss"

    ''' <summary>
    ''' InitializeComponent is called after all field initializers above have run. The controls it
    ''' creates are assigned to the WithEvents fields, which attaches their Handles-bound handlers.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is still disposed even if disposing the
        ' component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone. The components field is also Nothing when the designer added no
            ' component that needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
End Namespace
