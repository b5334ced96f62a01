' Stand-in for the Crystal Reports viewer control (CrystalDecisions.Windows.Forms): it renders no
' report; it shows as text the report path and the parameter values of its ReportSource.

Imports CrystalDecisions.CrystalReports.Engine

Namespace CrystalDecisions.Windows.Forms

    Public Enum ToolPanelViewType
        None = 0
        GroupTree = 1
        ParameterPanel = 2
    End Enum

    Public Class CrystalReportViewer
        Inherits UserControl

        Private ReadOnly _text As New TextBox With {.Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Both, .WordWrap = False}
        Private _source As Object
        Private _zoom As Integer = 100

        Public Sub New()
            Controls.Add(_text)
        End Sub

        Public Property ActiveViewIndex As Integer
        ''' <summary>
        ''' The Show* flags and ToolPanelView are only stored and change nothing on screen, while
        ''' the Crystal Reports viewer uses them to show or hide its toolbar buttons and side panel.
        ''' </summary>
        Public Property ShowCloseButton As Boolean = True
        Public Property ShowCopyButton As Boolean = True
        Public Property ShowGroupTreeButton As Boolean = True
        Public Property ShowLogo As Boolean = True
        Public Property ShowParameterPanelButton As Boolean = True
        Public Property ShowRefreshButton As Boolean = True
        Public Property ShowTextSearchButton As Boolean = True
        Public Property ToolPanelView As ToolPanelViewType

        ''' <summary>The report shown (a ReportDocument).</summary>
        Public Property ReportSource As Object
            Get
                Return _source
            End Get
            Set(value As Object)
                _source = value
                Dim doc = TryCast(value, ReportDocument)
                ReportDocument.Record("Viewer ReportSource " & If(doc Is Nothing, "(none)", doc.FileName))
                ShowReport()
            End Set
        End Property

        ''' <summary>The text the viewer shows.</summary>
        Public ReadOnly Property ShownText As String
            Get
                Return _text.Text
            End Get
        End Property

        Public Sub Zoom(zoomLevel As Integer)
            _zoom = zoomLevel
            ReportDocument.Record("Viewer Zoom " & zoomLevel)
            ShowReport()
        End Sub

        Public Overrides Sub Refresh()
            ShowReport()
            MyBase.Refresh()
        End Sub

        Private Sub ShowReport()
            Dim doc = TryCast(_source, ReportDocument)
            If doc Is Nothing Then
                _text.Text = ""
                Return
            End If
            Dim lines As New List(Of String) From {"Report: " & doc.FileName, "Zoom: " & _zoom, "Parameters:"}
            For Each p In doc.ParameterText().Split(New String() {"; "}, StringSplitOptions.RemoveEmptyEntries)
                lines.Add("  " & p)
            Next
            _text.Text = String.Join(Environment.NewLine, lines)
        End Sub
    End Class

End Namespace
