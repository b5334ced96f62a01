' Pairs a field type with a value; the two-argument constructor normalizes the type, so " ab "
' becomes "AB", and turns null into an empty string.
Namespace POS
Public Class HypercomField
    Public Property FieldType As String
    Public Property Value As String

    Public Sub New()

    End Sub

    Public Sub New(fieldType As String, value As String)
        Me.FieldType = If(fieldType, "").Trim().ToUpper()
        Me.Value = If(value, "")
    End Sub
End Class
End Namespace
