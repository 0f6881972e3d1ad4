' Stand-in for the COM class Msxml2.ServerXMLHTTP, which is not to be had outside Windows.
' CreateObject finds it by its ProgId. The request is made with HttpWebRequest; send raises an
' error when the request fails or the reply has an error status.
<ProgId("Msxml2.ServerXMLHTTP")>
Public Class ServerXMLHTTP
    Private method As String
    Private url As String
    Private timeout As Integer = 60000

    Public ReadyState As Integer
    Public responseBody As Byte()

    Public Sub setTimeouts(ByVal resolveTimeout As Integer, ByVal connectTimeout As Integer, ByVal sendTimeout As Integer, ByVal receiveTimeout As Integer)
        timeout = resolveTimeout + connectTimeout + sendTimeout + receiveTimeout
    End Sub

    Public Sub Open(ByVal bstrMethod As String, ByVal bstrUrl As String, ByVal varAsync As Boolean)
        method = bstrMethod
        url = bstrUrl
        ReadyState = 1
    End Sub

    Public Sub send()
        Dim request As HttpWebRequest = WebRequest.Create(url)
        request.Method = method
        request.Timeout = timeout
        If method = "POST" Then request.ContentLength = 0
        Using response = request.GetResponse(), body As New MemoryStream
            response.GetResponseStream().CopyTo(body)
            responseBody = body.ToArray()
        End Using
        ReadyState = 4
    End Sub
End Class
