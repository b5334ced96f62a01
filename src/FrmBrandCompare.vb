Namespace POS
''' <summary>
''' Records the day's sales of competitor brands for the current branch. The brands are the active
''' rows of AMBrandCompare; each amount is kept in AMBrandCompareSale by branch, date and brand.
''' </summary>
Public Class FrmBrandCompare

    ''' <summary>
    ''' Fills fgBrand with every active brand, one grid row each from row 1, together with any
    ''' amount already saved for the current branch on the date in DTSaleDate; a brand with no saved
    ''' amount still gets a row, with an empty amount cell.
    ''' </summary>
    Private Sub LoadBrandSale()
        Dim dt As DataTable
        Dim strSQL As String

        strSQL = "SELECT AMBrandCompare.BrandID, AMBrandCompare.BrandName, AMBrandCompareSale.SaleAmnt"
        strSQL &= " FROM AMBrandCompare"
        ' The branch and date tests sit in the LEFT JOIN's ON clause rather than in WHERE, so a
        ' brand with no sale that day is kept with a NULL SaleAmnt instead of being dropped.
        strSQL &= " LEFT JOIN AMBrandCompareSale ON AMBrandCompare.BrandID=AMBrandCompareSale.BrandID"
        strSQL &= " AND AMBrandCompareSale.BrchID=@BrchID"
        strSQL &= " AND AMBrandCompareSale.SaleDate=@SaleDate"
        strSQL &= " WHERE AMBrandCompare.Active=1"
        strSQL &= " ORDER BY AMBrandCompare.BrandName"
        Using cmd As New SqlClient.SqlCommand(strSQL, Conn)
            cmd.Parameters.AddWithValue("@BrchID", CurBranch)
            ' Only the date part is passed, so the lookup matches the midnight value that CmdSave
            ' writes for the same day.
            cmd.Parameters.Add("@SaleDate", SqlDbType.DateTime).Value = DTSaleDate.Value.Date
            dt = GetDataTable(cmd)
        End Using

        ' Cutting the grid back to the header row first clears the cells of the previous load;
        ' then 5 brands, for example, give 6 rows, data in rows 1 to 5.
        fgBrand.Rows.Count = 1
        fgBrand.Rows.Count = dt.Rows.Count + 1
        For Each dtr As DataRow In dt.Rows
            ' Data row i goes to grid row i+1 because grid row 0 is the header.
            Dim r As Integer = dt.Rows.IndexOf(dtr) + 1
            fgBrand(r, "BrandID") = dtr("BrandID")
            fgBrand(r, "BrandName") = dtr("BrandName")
            ' A NULL amount is skipped, so the cell stays empty, and CmdSave reads an empty cell
            ' as no sale to store.
            If Not IsDBNull(dtr("SaleAmnt")) Then fgBrand(r, "SaleAmnt") = dtr("SaleAmnt")
        Next
        fgBrand.AutoSizeCols()
        dt.Dispose()
    End Sub

    Private Sub FrmBrandCompare_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        fgBrand.Rows.Count = 1
        fgBrand.Cols.Count = 3
        ' With no fixed columns, column 0 is the hidden BrandID data column and not a row-header
        ' column.
        fgBrand.Cols.Fixed = 0
        fgBrand.Cols(0).Name = "BrandID"
        fgBrand.Cols(1).Name = "BrandName"
        fgBrand.Cols(2).Name = "SaleAmnt"
        fgBrand.Cols("BrandID").Visible = False
        fgBrand.Cols("BrandName").Caption = "แบรนด์"
        fgBrand.Cols("BrandName").AllowEditing = False
        fgBrand.Cols("SaleAmnt").Caption = "ยอดขาย"
        fgBrand.Cols("SaleAmnt").Format = "n2"
        LoadBrandSale()
    End Sub

    Private Sub DTSaleDate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTSaleDate.ValueChanged
        ' Changing the date reloads the grid, so amounts typed for the previous date and not yet
        ' saved are dropped.
        LoadBrandSale()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Dim r As Integer

        ' Every row is checked before anything is written, so one non-numeric amount stops the
        ' save with nothing changed.
        For r = 1 To fgBrand.Rows.Count - 1
            If Trim(fgBrand(r, "SaleAmnt") & "") <> "" AndAlso Not IsNumeric(fgBrand(r, "SaleAmnt")) Then
                MsgBox("ค่าที่ใส่ไม่ใช่ตัวเลข : " & fgBrand(r, "BrandName"), MsgBoxStyle.Critical)
                Exit Sub
            End If
        Next

        ' All brands are rewritten in one transaction that is committed only after the last row;
        ' if a command throws, the transaction is disposed without a commit and the rows written
        ' so far in this save are rolled back.
        Using tr As SqlClient.SqlTransaction = Conn.BeginTransaction()
            For r = 1 To fgBrand.Rows.Count - 1
                Using cmd As New SqlClient.SqlCommand("DELETE FROM AMBrandCompareSale WHERE BrchID=@BrchID AND SaleDate=@SaleDate AND BrandID=@BrandID", Conn, tr)
                    cmd.Parameters.AddWithValue("@BrchID", CurBranch)
                    cmd.Parameters.Add("@SaleDate", SqlDbType.DateTime).Value = DTSaleDate.Value.Date
                    cmd.Parameters.AddWithValue("@BrandID", CLng(fgBrand(r, "BrandID")))
                    cmd.ExecuteNonQuery()
                    ' A blank amount leaves the brand with no row for that day, so clearing a cell
                    ' removes an amount saved before.
                    If Trim(fgBrand(r, "SaleAmnt") & "") <> "" Then
                        ' The same command is reused, keeping the three parameters bound for the
                        ' DELETE; only @SaleAmnt is added.
                        cmd.CommandText = "INSERT INTO AMBrandCompareSale (BrchID,SaleDate,BrandID,SaleAmnt,LastUpdate) VALUES (@BrchID,@SaleDate,@BrandID,@SaleAmnt,GETDATE())"
                        cmd.Parameters.AddWithValue("@SaleAmnt", CDec(fgBrand(r, "SaleAmnt")))
                        cmd.ExecuteNonQuery()
                    End If
                End Using
            Next
            tr.Commit()
        End Using
        MsgBox("บันทึกเรียบร้อย", MsgBoxStyle.Information)
    End Sub

End Class
End Namespace
