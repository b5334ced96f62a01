' Stand-in for ComponentOne C1Schedule (C1.Win.C1Schedule control and the C1.C1Schedule data,
' calendar and print-style classes the designer sets): a plain control that draws one month and
' lists, on each day, the appointments held in its AppointmentStorage.

Imports System.ComponentModel
Imports System.Globalization

Namespace C1.C1Schedule

    ''' <summary>One entry shown on the calendar.</summary>
    Public Class Appointment
        Public Property Start As Date
        Public Property [End] As Date
        Public Property Subject As String

        Public Sub New(start As Date, [end] As Date, subject As String)
            Me.Start = start
            Me.End = [end]
            Me.Subject = subject
        End Sub
    End Class

    ''' <summary>Common part of the storages: the designer brackets each with BeginInit/EndInit.</summary>
    Public MustInherit Class BaseStorage
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Holds the appointments the schedule shows.</summary>
    Public Class AppointmentStorage
        Inherits BaseStorage
        Public ReadOnly Property Appointments As New List(Of Appointment)
    End Class

    Public Class CategoryStorage
        Inherits BaseStorage
    End Class

    Public Class ContactStorage
        Inherits BaseStorage
    End Class

    Public Class LabelStorage
        Inherits BaseStorage
    End Class

    Public Class OwnerStorage
        Inherits BaseStorage
    End Class

    Public Class ResourceStorage
        Inherits BaseStorage
    End Class

    Public Class StatusStorage
        Inherits BaseStorage
    End Class

    ''' <summary>The storages of one schedule (C1Schedule.DataStorage).</summary>
    Public Class ScheduleStorage
        Public ReadOnly Property AppointmentStorage As New AppointmentStorage
        Public ReadOnly Property CategoryStorage As New CategoryStorage
        Public ReadOnly Property ContactStorage As New ContactStorage
        Public ReadOnly Property LabelStorage As New LabelStorage
        Public ReadOnly Property OwnerStorage As New OwnerStorage
        Public ReadOnly Property ResourceStorage As New ResourceStorage
        Public ReadOnly Property StatusStorage As New StatusStorage
    End Class

    ''' <summary>Calendar settings (C1Schedule.CalendarInfo).</summary>
    Public Class CalendarInfo
        Public Property CultureInfo As CultureInfo = CultureInfo.CurrentCulture
        Public Property DateFormatString As String = "d"
        Public Property StartDayTime As TimeSpan = TimeSpan.FromHours(8)
        Public Property EndDayTime As TimeSpan = TimeSpan.FromHours(17)
        Public Property FirstDate As Date = Date.Today
        Public Property LastDate As Date = Date.Today
        Public Property TimeScale As TimeSpan = TimeSpan.FromMinutes(30)
        Public Property WeekStart As DayOfWeek = DayOfWeek.Sunday
        Public ReadOnly Property WorkDays As New List(Of DayOfWeek)
    End Class

End Namespace

Namespace C1.C1Schedule.Printing

    Public Enum PrintContextType
        DateRange = 0
        Appointment = 1
    End Enum

    ''' <summary>A named print layout; kept as set, nothing is printed.</summary>
    Public Class PrintStyle
        Public Property Context As PrintContextType
        Public Property Description As String
        Public Property PreviewImage As Image
        Public Property StyleName As String
        Public Property StyleSource As String
    End Class

    ''' <summary>Print settings (C1Schedule.PrintInfo).</summary>
    Public Class PrintInfo
        Public ReadOnly Property PrintStyles As New List(Of PrintStyle)
    End Class

End Namespace

Namespace C1.Win.C1Schedule.UI

    Public Enum VisualStyle
        Custom = 0
        System = 1
    End Enum

End Namespace

