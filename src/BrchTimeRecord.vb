Namespace POS
''' <summary>
''' One AMEmpBrchTime row as FrmPCDat keeps it: the branch's three work periods as "HH:mm" text
''' ("" when not set) and its late/early allowances and overtime cuts in minutes, as text.
''' </summary>
Public Class BrchTimeRecord
    Public Property start1 As String = ""
    Public Property stop1 As String = ""
    Public Property start2 As String = ""
    Public Property stop2 As String = ""
    Public Property start3 As String = ""
    Public Property stop3 As String = ""
    Public Property inlate_allow As String = ""
    Public Property outearly_allow As String = ""
    Public Property inlate_cut_ot_begin As String = ""
    Public Property inlate_cut_ot_interval As String = ""
    Public Property outearly_cut_ot_begin As String = ""
    Public Property outearly_cut_ot_interval As String = ""
End Class
End Namespace
