' Totals the sale grid's quantities per item and prints the sale slip report to the slip printer.
' Printing runs one print job per requested copy, using the shared report object cryRpt.
Option Strict Off
Option Explicit On
Imports POS.Utility
Imports POS.MODULE_REPORT
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports POS.Main
Namespace POS
Partial Public Class FrmPOS
    Inherits System.Windows.Forms.Form
#Region "VARIABLE"
#End Region

    Private Function SumItemQty() As DataTable
        Dim _SumQty As New DataTable
        _SumQty.Columns.Add("GoodID", GetType(Long))
        _SumQty.Columns.Add("GoodCode", GetType(String))
        _SumQty.Columns.Add("Qty", GetType(Long))
        _SumQty.Columns.Add("GoodDesc", GetType(String))
        _SumQty.Columns.Add("CutInveID", GetType(Long))
        Dim NewRow As Boolean
        Dim i As Integer

        ' Row 0 is skipped. Each later row is merged by the pair ID and CutInveID, so two rows
        ' with ID 5, the same CutInveID and Qty 2 and 3 give one row with Qty 5.
        For rowIndex As Integer = 1 To fgSaleRow.Rows.Count - 1
            For i = 0 To _SumQty.Rows.Count - 1
                If _SumQty.Rows(i).Item("GoodID") = fgSaleRow(rowIndex, "ID") _
                    And _SumQty.Rows(i).Item("CutInveID") = fgSaleRow(rowIndex, "CutInveID") Then
                    ' NewRow set true marks a match, and Exit For leaves i on that row so its Qty
                    ' is added to.
                    NewRow = True
                    Exit For
                End If
            Next
            If Not NewRow Then
                _SumQty.Rows.Add(fgSaleRow(rowIndex, "ID"), fgSaleRow(rowIndex, "Code"), fgSaleRow(rowIndex, "Qty"), fgSaleRow(rowIndex, "Name"), fgSaleRow(rowIndex, "CutInveID"))
            Else
                _SumQty.Rows(i).Item("Qty") += fgSaleRow(rowIndex, "Qty")
            End If
            ' Reset so the next grid row starts unmatched.
            NewRow = False
        Next

        Return _SumQty
    End Function

    Private Sub PrintSaleSlip(ByVal SOINVID As Long, ByVal Preview As Boolean, ByVal CopyCount As Integer)
        Dim frmReport As New FrmShowReport
        ' With Preview set, nothing is printed.
        If Preview Then GoTo Last

        ' cryRpt is used as already loaded; only its printer and parameters are set here.
        cryRpt.PrintOptions.PrinterName = Printer_Slip_Name
        Dim except() As Integer

        cryRpt.SetParameterValue("SOInvID", SOINVID)
        ' CopyCount of zero or less prints nothing. The first copy sends CopyDoc 0 and ExceptGrade
        ' 0, and later copies send CopyDoc 1 and the two-value array.
        For i As Integer = 1 To CopyCount
            If i > 1 Then
                except = {1005, 1006}
                ' Clearing first keeps only this copy's ExceptGrade values.
                cryRpt.ParameterFields("ExceptGrade").CurrentValues.Clear()
                cryRpt.SetParameterValue("CopyDoc", 1)
                cryRpt.SetParameterValue("ExceptGrade", except)
            Else
                cryRpt.ParameterFields("ExceptGrade").CurrentValues.Clear()
                cryRpt.SetParameterValue("CopyDoc", 0)
                cryRpt.SetParameterValue("ExceptGrade", 0)
            End If
            cryRpt.PrintToPrinter(1, False, 0, 0)
        Next


Last:
    End Sub




End Class


End Namespace
