' Appends a millisecond-timestamped line to a file; a null or empty path, or any write error, is
' silently ignored.
Imports System.IO

Namespace POS
Public Class HypercomLogger
    Public Shared Sub Append(filePath As String, message As String)
        Try
            If String.IsNullOrEmpty(filePath) Then Return
            File.AppendAllText(filePath, DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff") & " " & message & Environment.NewLine)
        Catch
        End Try
    End Sub
End Class
End Namespace
