' A fingerprint form that the caller configures through its public fields (FMatchType, mEmpID,
' FingerNo, UserAdmin) before showing it, then reads back DialogResult and FingerNo. On load it
' starts the fingerprint engine and creates a template cache. It then either fills the cache with
' the employee's stored templates for identification or starts enrollment. Engine events drive the
' rest: OnCapture matches a scanned finger, OnEnroll saves a new template through SaveFinger, and
' OnFeatureInfo and OnImageReceived show progress and the scanned image. Closing the form frees
' the cache and stops the engine.
Namespace POS
Public Class FrmFingerAuthen
    ''' <summary>
    ''' Value 3 starts enrollment and 0 closes the form on load; any other value does nothing in the
    ''' events.
    ''' </summary>
    Public FMatchType As Integer '1=ยืนยัน1:1, 2=ระบุตัว1:ม.
    Public mEmpNo As String = ""
    Public mEmpID As Long = 0
    ''' <summary>
    ''' Input to enrollment, where 0 means the next free number. After a successful identification
    ''' it holds the matched cache ID.
    ''' </summary>
    Public FingerNo As Integer = 0
    Public UserAdmin As String = ""
    ''' <summary>
    ''' Created in Load, filled by LoadFinger and OnEnroll, and freed in FormClosed.
    ''' </summary>
    Private fpcHandle As Long
    ''' <summary>
    ''' 0 means no templates were loaded. Otherwise counting starts at 1, so 3 rows leave it at 4,
    ''' fill FFingerNames(1) to (3) and leave index 0 unused.
    ''' </summary>
    Private FingerCount As Long = 0
    Private FFingerNames() As String

    ''' <summary>
    ''' Set only by a successful enrollment; type 1 verification compares against it.
    ''' </summary>
    Private FRegTemplate As Object
    Private ErrCount As Integer = 0
    ''' <summary>
    ''' Each row's template is cached under its own FingerNo, so an identification hit returns the
    ''' database finger number. The join exists so that EmpNo comes back with the rows.
    ''' </summary>
    Private Sub LoadFinger(ByVal EmpID As Long, ByRef ZK As AxZKFPEngXControl.AxZKFPEngX)
        'Load Finger ใน Database ไปใส่ในตาราง
        Dim SqlStr As String = "Select AMEmpFinger.*,AMEmpData.EmpNo From AMEmpFinger"
        SqlStr += " INNER JOIN AMEmpData ON AMEmpFinger.EmpID=AMEmpData.EmpID"
        SqlStr += " Where AMEmpData.EmpID=" & EmpID
        SqlStr += " Order By FingerNo"
        Dim Dt As DataTable = GetDataTable(SqlStr, Conn)
        If Dt.Rows.Count = 0 Then
            FingerCount = 0
            Dt.Dispose()
            Exit Sub
        Else
            ' Every row shares the same EmpID, so the first row's EmpNo stands for them all.
            mEmpNo = Dt.Rows(0).Item("EmpNo")
        End If
        FingerCount = 1

        ' Upper bound equals the row count, giving Count+1 slots for the 1-based fill below.
        ReDim FFingerNames(Dt.Rows.Count)
        Dim tmpTxt As String

        For Each Dr As DataRow In Dt.Rows
            tmpTxt = Dr.Item("FingerTxt")
            ZK.AddRegTemplateStrToFPCacheDB(fpcHandle, Dr.Item("FingerNo"), tmpTxt)
            FFingerNames(FingerCount) = Dr.Item("FingerNo")
            FingerCount += 1
        Next

        Dt.Dispose()
    End Sub

    ''' <summary>
    ''' Same flow as LoadFinger, but it reads EmployeeFinger over ConnERP by EmployeeRun and leaves
    ''' mEmpNo untouched. EmpNo goes into the SQL unquoted, so it must be numeric text.
    ''' </summary>
    Private Sub LoadFingerERP(ByVal EmpNo As String, ByRef ZK As AxZKFPEngXControl.AxZKFPEngX)
        'Load Finger ใน Database ไปใส่ในตาราง
        Dim SqlStr As String = "Select * From EmployeeFinger"
        SqlStr += " Where EmployeeRun=" & EmpNo
        SqlStr += " Order By FingerNo"
        Dim Dt As DataTable = GetDataTable(SqlStr, ConnERP)
        If Dt.Rows.Count = 0 Then
            FingerCount = 0
            Dt.Dispose()
            Exit Sub
        End If
        FingerCount = 1

        ReDim FFingerNames(Dt.Rows.Count)
        Dim tmpTxt As String

        For Each Dr As DataRow In Dt.Rows
            tmpTxt = Dr.Item("FingerTxt")
            ZK.AddRegTemplateStrToFPCacheDB(fpcHandle, Dr.Item("FingerNo"), tmpTxt)
            FFingerNames(FingerCount) = Dr.Item("FingerNo")
            FingerCount += 1
        Next

        Dt.Dispose()
    End Sub

    ''' <summary>
    ''' Insert-or-update for a single finger. With FingerNo 0 it takes MAX+1: existing 1 and 2 give
    ''' 3, and no rows give ISNULL 0, so 1. It then checks for that exact row to choose INSERT or
    ''' UPDATE.
    ''' </summary>
    Private Sub SaveFinger(ByVal EmpID As Long, ByVal FingerNo As Integer, ByVal FingerTxt As String)
        Dim Cmd As New SqlClient.SqlCommand
        Dim Dt As DataTable
        Dim InsertNew As Boolean
        Dim SqlStr As String
        If FingerNo = 0 Then
            SqlStr = "Select ISNULL(MAX(FingerNo),0) AS FingerNo From AMEmpFinger"
            SqlStr += " Where EmpID=" & EmpID
            Dt = GetDataTable(SqlStr, Conn)
            FingerNo = Dt.Rows(0).Item("FingerNo") + 1
        End If

        SqlStr = "Select * From AMEmpFinger"
        SqlStr += " Where EmpID=" & EmpID
        SqlStr += " AND FingerNo=" & FingerNo
        Dt = GetDataTable(SqlStr, Conn)
        If Dt.Rows.Count = 0 Then
            InsertNew = True
        Else
            InsertNew = False
        End If
        Dt.Dispose()
        ' LastUpdate comes from the database server clock through GETDATE.
        If InsertNew = True Then
            SqlStr = "INSERT INTO AMEmpFinger (EmpID,FingerNo,FingerTxt,LastUpdate,ComName,UserUpdate) VALUES("
            SqlStr &= EmpID
            SqlStr += "," & FingerNo
            SqlStr += ",@FingerTxt"
            SqlStr += ",GETDATE()"
            SqlStr += ",@ComName"
            SqlStr += ",@UserAdmin"
            SqlStr += ")"
        Else
            SqlStr = "UPDATE AMEmpFinger Set FingerTxt=@FingerTxt"
            SqlStr += ",LastUpdate=GETDATE()"
            SqlStr += ",UserUpdate=@UserAdmin"
            SqlStr += ",ComName=@ComName"
            SqlStr += " Where EmpID=" & EmpID
            SqlStr += " AND FingerNo=" & FingerNo
        End If
        With Cmd
            .Connection = Conn
            .CommandText = SqlStr
            ' A Nothing template or user is stored as an empty string rather than NULL.
            .Parameters.AddWithValue("@FingerTxt", If(FingerTxt, ""))
            ' The computer name is cut to its first 50 characters.
            .Parameters.AddWithValue("@ComName", Strings.Left(GetComputerName, 50))
            .Parameters.AddWithValue("@UserAdmin", If(UserAdmin, ""))
            .ExecuteNonQuery()
        End With
    End Sub

    ''' <summary>
    ''' Same insert-or-update as SaveFinger, against EmployeeFinger on ConnERP, keyed by
    ''' EmployeeRun.
    ''' </summary>
    Private Sub SaveFingerERP(ByVal EmpNo As String, ByVal FingerNo As Integer, ByVal FingerTxt As String)
        Dim Cmd As New SqlClient.SqlCommand
        Dim Dt As DataTable
        Dim InsertNew As Boolean
        Dim SqlStr As String
        If FingerNo = 0 Then
            SqlStr = "Select ISNULL(MAX(FingerNo),0) AS FingerNo From EmployeeFinger"
            SqlStr += " Where EmployeeRun=" & EmpNo
            Dt = GetDataTable(SqlStr, ConnERP)
            FingerNo = Dt.Rows(0).Item("FingerNo") + 1
        End If

        SqlStr = "Select * From EmployeeFinger"
        SqlStr += " Where EmployeeRun=" & EmpNo
        SqlStr += " AND FingerNo=" & FingerNo
        Dt = GetDataTable(SqlStr, ConnERP)
        If Dt.Rows.Count = 0 Then
            InsertNew = True
        Else
            InsertNew = False
        End If
        Dt.Dispose()
        If InsertNew = True Then
            SqlStr = "INSERT INTO EmployeeFinger (EmployeeRun,FingerNo,FingerTxt,LastUpdate,ComName,UserUpdate) VALUES("
            SqlStr += EmpNo
            SqlStr += "," & FingerNo
            SqlStr += ",@FingerTxt"
            ' LastUpdate is built from the local clock as month/day/year hour:minute:second text
            ' with no zero padding, leaving the server to parse it.
            SqlStr += ",'" & Now.Month & "/" & Now.Day & "/" & Now.Year & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
            SqlStr += ",@ComName"
            SqlStr += ",@UserAdmin"
            SqlStr += ")"
        Else
            SqlStr = "UPDATE EmployeeFinger Set FingerTxt=@FingerTxt"
            SqlStr += ",LastUpdate='" & Now.Month & "/" & Now.Day & "/" & Now.Year & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second & "'"
            SqlStr += ",UserUpdate=@UserAdmin"
            SqlStr += ",ComName=@ComName"
            SqlStr += " Where EmployeeRun=" & EmpNo
            SqlStr += " AND FingerNo=" & FingerNo
        End If
        With Cmd
            .Connection = ConnERP
            .CommandText = SqlStr
            .Parameters.AddWithValue("@FingerTxt", If(FingerTxt, ""))
            .Parameters.AddWithValue("@ComName", Strings.Left(GetComputerName, 50))
            .Parameters.AddWithValue("@UserAdmin", If(UserAdmin, ""))
            .ExecuteNonQuery()
        End With
    End Sub

    ''' <summary>
    ''' Type 1 compares the captured template with FRegTemplate and only shows a message. Type 2
    ''' searches the cache and closes the form with a result.
    ''' </summary>
    Private Sub ZKFPEngX1_OnCapture(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnCaptureEvent) Handles ZKFPEngX1.OnCapture
        'Verify
        Dim templateStr As String = ZKFPEngX1.GetTemplateAsString()
        Dim VerRet As Long
        Dim FingerNumber As Long
        Dim FingerQuality As Long
        Dim IdenRes As Int32
        Dim ret As Boolean
        Dim score As Boolean
        If FMatchType = 1 Then
            ' score is passed by reference and is not read afterwards.
            ret = ZKFPEngX1.VerFinger(FRegTemplate, e.aTemplate, False, score)
            If ret = True Then
                MsgBox("Verify success")
            Else
                MsgBox("Verify Failed")
            End If
        ElseIf FMatchType = 2 Then
            FingerQuality = 8
            IdenRes = ZKFPEngX1.IdentificationFromStrInFPCacheDB(fpcHandle, templateStr, FingerQuality, FingerNumber)
            VerRet = IdenRes
            ' -1 means no template in the cache matched. Setting DialogResult to No closes a
            ' modally shown form.
            If VerRet = -1 Then
                MsgBox("ลายนิ้วมือไม่อยู่ในฐานข้อมูล", MsgBoxStyle.Critical)
                ErrCount += 1
                If ErrCount >= 3 Then
                End If
                Me.DialogResult = Windows.Forms.DialogResult.No
                Exit Sub
            End If
            ' The matched ID is the FingerNo that LoadFinger used as the cache key.
            FingerNo = VerRet
            DialogResult = Windows.Forms.DialogResult.OK
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' On success the template is kept for verification, added to the cache under FingerCount and
    ''' saved for mEmpID. Success and failure both end with DialogResult OK.
    ''' </summary>
    Private Sub ZKFPEngX1_OnEnroll(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnEnrollEvent) Handles ZKFPEngX1.OnEnroll
        Dim tmpStr As String
        If e.actionResult = False Then
            MsgBox("เก็บลายนิ้วมือไม่สำเร็จ", MsgBoxStyle.Critical)
        Else
            FRegTemplate = e.aTemplate
            tmpStr = ZKFPEngX1.GetTemplateAsString()
            ZKFPEngX1.AddRegTemplateStrToFPCacheDB(fpcHandle, FingerCount, tmpStr)
            SaveFinger(mEmpID, FingerNo, tmpStr)
            MsgBox("เก็บลายนิ้วมือเรียบร้อย", MsgBoxStyle.Information)
            ' Preserve keeps the names already loaded while adding a slot.
            ReDim Preserve FFingerNames(FingerCount + 1)
            FingerCount += 1
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Runs for each sample during enrollment. With EnrollCount 4, an EnrollIndex of 3 shows "1 /
    ''' 3".
    ''' </summary>
    Private Sub ZKFPEngX1_OnFeatureInfo(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnFeatureInfoEvent) Handles ZKFPEngX1.OnFeatureInfo
        Dim EnrollCount As Integer = 4
        Dim tmpStr As String = ""
        If ZKFPEngX1.IsRegister Then
            tmpStr = "วางนิ้วครั้งที่ " & CStr(EnrollCount - ZKFPEngX1.EnrollIndex) & " / 3"
            ' Quality 0 counts as a pass; any other value is shown as a fail along with its code.
            If Not e.aQuality = 0 Then
                tmpStr += " (ไม่ผ่าน) " & CStr(e.aQuality)
            Else
                tmpStr += " (ผ่าน)"
            End If
            LblStatus.Text = tmpStr
        End If
    End Sub

    ''' <summary>
    ''' Draws the image 5 pixels below LblStatus, in the space that Load sized the form for.
    ''' </summary>
    Private Sub ZKFPEngX1_OnImageReceived(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnImageReceivedEvent) Handles ZKFPEngX1.OnImageReceived
        'PrintImageAt
        ' The device context is released and the Graphics disposed once the image is drawn.
        Using G As Graphics = Me.CreateGraphics
            Dim ScreenDC As Integer = G.GetHdc.ToInt32
            ZKFPEngX1.PrintImageAt(ScreenDC, LblStatus.Left, LblStatus.Top + LblStatus.Height + 5, ZKFPEngX1.ImageWidth, ZKFPEngX1.ImageHeight)
            ' The HDC must be released before the Graphics is disposed.
            G.ReleaseHdc()
        End Using
    End Sub

    Private Sub FrmFingerAuthen_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Cleanup runs only when the engine is active, because Load may end the engine when it
        ' fails to start.
        If ZKFPEngX1.Active Then
            ZKFPEngX1.FreeFPCacheDB(fpcHandle)
            ZKFPEngX1.CancelEnroll()
            ZKFPEngX1.EndEngine()
        End If
    End Sub

    ''' <summary>
    ''' Sets up the engine and cache, then branches on FMatchType.
    ''' </summary>
    Private Sub FrmFingerChkTime_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If FMatchType = 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Me.Close()
        End If
        ' Exceptions from InitEngine are ignored here; the Active check below decides the outcome.
        Try
            ZKFPEngX1.InitEngine()
        Catch ex As Exception

        End Try
        If Not ZKFPEngX1.Active Then
            ZKFPEngX1.EndEngine()
            ' Abort tells the caller that the scanner engine could not start.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Close()
            Exit Sub
        End If
        ' The cache must exist before LoadFinger or OnEnroll add templates to it.
        fpcHandle = ZKFPEngX1.CreateFPCacheDB()


        ' The form is sized to the scanner image plus the label and a 5-pixel gap.
        Me.Width = ZKFPEngX1.ImageWidth
        Me.Height = ZKFPEngX1.ImageHeight + LblStatus.Height + 5
        '----- PrintImageAt
        LblStatus.Width = ZKFPEngX1.ImageWidth

        LblHandle.Text = fpcHandle

        Select Case FMatchType
            ' Nothing is loaded for type 1; verification uses FRegTemplate.
            Case 1
            Case 2
                'เช็คลายนิ้วมือ
                LoadFinger(mEmpID, ZKFPEngX1)
                If FingerCount = 0 Then
                    MsgBox("คุณยังไม่มีข้อมูลลายนิ้วมือ" & vbCrLf & "ติดต่อฝ่ายบุคคล", MsgBoxStyle.Critical)
                    ' Cancel closes a modally shown form when the employee has no stored
                    ' fingerprints.
                    Me.DialogResult = Windows.Forms.DialogResult.Cancel
                End If

                LblStatus.Text = "วางนิ้วที่ตัวสแกน"
                LblStatus.ForeColor = Color.Green
            Case 3
                'เพิ่มนิ้วนิ้วมือ
                'Begin Enroll
                ZKFPEngX1.BeginEnroll()
                LblStatus.Text = "วางนิ้วที่ตัวสแกน"
                LblStatus.ForeColor = Color.Green
        End Select
    End Sub
End Class
End Namespace
