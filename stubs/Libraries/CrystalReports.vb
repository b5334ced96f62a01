' Stand-in for SAP Crystal Reports (CrystalDecisions.CrystalReports.Engine and CrystalDecisions.Shared).
' It reads no .rpt file and prints nothing: every call is recorded as one line
' "[Crystal] <call> <details>" written to standard output and kept in ReportDocument.Log.

Imports System.Globalization

Namespace CrystalDecisions.Shared

    Public Class ConnectionInfo
        Public Property ServerName As String = ""
        Public Property DatabaseName As String = ""
        Public Property UserID As String = ""
        Public Property Password As String = ""
    End Class

    Public Class TableLogOnInfo
        Public Property TableName As String = ""
        Public Property ConnectionInfo As New ConnectionInfo
    End Class

    Public Class TableLogOnInfos
        Inherits List(Of TableLogOnInfo)
    End Class

    ''' <summary>One value of a parameter.</summary>
    Public Class ParameterDiscreteValue
        Public Property Value As Object
    End Class

    ''' <summary>The values given to one parameter.</summary>
    Public Class ParameterValues
        Inherits List(Of ParameterDiscreteValue)
    End Class

    Public Class ParameterField
        Public Property Name As String
        Public ReadOnly Property CurrentValues As New ParameterValues
    End Class

    ''' <summary>A report's parameters, by name; a name not yet seen is added on first use.</summary>
    Public Class ParameterFields
        Implements IEnumerable(Of ParameterField)

        Private ReadOnly _fields As New List(Of ParameterField)

        Default Public ReadOnly Property Item(name As String) As ParameterField
            Get
                For Each f In _fields
                    If String.Equals(f.Name, name, StringComparison.OrdinalIgnoreCase) Then Return f
                Next
                Dim nf As New ParameterField With {.Name = name}
                _fields.Add(nf)
                Return nf
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _fields.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of ParameterField) Implements IEnumerable(Of ParameterField).GetEnumerator
            Return _fields.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return _fields.GetEnumerator()
        End Function
    End Class

End Namespace

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>One table of a report; its logon is recorded when applied.</summary>
    Public Class Table
        Private ReadOnly _report As ReportDocument

        Friend Sub New(report As ReportDocument, name As String)
            _report = report
            Me.Name = name
            LogOnInfo = New CrystalDecisions.Shared.TableLogOnInfo With {.TableName = name}
        End Sub

        Public ReadOnly Property Name As String
        Public ReadOnly Property LogOnInfo As CrystalDecisions.Shared.TableLogOnInfo

        Public Sub ApplyLogOnInfo(logOnInfo As CrystalDecisions.Shared.TableLogOnInfo)
            Dim ci = If(logOnInfo?.ConnectionInfo, New CrystalDecisions.Shared.ConnectionInfo)
            LogOnInfo.ConnectionInfo = ci
            ReportDocument.Record("ApplyLogOnInfo table=" & Name & " server=" & ci.ServerName & " database=" & ci.DatabaseName & " user=" & ci.UserID)
        End Sub
    End Class

    Public Class Tables
        Implements IEnumerable(Of Table)

        Friend ReadOnly List As New List(Of Table)

        Default Public ReadOnly Property Item(index As Integer) As Table
            Get
                Return List(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of Table) Implements IEnumerable(Of Table).GetEnumerator
            Return List.GetEnumerator()
        End Function

        Private Function GetEnumerator1() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return List.GetEnumerator()
        End Function
    End Class

    Public Class Database
        Public ReadOnly Property Tables As New Tables
    End Class

    Public Class PrintOptions
        Public Property PrinterName As String = ""
    End Class

    ''' <summary>
    ''' A report. Load keeps the path and gives the report one table ("Table1") whose logon can be
    ''' applied; parameters are kept in ParameterFields; PrintToPrinter records the printer, the
    ''' report path and the parameter values.
    ''' </summary>
    Public Class ReportDocument

        ''' <summary>Every recorded line, oldest first (the same text as written to standard output).</summary>
        Public Shared ReadOnly Log As New List(Of String)

        Public Sub New()
        End Sub

        Public ReadOnly Property FileName As String = ""
        Public ReadOnly Property Database As New Database
        Public ReadOnly Property PrintOptions As New PrintOptions
        Public ReadOnly Property ParameterFields As New CrystalDecisions.Shared.ParameterFields

        Friend Shared Sub Record(line As String)
            line = "[Crystal] " & line
            SyncLock Log
                Log.Add(line)
            End SyncLock
            Console.WriteLine(line)
        End Sub

        Public Sub Load(filename As String)
            _FileName = filename
            Database.Tables.List.Clear()
            Database.Tables.List.Add(New Table(Me, "Table1"))
            Record("Load " & filename)
        End Sub

        Public Sub SetDatabaseLogon(user As String, password As String)
            ' This only records the user name and leaves every table's ConnectionInfo unchanged.
            ' In Crystal Reports, SetDatabaseLogon applies the user and password to the report's
            ' table connections.
            Record("SetDatabaseLogon user=" & user)
        End Sub

        ''' <summary>Replaces the parameter's values; an array gives one value per element.</summary>
        Public Sub SetParameterValue(name As String, val As Object)
            ' A name not yet seen is added to ParameterFields here, so any name is accepted.
            ' Crystal Reports throws for a parameter name the loaded report does not define.
            Dim values = ParameterFields(name).CurrentValues
            values.Clear()
            If TypeOf val Is Array AndAlso Not TypeOf val Is String Then
                For Each v In DirectCast(val, Array)
                    values.Add(New CrystalDecisions.Shared.ParameterDiscreteValue With {.Value = v})
                Next
            Else
                values.Add(New CrystalDecisions.Shared.ParameterDiscreteValue With {.Value = val})
            End If
            Record("SetParameterValue " & name & "=" & FormatValues(values))
        End Sub

        Public Sub PrintToPrinter(nCopies As Integer, collated As Boolean, startPageN As Integer, endPageN As Integer)
            Record("PrintToPrinter printer=" & PrintOptions.PrinterName & " copies=" & nCopies & " collated=" & collated &
                   " pages=" & startPageN & "-" & endPageN & " report=" & FileName & " params=" & ParameterText())
        End Sub

        ''' <summary>"Name=value; Name=value" over all parameters, in the order first set.</summary>
        Public Function ParameterText() As String
            Dim parts As New List(Of String)
            For Each f In ParameterFields
                parts.Add(f.Name & "=" & FormatValues(f.CurrentValues))
            Next
            Return String.Join("; ", parts)
        End Function

        Private Shared Function FormatValues(values As CrystalDecisions.Shared.ParameterValues) As String
            If values.Count = 1 Then Return FormatValue(values(0).Value)
            Return "[" & String.Join(",", values.Select(Function(v) FormatValue(v.Value))) & "]"
        End Function

        Private Shared Function FormatValue(v As Object) As String
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return "(null)"
            If TypeOf v Is Date Then Return DirectCast(v, Date).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function
    End Class

End Namespace
