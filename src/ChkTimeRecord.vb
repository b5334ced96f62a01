Namespace POS
''' <summary>
''' One time-clock scan as FrmPCDat shows it: the branch code it was made at, the time as
''' "HH:mm:ss" and the shift ID.
''' </summary>
Public Class ChkTimeRecord
    Public Property brchcode As String = ""
    Public Property chktime As String = ""
    Public Property shiftid As String = ""
End Class
End Namespace
