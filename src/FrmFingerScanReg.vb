' Drives a fingerprint sensor through an engine control to enroll, verify and identify employees.
' Templates are stored in the EmployeeFinger table over the shared ConnERP connection. Starting
' the engine creates an in-memory cache whose handle is kept in fpcHandle. Loading from the table
' or enrolling adds templates to that cache under a running slot number, and the employee value is
' kept at the same index of FFingerNames. The buttons set FMatchType, and each capture reads it to
' choose one-to-one verification against the last enrolled template or one-to-many identification
' against the cache.
Imports System.Data.SqlClient

Namespace POS
Public Class FrmFingerScanReg
    ''' <summary>
    ''' Chooses what OnCapture does with a scan: 0, set on initialisation, does nothing; 1 verifies
    ''' against FRegTemplate; 2 identifies against the cache.
    ''' </summary>
    Dim FMatchType As Integer
    Dim fpcHandle As Long
    'created memory cache database handle
    Dim FTempLen As Integer
    Dim FRegTemplate As Object
    'last fingerprint enrolled template string

    Dim FingerCount As Long
    'created memory cache database count
    Dim FFingerNames() As String
    'used for storing the identified match 

    Dim isConnected As Boolean


    ''' <summary>
    ''' Reads every row of EmployeeFinger, highest EmployeeRun first, into the engine cache, so the
    ''' cache handle from CmdInit must already exist.
    ''' </summary>
    Private Sub GetFinger(ByVal EmpNo As String, ByRef ZK As AxZKFPEngXControl.AxZKFPEngX)
        Dim cmd As String
        cmd = "Select * From EmployeeFinger"
        cmd = cmd & " Order By EmployeeRun DESC"
        Dim dtb As DataTable
        dtb = GetDataTable(cmd, ConnERP)
        ' With no rows, the cache and the name array are left as they were.
        If dtb.Rows.Count = 0 Then
            MsgBox("ไม่พบลายนิ้วมือในระบบ", MsgBoxStyle.Critical)
            dtb.Dispose()
            Exit Sub
        End If
        ' Names go into slots 1 to N in row order, so slot 0 stays empty. Each cache entry is
        ' added under its slot, which identification hands back to index the names.
        FingerCount = 1
        ReDim FFingerNames(FingerCount)
        For Each R As DataRow In dtb.Rows
            ' Growing the array to the current slot keeps its upper bound equal to that slot;
            ' after three rows FingerCount is 4 and the names sit at 1 to 3.
            ReDim Preserve FFingerNames(FingerCount)
            Dim str As String = R.Item("FingerTxt")
            ZK.AddRegTemplateStrToFPCacheDB(fpcHandle, FingerCount, str)
            FFingerNames(FingerCount) = R.Item("EmployeeRun")
            FingerCount = FingerCount + 1
        Next
        dtb.Dispose()
        MsgBox("Pop เรียบร้อย", MsgBoxStyle.Information)
    End Sub

    ''' <summary>
    ''' Writes a template for an employee, inserting a new row or updating the one with the same
    ''' EmployeeRun and FingerNo. A FingerNo of 0 means the next free number: existing numbers 1 and
    ''' 2 give 3, and no rows give 0 from ISNULL, so 1.
    ''' </summary>
    Private Sub SaveFinger(ByVal EmpNo As String, ByVal FingerNo As Integer, ByVal FingerTxt As String)
        Dim cmd As New SqlCommand, SQL As String
        ' CLng fails on a non-numeric ID; CmdEnroll rejects such IDs before enrolment begins.
        Dim EmpId As Long = CLng(EmpNo)
        If FingerNo = 0 Then
            SQL = "Select ISNULL(MAX(FingerNo),0) AS FingerNo From EmployeeFinger"
            SQL = SQL & " Where EmployeeRun=" & EmpId
            Dim dtb As DataTable
            dtb = GetDataTable(SQL, ConnERP)
            FingerNo = dtb.Rows(0).Item("FingerNo") + 1
        End If
        SQL = "Select * From EmployeeFinger"
        SQL = SQL & " Where EmployeeRun=" & EmpId
        SQL = SQL & " AND FingerNo=" & FingerNo
        Dim dtb2 As DataTable
        dtb2 = GetDataTable(SQL, ConnERP)
        Dim chk As Boolean
        ' A row already present for this pair turns the write into an update, so enrolling the
        ' same finger again replaces its template.
        If dtb2.Rows.Count = 0 Then chk = True Else chk = False
        dtb2.Dispose()
        If chk = True Then
            SQL = "INSERT INTO EmployeeFinger (EmployeeRun,FingerNo,FingerTxt,LastUpdate,ComName) VALUES("
            SQL = SQL & "@EmpNo"
            SQL = SQL & ",@FingerNo"
            SQL = SQL & ",@FingerTxt"
            SQL = SQL & ",@LastUpdate"
            SQL = SQL & ",@ComName"
            SQL = SQL & ")"
        Else
            SQL = "UPDATE EmployeeFinger Set FingerTxt=@FingerTxt"
            SQL = SQL & ",LastUpdate=@LastUpdate"
            SQL = SQL & ",ComName=@ComName"
            SQL = SQL & " Where EmployeeRun=@EmpNo"
            SQL = SQL & " AND FingerNo=@FingerNo"
        End If
        cmd.Connection = ConnERP
        cmd.CommandText = SQL
        cmd.Parameters.AddWithValue("@EmpNo", EmpId)
        cmd.Parameters.AddWithValue("@FingerNo", FingerNo)
        cmd.Parameters.AddWithValue("@FingerTxt", FingerTxt)
        ' LastUpdate is sent as text, month first, then hour:minute:second, with no zero padding,
        ' so nine past five shows as 5:9 in the time part.
        cmd.Parameters.AddWithValue("@LastUpdate", Now.Month() & "/" & Now.Day() & "/" & Now.Year() _
            & " " & Now.Hour() & ":" & Now.Minute & ":" & Now.Second)
        cmd.Parameters.AddWithValue("@ComName", Strings.Left(GetComputerName, 50))
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Runs on each capture from the sensor and acts only when FMatchType is 1 or 2.
    ''' </summary>
    Private Sub ZKFPEngX1_OnCapture(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnCaptureEvent) Handles ZKFPEngX1.OnCapture
        Dim strTemp As String
        strTemp = ZKFPEngX1.GetTemplateAsString()
        TextStatus.Text = "Acqired Template"
        Dim AddOrNot, pID, score, ProcessNumber As Long
        Dim FoundedScore As Boolean
        If FMatchType = 1 Then
            ' Compares the template enrolled last in this session with the one just captured; the
            ' returned flag decides the message.
            FoundedScore = ZKFPEngX1.VerFinger(FRegTemplate, e.aTemplate, False, FoundedScore)
            If FoundedScore = True Then
                MsgBox("Verify success", MsgBoxStyle.OkOnly)
            Else
                MsgBox("Verify Failed", MsgBoxStyle.OkOnly)
            End If

        ElseIf FMatchType = 2 Then
            ' ProcessNumber goes in as 8, and the message later shows it as the score, so the call
            ' writes back into it as well as into pID.
            ProcessNumber = 8
            AddOrNot = ZKFPEngX1.IdentificationFromStrInFPCacheDB(fpcHandle, strTemp, ProcessNumber, pID)

            ' A result of -1 means no cached template matched. Any other result is used as the
            ' slot a template was added under, which indexes FFingerNames.
            If AddOrNot = -1 Then
                MsgBox("Identification failed", MsgBoxStyle.Critical)
            Else
                MsgBox("Identification Success Name=" & FFingerNames(AddOrNot) & " Score = " & ProcessNumber & " Processed Number = " & pID, MsgBoxStyle.Information)
            End If
        End If
    End Sub

    ''' <summary>
    ''' After the sensor completes an enrolment, keeps the template for 1:1 verification and adds it
    ''' to the cache at the next slot. It also stores the template as finger number 1 of the typed
    ''' ID and records that ID at the same slot of FFingerNames.
    ''' </summary>
    Private Sub ZKFPEngX1_OnEnroll(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnEnrollEvent) Handles ZKFPEngX1.OnEnroll


        If e.actionResult = False Then
            MsgBox("Register failed", MsgBoxStyle.Critical)
        Else
            MsgBox("Register success", MsgBoxStyle.Information)
            FRegTemplate = e.aTemplate


            Dim RegTemplate As String
            RegTemplate = ZKFPEngX1.GetTemplateAsString()
            ' Adding to the cache before FingerCount is incremented keeps the cache slot and the
            ' name index equal.
            ZKFPEngX1.AddRegTemplateStrToFPCacheDB(fpcHandle, FingerCount, RegTemplate)
            SaveFinger(TextFingerName.Text, 1, RegTemplate)
            ' The array grows one past the slot being filled; the next ReDim reuses that spare
            ' entry.
            ReDim Preserve FFingerNames(FingerCount + 1)
            FFingerNames(FingerCount) = TextFingerName.Text
            FingerCount = FingerCount + 1
        End If
    End Sub

    ''' <summary>
    ''' Builds the status line after each feature read: remaining presses during enrolment, then
    ''' quality, where 0 reads as good and any other value is shown as its number.
    ''' </summary>
    Private Sub ZKFPEngX1_OnFeatureInfo(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnFeatureInfoEvent) Handles ZKFPEngX1.OnFeatureInfo

        Dim EnrollCount As String
        EnrollCount = ""
        If ZKFPEngX1.IsRegister Then
            EnrollCount = "Still press finger " & ZKFPEngX1.EnrollIndex & " times"
        End If

        EnrollCount = EnrollCount & " Fingerprint quality"
        If e.aQuality <> 0 Then
            EnrollCount = EnrollCount & " no good " & e.aQuality

        Else
            EnrollCount = EnrollCount & " good"

        End If
        TextStatus.Text = EnrollCount
    End Sub

    Private Sub ZKFPEngX1_OnImageReceived(ByVal sender As Object, ByVal e As AxZKFPEngXControl.IZKFPEngXEvents_OnImageReceivedEvent) Handles ZKFPEngX1.OnImageReceived
        Dim LngHDC As Integer
        ' The device context is released and the Graphics disposed once the image is drawn.
        Using G As Graphics = Me.CreateGraphics
            LngHDC = G.GetHdc.ToInt32
            ' Draws the captured image on the form just below LblPreview, at the image's own width
            ' and height.
            ZKFPEngX1.PrintImageAt(LngHDC, LblPreview.Left, LblPreview.Top + LblPreview.Height, ZKFPEngX1.ImageWidth, ZKFPEngX1.ImageHeight)
            G.ReleaseHdc()
        End Using
    End Sub

    ''' <summary>
    ''' Starts the engine and, only if it becomes active, creates the cache whose handle every cache
    ''' call uses; otherwise the engine is ended again and the button stays enabled for another try.
    ''' </summary>
    Private Sub CmdInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInit.Click

        ZKFPEngX1.InitEngine()
        If ZKFPEngX1.Active Then
            fpcHandle = ZKFPEngX1.CreateFPCacheDB()
            TextStatus.Text = "Sensor Connected"
            TextSensorCount.Text = ZKFPEngX1.SensorCount & ""
            TextSensorIndex.Text = ZKFPEngX1.SensorIndex & ""
            TextSensorSN.Text = ZKFPEngX1.SensorSN
            CmdInit.Enabled = False
            CmdEndEngine.Enabled = True
            ' Captures are ignored until Verify or Identify sets a mode.
            FMatchType = 0
        Else
            MsgBox("ไม่พบเครื่องสแกนนิ้ว", MsgBoxStyle.Critical)
            ZKFPEngX1.EndEngine()
        End If
    End Sub

    Private Sub CmdEndEngine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEndEngine.Click
        If ZKFPEngX1.Active = True Then
            ' The cache is freed while the engine is still running; after EndEngine the handle is
            ' zeroed.
            ZKFPEngX1.FreeFPCacheDB(fpcHandle)
            ZKFPEngX1.EndEngine()
            CmdInit.Enabled = True
            CmdEndEngine.Enabled = False
            fpcHandle = 0
            TextStatus.Text = "Disconnected"
            TextSensorCount.Text = ""
            TextSensorIndex.Text = ""
            TextSensorSN.Text = ""
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opens the shared ConnERP connection that GetFinger and SaveFinger use for every query
        ' and write.
        ConnERP = ConnectSqlServer(erp_server, "WebSP", "sa", "<password>")
    End Sub

    Private Sub Form1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed


        ' The connection is closed first, and then the engine shuts down in the same order as
        ' CmdEndEngine, with the cache freed before EndEngine.
        ConnERP.Close()
        If ZKFPEngX1.Active = True Then
            ZKFPEngX1.FreeFPCacheDB(fpcHandle)
            ZKFPEngX1.EndEngine()
        End If


    End Sub

    Private Sub CmdSaveImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSaveImage.Click
        Dim filenamenotype As String
        ' Both formats share this base path and differ only in extension, so each save replaces
        ' the previous file of that type.
        filenamenotype = "C:\Fingerprint"

        If OptionBMP.Checked Then
            ZKFPEngX1.SaveBitmap(filenamenotype + ".bmp")

        Else

            ZKFPEngX1.SaveJPG(filenamenotype + ".jpg")
        End If

        MsgBox("File Saved(" & filenamenotype & ")!")
    End Sub

    Private Sub CmdEnroll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEnroll.Click
        If Trim(TextFingerName.Text) = "" Then
            MsgBox("Please enter ID")
        ElseIf Not IsNumeric(Trim(TextFingerName.Text)) Then
            ' SaveFinger keeps the template under the ID as a number.
            MsgBox("ค่าที่ใส่ไม่ใช่รหัสพนักงาน", MsgBoxStyle.Critical)
        Else
            ' Enrolment finishes in OnEnroll, which reads TextFingerName again when saving.
            ZKFPEngX1.BeginEnroll()
            TextStatus.Text = "Begin Register"
        End If
    End Sub

    Private Sub CmdVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdVerify.Click
        ' Cancelling an enrolment in progress lets the next scan go to matching rather than
        ' enrolment.
        If ZKFPEngX1.IsRegister Then
            ZKFPEngX1.CancelEnroll()

        End If

        TextStatus.Text = "Start Verification(1:1)"
        FMatchType = 1

    End Sub

    Private Sub CmdIdentify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdIdentify.Click
        ' Mode 2 makes OnCapture search the whole cache instead of the single enrolled template.
        If ZKFPEngX1.IsRegister Then
            ZKFPEngX1.CancelEnroll()
        End If
        TextStatus.Text = "Start Identification(1:N)"
        FMatchType = 2
    End Sub

    Private Sub CmdPopFinger_Click(sender As Object, e As EventArgs) Handles CmdPopFinger.Click
        ' An empty ID stops here, and GetFinger receives the text as typed.
        If TextFingerName.Text.Trim = "" Then
            MsgBox("ยังไม่ได้ใส่เลข ID", MsgBoxStyle.Critical)
            Exit Sub
        End If
        GetFinger(TextFingerName.Text, ZKFPEngX1)
    End Sub
End Class
End Namespace