Namespace C1.Win.C1Schedule

    Public Enum ScheduleViewEnum
        DayView = 0
        WorkWeekView = 1
        WeekView = 2
        MonthView = 3
    End Enum

    ''' <summary>Colour theme; its XML is kept as set.</summary>
    Public Class ScheduleTheme
        Public Property XmlDefinition As String
    End Class

    ''' <summary>
    ''' The schedule control: draws the month of CalendarInfo.FirstDate as a grid of days and writes
    ''' each appointment of DataStorage.AppointmentStorage (start time and subject) on its day.
    ''' </summary>
    Public Class C1Schedule
        Inherits Control
        Implements ISupportInitialize

        Private _borderStyle As BorderStyle

        Public Sub New()
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
            BackColor = Color.White
        End Sub

        Public ReadOnly Property CalendarInfo As New C1.C1Schedule.CalendarInfo
        Public ReadOnly Property DataStorage As New C1.C1Schedule.ScheduleStorage
        Public ReadOnly Property PrintInfo As New C1.C1Schedule.Printing.PrintInfo
        Public ReadOnly Property Theme As New ScheduleTheme
        ''' <summary>
        ''' Each of these properties is only stored, and OnPaint reads none of GroupPageSize,
        ''' ViewType, VisualStyle or Theme. Any ViewType draws the same month grid here, while the
        ''' C1Schedule control switches among day, work-week, week and month layouts.
        ''' </summary>
        Public Property GroupPageSize As Integer
        Public Property ShowTitle As Boolean = True
        Public Property ViewType As ScheduleViewEnum = ScheduleViewEnum.MonthView
        Public Property VisualStyle As UI.VisualStyle

        Public Property BorderStyle As BorderStyle
            Get
                Return _borderStyle
            End Get
            Set(value As BorderStyle)
                _borderStyle = value
                Invalidate()
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            Dim g As Graphics = e.Graphics
            Dim info = CalendarInfo
            Dim first As New Date(info.FirstDate.Year, info.FirstDate.Month, 1)
            Dim top As Integer = 0
            If ShowTitle Then
                g.DrawString(first.ToString("MMMM yyyy", info.CultureInfo), Font, Brushes.Black, 2, 2)
                top = Font.Height + 4
            End If
            ' Seven columns from WeekStart; as many rows as the month needs.
            Dim lead As Integer = (CInt(first.DayOfWeek) - CInt(info.WeekStart) + 7) Mod 7
            Dim days As Integer = Date.DaysInMonth(first.Year, first.Month)
            Dim rows As Integer = CInt(Math.Ceiling((lead + days) / 7.0))
            Dim cellW As Single = Math.Max(1, (ClientSize.Width - 1) / 7.0F)
            Dim cellH As Single = Math.Max(1, (ClientSize.Height - top - 1) / CSng(rows))
            Dim apps = DataStorage.AppointmentStorage.Appointments
            For d As Integer = 1 To days
                Dim day As New Date(first.Year, first.Month, d)
                Dim slot As Integer = lead + d - 1
                Dim x As Single = (slot Mod 7) * cellW
                Dim y As Single = top + (slot \ 7) * cellH
                If Not info.WorkDays.Contains(day.DayOfWeek) AndAlso info.WorkDays.Count > 0 Then
                    g.FillRectangle(Brushes.WhiteSmoke, x, y, cellW, cellH)
                End If
                g.DrawRectangle(Pens.Gray, x, y, cellW, cellH)
                g.DrawString(d.ToString(), Font, Brushes.Black, x + 2, y + 2)
                Dim lineY As Single = y + 2 + Font.Height
                For Each a In apps
                    If a.Start.Date <= day AndAlso day <= a.End.Date AndAlso lineY + Font.Height <= y + cellH Then
                        g.DrawString(a.Start.ToString("HH:mm") & " " & a.Subject, Font, Brushes.DarkBlue, New RectangleF(x + 2, lineY, cellW - 4, Font.Height))
                        lineY += Font.Height
                    End If
                Next
            Next
            If _borderStyle <> BorderStyle.None Then
                ControlPaint.DrawBorder(g, ClientRectangle, Color.Black, ButtonBorderStyle.Solid)
            End If
        End Sub
    End Class

End Namespace
