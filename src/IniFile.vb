Imports System.IO
Imports System.Text

Namespace POS
''' <summary>
''' A plain INI file held in memory: "[Section]" lines and "key=value" lines below them. Section
''' and key names match without regard to case. Blank lines and comment lines (";" or "#") are
''' skipped on Load and not written back by Save.
''' </summary>
Public Class IniFile
    ' Sections and their keys in file order.
    Private _sections As New List(Of String)
    Private _keys As New Dictionary(Of String, List(Of String))(StringComparer.OrdinalIgnoreCase)
    Private _values As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Reads the file. With Merge False everything held before is dropped first; with Merge True
    ''' the file's keys are added to, or replace, what is held. Keys above the first section line
    ''' go to a section named "".
    ''' </summary>
    Public Sub Load(ByVal FileName As String, ByVal Merge As Boolean)
        If Not Merge Then
            _sections.Clear()
            _keys.Clear()
            _values.Clear()
        End If

        Dim Section As String = ""
        For Each RawLine As String In File.ReadAllLines(FileName, Encoding.UTF8)
            Dim Line As String = RawLine.Trim
            If Line = "" OrElse Line.StartsWith(";") OrElse Line.StartsWith("#") Then Continue For

            If Line.StartsWith("[") AndAlso Line.EndsWith("]") Then
                Section = Line.Substring(1, Line.Length - 2).Trim
                AddSection(Section)
            Else
                Dim p As Integer = Line.IndexOf("="c)
                If p < 0 Then
                    SetKeyValue(Section, Line, "")
                Else
                    SetKeyValue(Section, Line.Substring(0, p).Trim, Line.Substring(p + 1).Trim)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds an empty section; a section already held is left as it is.
    ''' </summary>
    Public Sub AddSection(ByVal Section As String)
        If _values.ContainsKey(Section) Then Exit Sub
        _sections.Add(Section)
        _keys(Section) = New List(Of String)
        _values(Section) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    End Sub

    ''' <summary>
    ''' Sets a key, adding the section and the key when they are missing.
    ''' </summary>
    Public Sub SetKeyValue(ByVal Section As String, ByVal Key As String, ByVal Value As String)
        AddSection(Section)
        If Not _values(Section).ContainsKey(Key) Then _keys(Section).Add(Key)
        _values(Section)(Key) = If(Value, "")
    End Sub

    ''' <summary>
    ''' Returns "" when the section or the key is missing, so callers can test against "".
    ''' </summary>
    Public Function GetKeyValue(ByVal Section As String, ByVal Key As String) As String
        If Not _values.ContainsKey(Section) Then Return ""
        If Not _values(Section).ContainsKey(Key) Then Return ""
        Return _values(Section)(Key)
    End Function

    ''' <summary>
    ''' Writes every section and key held, replacing the file.
    ''' </summary>
    Public Sub Save(ByVal FileName As String)
        Dim sb As New StringBuilder
        ' Keys of the unnamed section have no header, so they go first.
        If _keys.ContainsKey("") Then
            For Each Key As String In _keys("")
                sb.AppendLine(Key & "=" & _values("")(Key))
            Next
        End If
        For Each Section As String In _sections
            If Section = "" Then Continue For
            sb.AppendLine("[" & Section & "]")
            For Each Key As String In _keys(Section)
                sb.AppendLine(Key & "=" & _values(Section)(Key))
            Next
        Next
        File.WriteAllText(FileName, sb.ToString, New UTF8Encoding(False))
    End Sub

End Class
End Namespace
