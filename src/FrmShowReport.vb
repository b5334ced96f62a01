' A report preview window. The caller sets RptName and the matching public fields before the form
' loads. On load, RptName picks a Crystal Reports file from the Report folder under the startup
' path, and its parameters are filled from those fields. Every table in the report is then pointed
' at the server, database and login held in PublicVar. The report is then handed to the viewer.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace POS
Public Class FrmShowReport

    ''' <summary>
    ''' Chooses the report file and parameters in the Load handler.
    ''' </summary>
    Public RptName As String
    ''' <summary>
    ''' DocuID feeds the single-document reports, arrDocuID the multi-document transfer print, and
    ''' StrVal the OriginalText parameter.
    ''' </summary>
    Public DocuID As Long, arrDocuID() As Long, InveID() As Long, StrVal As String
    Public StartDate As Date, StopDate As Date
    Public RptBrchID As Long

    Private crConnectionInfo As New ConnectionInfo
    Private crtableLogoninfos As New TableLogOnInfos
    Private crtableLogoninfo As New TableLogOnInfo

    Private cryRpt As New ReportDocument
    Private CrTables As Tables
    Private CrTable As Table

    Private Sub FrmShowReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Select Case RptName
            Case "TrfDoc"
                cryRpt.Load(Application.StartupPath & "\Report\TrfOutDoc.rpt")
                cryRpt.SetParameterValue("DocuID", DocuID)
            Case "TrfDocAll"
                cryRpt.Load(Application.StartupPath & "\Report\TrfOutDoc.rpt")
                ' The whole array is passed as values of one parameter, so one preview covers
                ' several transfer documents.
                cryRpt.SetParameterValue("DocuID", arrDocuID)
            ' Both names use the same layout and parameter.
            Case "Pickup", "Shipping"
                cryRpt.Load(Application.StartupPath & "\Report\PickupForm.rpt")
                cryRpt.SetParameterValue("DocuID", DocuID)
            Case "Invoice"
                Me.Text = "พิมพ์ Invoice"
                cryRpt.Load(Application.StartupPath & "\Report\POS_TaxInvHalf.rpt")
                cryRpt.SetParameterValue("SOInvID", DocuID)
                cryRpt.SetParameterValue("OriginalText", StrVal)
            Case "CN"
                Me.Text = "พิมพ์ ใบลดหนี้"
                cryRpt.Load(Application.StartupPath & "\Report\POS_CNHalf.rpt")
                cryRpt.SetParameterValue("SOInvID", DocuID)
                cryRpt.SetParameterValue("OriginalText", StrVal)

            ' FrmRptSale_S previews its own slip layouts, the _S files it also prints.
            Case "RptSaleDaily", "RptSaleDaily_S"
                ' "RptSaleDaily" has 12 characters, so Mid from 13 gives "" or "_S". That selects
                ' POS_SaleReportDaily.rpt or POS_SaleReportDaily_S.rpt.
                cryRpt.Load(Application.StartupPath & "\Report\POS_SaleReportDaily" & Mid(RptName, 13) & ".rpt")
                ' The branch comes from PublicVar.CurBranch, not from RptBrchID.
                cryRpt.SetParameterValue("BrchID", PublicVar.CurBranch)
                cryRpt.SetParameterValue("SaleDate", StartDate)

            Case "RptSaleMonthly", "RptSaleMonthly_S"
                ' "RptSaleMonthly" has 14 characters, so Mid from 15 adds "" or "_S" in the same
                ' way.
                cryRpt.Load(Application.StartupPath & "\Report\POS_SaleReportMonthly" & Mid(RptName, 15) & ".rpt")
                cryRpt.SetParameterValue("BrchID", PublicVar.CurBranch)
                cryRpt.SetParameterValue("StartDate", StartDate)
                cryRpt.SetParameterValue("StopDate", StopDate)
        End Select

        '------------ตั้งค่าการเชื่อมต่อฐานข้อมูล--------------------
        With crConnectionInfo
            .ServerName = PublicVar.dbServer
            .DatabaseName = PublicVar.dbName
            .UserID = PublicVar.dbUser
            .Password = PublicVar.dbPass
        End With

        CrTables = cryRpt.Database.Tables
        ' Logon is applied table by table, after Load and before the viewer gets the report, so
        ' each table reads from the configured database.
        For Each CrTable As Table In CrTables
            crtableLogoninfo = CrTable.LogOnInfo
            crtableLogoninfo.ConnectionInfo = crConnectionInfo
            CrTable.ApplyLogOnInfo(crtableLogoninfo)
        Next
        cryRpt.SetDatabaseLogon(PublicVar.dbUser, PublicVar.dbPass)

        CrystalReportViewer1.ReportSource = cryRpt
        CrystalReportViewer1.Refresh()
        CrystalReportViewer1.Zoom(2)

    End Sub

End Class
End Namespace
