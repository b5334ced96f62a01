Namespace POS
Public Class Test
    Public Sub New()

    End Sub

    Private _id As Integer
    Private _name As String = ""
    Public Sub Execute()
        ' Shows a message box with id and name joined by two dashes, so id 3 with name "A" shows
        ' 3--A.
        MsgBox(id & "--" & name)
    End Sub

    Public Property name As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = value
        End Set
    End Property

    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(value As Integer)
            _id = value
        End Set
    End Property
End Class
End Namespace
