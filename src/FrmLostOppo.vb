' Records a lost sale opportunity for one product. The user picks the product by scanning a
' barcode or through the search dialog, which sets GoodID and the code label, and chooses one of
' the active reasons loaded into the combo box on load. Saving inserts one AMLostOppo row, but
' only after CmdSave_Click checks that a product and a reason are both set. The form closes with
' OK only if the insert commits. param must hold a "BrchID" entry before saving.
Imports System.Data.SqlClient

Namespace POS
Public Class FrmLostOppo
    Public param As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Zero means no product has been chosen yet, and CmdSave_Click refuses to save while it stays
    ''' zero.
    ''' </summary>
    Private GoodID As Long = 0

    Public Function GetLostOppoReason() As DataTable
        Dim SqlStr As String = ""
        Dim Result As New DataTable

        SqlStr = "SELECT ReasonID, Description FROM AMLostOppoReason"
        SqlStr = SqlStr & " WHERE Active='Y'"

        Result = GetDataTable(SqlStr, Conn)
        Return Result
    End Function

    Public Function SaveLostOppo() As Boolean
        Dim SqlStr As String = ""
        Dim Result As Boolean
        Dim sqlTran As SqlTransaction


        SqlStr = "INSERT INTO AMLostOppo (BrchID,GoodID,ReasonID,Remark,ComName,SaveTime"
        SqlStr = SqlStr & ") VALUES ("
        SqlStr = SqlStr & "@BrchID"
        SqlStr = SqlStr & ",@GoodID"
        SqlStr = SqlStr & ",@ReasonID"
        SqlStr = SqlStr & ",@Remark"
        SqlStr = SqlStr & ",@ComName"
        ' SaveTime comes from the database server clock rather than from a parameter.
        SqlStr = SqlStr & ",GETDATE()"
        SqlStr = SqlStr & ")"

        Result = False
        Using cmd As New SqlCommand
            ' If the insert fails, the error is shown and the transaction on the shared Conn is
            ' rolled back, so Result stays False.
            sqlTran = Conn.BeginTransaction
            cmd.Transaction = sqlTran
            cmd.Connection = Conn
            cmd.CommandText = SqlStr
            cmd.Parameters.AddWithValue("@BrchID", param("BrchID"))
            cmd.Parameters.AddWithValue("@GoodID", GoodID)
            cmd.Parameters.AddWithValue("@ReasonID", CmbReason.SelectedValue)
            cmd.Parameters.AddWithValue("@Remark", TxtRemark.Text.Trim)
            cmd.Parameters.AddWithValue("@ComName", GetComputerName())
            Try
                cmd.ExecuteNonQuery()
                sqlTran.Commit()
                Result = True
            Catch ex As Exception
                MsgBox(ex.Message)
                sqlTran.Rollback()
            End Try
        End Using
        Return Result
    End Function

    Private Sub FrmLostOppo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '--- Load Reason
        CmbReason.DataSource = GetLostOppoReason()
        CmbReason.DisplayMember = "Description"
        CmbReason.ValueMember = "ReasonID"
        ' No reason is preselected, so the save check makes the user pick one.
        CmbReason.SelectedIndex = -1
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim Result As Boolean

        ' A missing product or a missing reason shows the same message and stops the save.
        If GoodID = 0 Or CmbReason.SelectedIndex = -1 Then
            MsgBox("ยังไม่ได้กำหนดรหัสสินค้า", MsgBoxStyle.Critical)
            Exit Sub
        End If

        Result = SaveLostOppo()
        If Result Then
            ' OK closes the modal form; after a failed save the form stays open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub CmdSearchGood_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSearchGood.Click
        Dim FrmSelectGood As New FrmSelectGood
        Dim Good As Goods

        FrmSelectGood.Multi = False
        If FrmSelectGood.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Multi is False, so only the first returned barcode is used.
            Good = New Goods(FrmSelectGood.Barcode(0))
            GoodID = Good.GetGoodData("GoodID")
            LblGoodCode.Text = Good.GetGoodData("GoodCode")
            TxtBarcodeScan.Clear()
        End If

    End Sub

    Private Sub TxtBarcodeScan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TxtBarcodeScan.KeyPress
        Dim Good As Goods

        ' Only Enter starts the lookup, so typed or scanned characters build up until Enter is
        ' pressed.
        If e.KeyChar <> Chr(13) Then
            Exit Sub
        End If

        Good = New Goods(TxtBarcodeScan.Text.Trim)
        ' An unknown barcode leaves the previous GoodID and label unchanged.
        If Not Good.Found Then
            MsgBox("ไม่พบรหัสสินค้า", MsgBoxStyle.Critical)
            Exit Sub
        End If
        GoodID = Good.GetGoodData("GoodID")
        LblGoodCode.Text = Good.GetGoodData("GoodCode")
        TxtBarcodeScan.Clear()

    End Sub
End Class
End Namespace
