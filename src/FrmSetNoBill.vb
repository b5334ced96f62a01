Imports System.Data.SqlClient
Namespace POS
Public Class FrmSetNoBill
    Dim SaleDate As Date
    ''' <summary>
    ''' NoBill holds the last lookup result and decides whether the button deletes or inserts.
    ''' </summary>
    Dim NoBill As Boolean
    Dim POSOpt As New POSOption
    Function GetNoBillStatus(ByVal ChkDate As Date) As Boolean
        Dim StrSql As String = "Select * From AMNoBill"
        ' The filter uses the SaleDate field rather than ChkDate, written month/day/year, so
        ' SaleDate must be set before calling.
        StrSql = StrSql & " Where SaleDate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
        StrSql = StrSql & " AND InveID=" & POSOpt.InveID
        Dim dt As DataTable = GetDataTable(StrSql, Conn)
        ' Any matching row, even several, counts as marked.
        If dt.Rows.Count = 0 Then
            GetNoBillStatus = False
        Else
            GetNoBillStatus = True
        End If
        dt.Dispose()
    End Function
    Private Sub CmdUpdateNoBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdUpdateNoBill.Click
        Dim cmd As New SqlCommand
        Dim StrSql As String
        If NoBill Then
            StrSql = "DELETE From AMNoBill"
            StrSql = StrSql & " Where SaleDate='" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
            StrSql = StrSql & " AND InveID=" & POSOpt.InveID
        Else
            StrSql = "INSERT INTO AMNoBill (SaleDate,InveID,TimeStamp)"
            StrSql = StrSql & " VALUES ("
            StrSql = StrSql & "'" & SaleDate.Month & "/" & SaleDate.Day & "/" & SaleDate.Year & "'"
            StrSql = StrSql & "," & POSOpt.InveID
            StrSql = StrSql & ",GETDATE()"
            StrSql = StrSql & ")"
        End If
        cmd.Connection = Conn
        cmd.CommandText = StrSql
        cmd.ExecuteNonQuery()
        cmd.Dispose()
        ' Re-reads the status so NoBill, the label and the button caption match the table after
        ' the change.
        DTSetNoBill_ValueChanged(sender, e)
        MsgBox("Update เรียบร้อย", MsgBoxStyle.Information)
    End Sub
    Private Sub DTSetNoBill_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTSetNoBill.ValueChanged
        SaleDate = DTSetNoBill.Value
        NoBill = GetNoBillStatus(SaleDate)
        If NoBill Then
            Me.LblNoBillStatus.ForeColor = Color.Red
            Me.LblNoBillStatus.Text = "No Bill"
            Me.CmdUpdateNoBill.Text = "ยกเลิก No bill"
        Else
            Me.LblNoBillStatus.ForeColor = Color.Black
            Me.LblNoBillStatus.Text = "ปกติ"
            Me.CmdUpdateNoBill.Text = "กำหนด No bill"
        End If

    End Sub

    ''' <summary>
    ''' Runs the refresh once so SaleDate and NoBill hold the picker's starting date before any
    ''' click.
    ''' </summary>
    Private Sub FrmSetNoBill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        DTSetNoBill_ValueChanged(sender, e)
    End Sub
End Class
End Namespace
