Imports System.Data
Imports System.Data.SqlClient
Namespace POS
Public Class Employee
    ''' <summary>
    ''' Holds the Employee row whose Run equals the constructor's number; the field getter reads
    ''' only its first row.
    ''' </summary>
    Dim dt_emp_data As New DataTable
    ''' <summary>
    ''' Holds that employee's fingerprint rows sorted by FingerNo, so the Finger getter's scan meets
    ''' lower numbers first.
    ''' </summary>
    Dim dt_emp_finger As New DataTable

    Dim xEmpNo As Integer
    Private Sub GetEmpData(ByVal EmpNo As Long)
        Dim xSql As String
        xSql = "Select * From Employee Where Run=" & EmpNo
        dt_emp_data = GetDataTable(xSql, ConnERP)
    End Sub
    Private Sub GetEmpFinger(ByVal EmpNo As Long)
        Dim xSql As String
        xSql = "Select * From EmployeeFinger Where EmployeeRun=" & EmpNo & " Order By FingerNo"
        dt_emp_finger = GetDataTable(xSql, ConnERP)
    End Sub
    Public Sub New(ByVal EmpNo As Long)
        GetEmpData(EmpNo)
        ' With no employee row, fingerprints are never loaded and the finger table stays empty.
        If dt_emp_data.Rows.Count = 0 Then
            MsgBox("ไม่พบพนักงาน")
            Exit Sub
        End If
        GetEmpFinger(EmpNo)
    End Sub
    ''' <summary>
    ''' Overloads the private loader by parameter type: a String argument reads one field, and the
    ''' result is its text form rather than the typed value.
    ''' </summary>
    Public Function GetEmpData(ByVal Fld As String) As Object

        ' Reads the first row only; fails if the employee was not found.
        Return dt_emp_data.Rows(0).Item(Fld).ToString

    End Function
    Public Property Finger(ByVal FingerNo As Integer) As Object
        Get
            Dim dr_finger As DataRow
            ' Linear scan; the getter returns the first row whose FingerNo matches, or Nothing
            ' when none does.
            For Each dr_finger In dt_emp_finger.Rows
                If dr_finger("FingerNo") = FingerNo Then
                    Return dr_finger("FingerTxt")
                End If
            Next
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            Dim dr_finger As DataRow
            ' Every matching row is changed in the in-memory table only; no row is added when none
            ' matches.
            For Each dr_finger In dt_emp_finger.Rows
                If dr_finger("FingerNo") = FingerNo Then
                    dr_finger.Item("FingerTxt") = Value
                End If
            Next
        End Set
    End Property
End Class
End Namespace
