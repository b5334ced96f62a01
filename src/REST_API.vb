Option Strict On
Option Explicit On
Imports Newtonsoft.Json
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text


Namespace POS
Public Class REST_API

    ' REST API Class to handle REST operations
    ' it includes POST and holding the endpoint, payload, headers and authentication token.
    ' This class is designed to be used in a POS system to communicate with a backend server

    Private _token As String
    Private _endpoint As String
    Private _JSONPayload As String
    Private _parameters As String()
    Private _headers As String()


    Public Sub New()

    End Sub

    Public Sub New(ByVal Endpoint As String)

    End Sub

    Public Property Token As String
        Get
            Return _token
        End Get
        Set(value As String)
            _token = value
        End Set
    End Property

    Public Property Headers As String()
        Get
            Return _headers
        End Get
        Set(value As String())
            _headers = value
        End Set
    End Property

    Public Property Parameters As String()
        Get
            Return _parameters
        End Get
        Set(value As String())
            _parameters = value
        End Set
    End Property

    Public Property JSONPayload As String
        Get
            Return _JSONPayload
        End Get
        Set(value As String)
            _JSONPayload = value
        End Set
    End Property

    Public Property Endpoint As String
        Get
            Return _endpoint
        End Get
        Set(value As String)
            _endpoint = value
        End Set
    End Property

    Public Sub Post()
        ' this is for posting data to the endpoint 
        ' Note This example shows how to post JSON data and handle the response from the REST API.
        ' This example uses the Newtonsoft.Json library for JSON serialization and deserialization
        ' NOTE:  make sure to add the Newtonsoft.Json NuGet package to your project
        ' Example: Create a dictionary to send as JSON using Newtonsoft.Json
        Dim payload As New Dictionary(Of String, Object)
        payload.Add("name", "John Smith")
        payload.Add("age", 35)
        payload.Add("isMarried", True)

        Dim payloadJson As String = JsonConvert.SerializeObject(payload)
        Console.WriteLine(payloadJson)

        Dim client As New System.Net.WebClient()

        ' add the necessary headers
        client.Headers("Content-Type") = "application/json"
        client.Headers("Authorization") = "Bearer your_token_here"

        ' do the post
        Dim byteArray As Byte() = Encoding.UTF8.GetBytes("{""name"":""John Smith"",""age"":35}")
        Dim response As Byte() = client.UploadData("https://api.example.com/users", "POST", byteArray)

        ' get the result
        Dim responseString As String = Encoding.UTF8.GetString(response)
    End Sub


End Class
End Namespace
