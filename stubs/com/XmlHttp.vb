' Stand-in for the Windows COM object msxml2.xmlhttp (no COM here): a synchronous HTTP request whose response body comes back as bytes.
<ProgId("msxml2.xmlhttp")>
Public Class XmlHttp
    Private method, url As String
    Public responsebody As Byte()

    Public Sub Open(ByVal method As String, ByVal url As String, ByVal async As Boolean)
        Me.method = method
        Me.url = url
    End Sub

    Public Sub send()
        Dim request = Net.WebRequest.Create(url)
        request.Method = method.ToUpperInvariant()
        Using response = request.GetResponse(), body As New IO.MemoryStream
            response.GetResponseStream().CopyTo(body)
            responsebody = body.ToArray()
        End Using
    End Sub
End Class
