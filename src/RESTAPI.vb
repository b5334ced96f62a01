' Posts a JSON body to an endpoint with WebClient and returns a string: either the server's reply,
' or a small JSON status object when the endpoint is blank or the call throws.
Imports System.Net

Namespace POS
Public Class RESTAPI

    Enum MethodName
        TRANSFERIN
        CANCELTRANSFER
    End Enum

    Function WebClientREST_API(ByVal Endpoint As String, Headers As Dictionary(Of String, String), Parameters As String, JSONPayload As String)
        If Endpoint.Trim() = "" Then Return "{""status"":""Failed"",""description"":""Endpoint is null.""}"

        Dim Client As WebClient = New WebClient()
        Dim sResponse As String

        For Each KV As KeyValuePair(Of String, String) In Headers
            Client.Headers(KV.Key) = KV.Value
        Next

        ' This is set after the caller's headers, so it replaces any Content-Type they passed.
        Client.Headers("Content-Type") = "application/json;charset=UTF-8"
        ' For example, endpoint "api/x" with parameters " a=1 " becomes "api/x?a=1", and blank
        ' parameters add nothing.
        Endpoint = Endpoint & IIf(Parameters.Trim().Length > 0, "?" & Parameters.Trim(), "")

        Try
            sResponse = Client.UploadString(Endpoint, "POST", JSONPayload)
        Catch ex As Exception
            ' JsonConvert.ToString quotes and escapes the message, so the result stays valid JSON.
            sResponse = "{""status"":""Failed"",""description"":" & Newtonsoft.Json.JsonConvert.ToString(ex.Message) & "}"
        End Try

        Return sResponse
    End Function


    Function xxx(method As MethodName)
        Return True
    End Function

End Class
End Namespace
