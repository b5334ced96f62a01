' Constructing this class sends a fixed UTF-8 body by POST with Basic authorization and reads the
' whole response as text.
Namespace POS
Class GetSecondaryDB
    Public Sub New()
        'ทำแบบนี้ Load Data ออก
        Dim WebRequest = Net.WebRequest.Create("https://data.example")
        WebRequest.Method = "POST"
        WebRequest.ContentType = "application/json"
        WebRequest.Headers.Add("Authorization", "Basic " & Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes("username:password")))
        ' Method and headers must be set before the request stream is opened, and this stream
        ' closes before the response is fetched.
        Using Sw = WebRequest.GetRequestStream()
            Dim data = "yourDataHere"
            Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(data)
            Sw.Write(byteArray, 0, byteArray.Count())
        End Using
        Using WebResponse = WebRequest.GetResponse()
            Using responseStream As IO.StreamReader = New IO.StreamReader(WebResponse.GetResponseStream())
                Dim json As String = responseStream.ReadToEnd()
            End Using
        End Using
    End Sub
End Class

End Namespace
