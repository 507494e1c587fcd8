''' <summary>
''' Stand-in for the COM component Microsoft.XMLHTTP, which can't be had without COM. It holds only
''' the members Form1 calls and makes the real HTTP request with System.Net, synchronously.
''' </summary>
<System.Runtime.InteropServices.ProgId("Microsoft.XMLHTTP")>
Public Class XMLHTTP

    Private ReadOnly client As New System.Net.WebClient With {.Encoding = System.Text.Encoding.UTF8}
    Private requestMethod As String
    Private url As String
    Private reply As String

    Public Sub open(method As String, url As String, async As Boolean)
        requestMethod = method
        Me.url = url
    End Sub

    Public Sub setRequestHeader(name As String, value As String)
        client.Headers(name) = value
    End Sub

    Public Sub send(body As String)
        reply = client.UploadString(url, requestMethod, body)
    End Sub

    Public ReadOnly Property responseText As String
        Get
            Return reply
        End Get
    End Property
End Class
