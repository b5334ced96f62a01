' Stand-in for the ZKFinger fingerprint reader ActiveX (AxZKFPEngXControl.AxZKFPEngX and its event
' arguments). There is no sensor: a capture is triggered by TriggerCapture() or a click on the
' control, and the captured finger's template is the text of the file named by the environment
' variable ZKFINGER_TEMPLATE_FILE (re-read at each capture). Templates match when their trimmed
' texts are equal.

Imports System.ComponentModel
Imports System.IO

Namespace AxZKFPEngXControl

    Public Class IZKFPEngXEvents_OnImageReceivedEvent
        Public aImageValid As Boolean
        Public Sub New(aImageValid As Boolean)
            Me.aImageValid = aImageValid
        End Sub
    End Class

    Public Class IZKFPEngXEvents_OnFeatureInfoEvent
        ''' <summary>0 = good; any other value = a bad press.</summary>
        Public aQuality As Integer
        Public Sub New(aQuality As Integer)
            Me.aQuality = aQuality
        End Sub
    End Class

    Public Class IZKFPEngXEvents_OnCaptureEvent
        Public actionResult As Boolean
        ''' <summary>The captured template (its text).</summary>
        Public aTemplate As Object
        Public Sub New(actionResult As Boolean, aTemplate As Object)
            Me.actionResult = actionResult
            Me.aTemplate = aTemplate
        End Sub
    End Class

    Public Class IZKFPEngXEvents_OnEnrollEvent
        Public actionResult As Boolean
        ''' <summary>The enrolled template (its text); Nothing when enrolment failed.</summary>
        Public aTemplate As Object
        Public Sub New(actionResult As Boolean, aTemplate As Object)
            Me.actionResult = actionResult
            Me.aTemplate = aTemplate
        End Sub
    End Class

    ''' <summary>
    ''' The reader. After InitEngine, each capture raises OnImageReceived, then OnFeatureInfo, then
    ''' either one enrolment step (during BeginEnroll; OnEnroll after EnrollCount equal presses, or at
    ''' once with actionResult False when a press differs from the first) or OnCapture. A capture with
    ''' no template (variable unset, file missing or empty) raises only OnImageReceived (invalid) and
    ''' OnFeatureInfo with a bad quality.
    ''' </summary>
    Public Class AxZKFPEngX
        Inherits Control
        Implements ISupportInitialize

        Public Const TemplateFileVariable As String = "ZKFINGER_TEMPLATE_FILE"

        Private _active As Boolean
        Private _template As String = ""
        Private _enrollFirst As String
        Private _nextHandle As Integer = 1
        Private ReadOnly _caches As New Dictionary(Of Integer, List(Of KeyValuePair(Of Integer, String)))

        Public Event OnImageReceived(sender As Object, e As IZKFPEngXEvents_OnImageReceivedEvent)
        Public Event OnFeatureInfo(sender As Object, e As IZKFPEngXEvents_OnFeatureInfoEvent)
        Public Event OnCapture(sender As Object, e As IZKFPEngXEvents_OnCaptureEvent)
        Public Event OnEnroll(sender As Object, e As IZKFPEngXEvents_OnEnrollEvent)

        Public Sub New()
            BackColor = Color.SteelBlue
        End Sub

        ''' <summary>Persisted ActiveX state from the designer; ignored.</summary>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property Active As Boolean
            Get
                Return _active
            End Get
        End Property

        Public ReadOnly Property ImageWidth As Integer
            Get
                Return 280
            End Get
        End Property

        Public ReadOnly Property ImageHeight As Integer
            Get
                Return 360
            End Get
        End Property

        Public ReadOnly Property SensorCount As Integer
            Get
                Return 1
            End Get
        End Property

        Public ReadOnly Property SensorIndex As Integer
            Get
                Return 0
            End Get
        End Property

        Public ReadOnly Property SensorSN As String
            Get
                Return "STANDIN-0001"
            End Get
        End Property

        ''' <summary>Presses needed for one enrolment.</summary>
        Public Property EnrollCount As Integer = 3

        ''' <summary>True between BeginEnroll and the end of enrolment.</summary>
        Public ReadOnly Property IsRegister As Boolean

        ''' <summary>Presses still needed, counting the one being processed (EnrollCount down to 1).</summary>
        Public ReadOnly Property EnrollIndex As Integer

        Public Function InitEngine() As Integer
            _active = True
            Return 0
        End Function

        Public Sub EndEngine()
            _active = False
            _IsRegister = False
            _caches.Clear()
        End Sub

        Public Sub BeginEnroll()
            _IsRegister = True
            _EnrollIndex = EnrollCount
            _enrollFirst = Nothing
        End Sub

        Public Sub CancelEnroll()
            _IsRegister = False
            _EnrollIndex = 0
            _enrollFirst = Nothing
        End Sub

        ''' <summary>The last captured template, or after enrolment the enrolled one.</summary>
        Public Function GetTemplateAsString() As String
            Return _template
        End Function

        Public Function VerFinger(ByRef regTemplate As Object, verTemplate As Object, doLearning As Boolean, ByRef regTemplateChanged As Boolean) As Boolean
            regTemplateChanged = False
            Return Same(TemplateText(regTemplate), TemplateText(verTemplate))
        End Function

        Public Function CreateFPCacheDB() As Integer
            Dim h = _nextHandle
            _nextHandle += 1
            _caches(h) = New List(Of KeyValuePair(Of Integer, String))
            Return h
        End Function

        Public Sub FreeFPCacheDB(fpcHandle As Integer)
            _caches.Remove(fpcHandle)
        End Sub

        Public Function AddRegTemplateStrToFPCacheDB(fpcHandle As Integer, FPID As Integer, ARegTemplateStr As String) As Integer
            Dim cache As List(Of KeyValuePair(Of Integer, String)) = Nothing
            If Not _caches.TryGetValue(fpcHandle, cache) Then Return 0
            cache.Add(New KeyValuePair(Of Integer, String)(FPID, TemplateText(ARegTemplateStr)))
            Return 1
        End Function

        ''' <summary>
        ''' Returns the FPID of the first cached template equal to the given one, or -1. Score is set
        ''' to 100 on a match and 0 otherwise; ProcessedFPNumber to the number of templates compared.
        ''' </summary>
        Public Function IdentificationFromStrInFPCacheDB(fpcHandle As Integer, AVerTemplateStr As String, ByRef Score As Integer, ByRef ProcessedFPNumber As Integer) As Integer
            Dim cache As List(Of KeyValuePair(Of Integer, String)) = Nothing
            Score = 0
            ProcessedFPNumber = 0
            If Not _caches.TryGetValue(fpcHandle, cache) Then Return -1
            Dim probe = TemplateText(AVerTemplateStr)
            For Each entry In cache
                ProcessedFPNumber += 1
                If Same(entry.Value, probe) Then
                    Score = 100
                    Return entry.Key
                End If
            Next
            Return -1
        End Function

        ''' <summary>Draws the sensor image on a device context; there is no image, so nothing is drawn.</summary>
        Public Sub PrintImageAt(hdc As Integer, x As Integer, y As Integer, aWidth As Integer, aHeight As Integer)
        End Sub

        Public Sub SaveBitmap(fileName As String)
            SaveImage(fileName, Imaging.ImageFormat.Bmp)
        End Sub

        Public Sub SaveJPG(fileName As String)
            SaveImage(fileName, Imaging.ImageFormat.Jpeg)
        End Sub

        ''' <summary>
        ''' Acts as one finger press (reads ZKFINGER_TEMPLATE_FILE). Does nothing until InitEngine.
        ''' </summary>
        Public Sub TriggerCapture()
            If Not _active Then Return
            Dim tpl = ReadTemplateFile()
            RaiseEvent OnImageReceived(Me, New IZKFPEngXEvents_OnImageReceivedEvent(tpl <> ""))
            RaiseEvent OnFeatureInfo(Me, New IZKFPEngXEvents_OnFeatureInfoEvent(If(tpl = "", 1, 0)))
            If tpl = "" Then Return
            If _IsRegister Then
                If _enrollFirst Is Nothing Then _enrollFirst = tpl
                If Not Same(_enrollFirst, tpl) Then
                    ' A different finger ends the enrolment as failed.
                    CancelEnroll()
                    RaiseEvent OnEnroll(Me, New IZKFPEngXEvents_OnEnrollEvent(False, Nothing))
                    Return
                End If
                _EnrollIndex -= 1
                If _EnrollIndex <= 0 Then
                    _template = _enrollFirst
                    CancelEnroll()
                    RaiseEvent OnEnroll(Me, New IZKFPEngXEvents_OnEnrollEvent(True, _template))
                End If
                Return
            End If
            _template = tpl
            RaiseEvent OnCapture(Me, New IZKFPEngXEvents_OnCaptureEvent(True, tpl))
        End Sub

        Protected Overrides Sub OnClick(e As EventArgs)
            MyBase.OnClick(e)
            TriggerCapture()
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Private Shared Function ReadTemplateFile() As String
            Dim path = Environment.GetEnvironmentVariable(TemplateFileVariable)
            If String.IsNullOrEmpty(path) OrElse Not File.Exists(path) Then Return ""
            Return File.ReadAllText(path).Trim()
        End Function

        Private Shared Function TemplateText(t As Object) As String
            If t Is Nothing OrElse TypeOf t Is DBNull Then Return ""
            Return CStr(t).Trim()
        End Function

        Private Shared Function Same(a As String, b As String) As Boolean
            Return a <> "" AndAlso String.Equals(a, b, StringComparison.Ordinal)
        End Function

        Private Sub SaveImage(fileName As String, format As Imaging.ImageFormat)
            Using bmp As New Bitmap(ImageWidth, ImageHeight)
                Using g = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    g.DrawString(_template, SystemFonts.DefaultFont, Brushes.Black, New RectangleF(4, 4, ImageWidth - 8, ImageHeight - 8))
                End Using
                bmp.Save(fileName, format)
            End Using
        End Sub
    End Class

End Namespace
