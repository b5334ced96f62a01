Namespace POS
Public Class Products
    ''' <summary>
    ''' Sends the trimmed search text to the REST API under the current user's name and hash with
    ''' method GETGOODSDETAIL, and returns a DataTable holding at most one row of product fields.
    ''' </summary>
    Public Function GetProductData(Search) As DataTable
        Dim curl As String = api_url
        Dim paramx As New Dictionary(Of String, String)
        Dim returnValue As Dictionary(Of String, Object)
        Dim jsondata As Dictionary(Of String, Object)

        Dim WebCnxHeader As New List(Of Dictionary(Of String, String))
        Dim vHeader As New Dictionary(Of String, String)
        Dim Param As String = ""

        Dim strPost() As String = New String(0) {}
        Dim strPostParam As String = ""
        Dim dt As New DataTable

        paramx.Add("username", CurUser.GetUserData("name"))
        paramx.Add("apikey", CurUser.GetUserData("bcrypt_hash"))
        paramx.Add("methodname", "GETGOODSDETAIL")

        ' The search text is joined into the post body as is, so the body is always just "search="
        ' plus the trimmed text.
        strPost(0) = "search=" & Search.Trim

        If strPost IsNot Nothing Then
            strPostParam = Join(strPost, "&")
        End If

        Dim ResglUI As New RESTAPI

        Dim strResult As String = ResglUI.WebClientREST_API(curl, paramx, strPostParam, Param)

        'convert json to dictionary
        returnValue = New Dictionary(Of String, Object)
        jsondata = New Dictionary(Of String, Object)
        Try
            returnValue = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(strResult)
            ' An empty or unreadable reply, or one without "success", gives back an empty table
            ' with no message.
            If returnValue Is Nothing OrElse Not returnValue.ContainsKey("success") Then Return dt
            If returnValue("success") Then
                ' The "data" value is turned back into JSON text and parsed again as a flat
                ' dictionary, so each key becomes one column of the single row.
                jsondata = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Dictionary(Of String, Object))(returnValue("data").ToString)

                For Each k As String In jsondata.Keys
                    If jsondata(k) Is Nothing Then
                        dt.Columns.Add(k, GetType(Object))
                    Else
                        ' Json.NET reads whole numbers as Int64. Other values, such as
                        ' {"price":1.5}, get String columns, and null values get Object columns.
                        If jsondata(k).GetType Is GetType(Int64) Then
                            dt.Columns.Add(k, GetType(Int64))
                        Else
                            dt.Columns.Add(k, GetType(String))
                        End If
                    End If
                Next
                Dim dr As DataRow = dt.NewRow
                For Each k As String In jsondata.Keys
                    dr(k) = jsondata(k)
                Next
                dt.Rows.Add(dr)

            Else
                ' A failed call shows the server's message and returns the table with no columns.
                MsgBox(returnValue("message"))
            End If

        Catch ex As Newtonsoft.Json.JsonException
            ' The raw reply is shown to help see what the server sent.
            MsgBox("Invalid JSON" & vbCrLf & strResult)
        End Try
        Return dt
    End Function
End Class
End Namespace
