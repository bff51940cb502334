' Stand-in for the licence / user-management server, which cannot be had here. It listens on a
' loopback port and answers every POST to .../LanveRelServlet with a refusal that names the
' request's Action: it grants, validates, sells, registers and lists nothing. It also serves the
' two help pages the program reads or opens, .../EULA.html and .../FAQ.html, from the plain
' placeholder files beside it.
' Usage: mono LicenseServer.exe PORT
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Json
Imports System.Text

Public Module LicenseServer
    Public Class Request
        Public Action As String
    End Class
    Public Class Result
        Public Status As Boolean
        Public Message As String
    End Class
    Public Class Response
        Public Result As Result
    End Class

    Sub Main(args As String())
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("Licence server stand-in listening on port " & args(0))
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Answer(context)
            Catch ex As Exception
                Console.WriteLine("Request failed: " & ex.Message)
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext)
        Dim path As String = context.Request.Url.AbsolutePath
        Dim body As Byte()
        If path.EndsWith("/LanveRelServlet") AndAlso context.Request.HttpMethod = "POST" Then
            Dim request As Request = New DataContractJsonSerializer(GetType(Request)).ReadObject(context.Request.InputStream)
            Console.WriteLine("Refused " & request.Action)
            Dim response As New Response With {.Result = New Result With {.Status = False, .Message = "The licence server stand-in refuses " & request.Action & "."}}
            Dim stream As New MemoryStream
            Call New DataContractJsonSerializer(GetType(Response)).WriteObject(stream, response)
            body = stream.ToArray()
            context.Response.ContentType = "application/json"
        ElseIf path.EndsWith("/EULA.html") OrElse path.EndsWith("/FAQ.html") Then
            body = File.ReadAllBytes(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, IO.Path.GetFileName(path)))
            context.Response.ContentType = "text/html"
        Else
            context.Response.StatusCode = 404
            body = Encoding.UTF8.GetBytes("Not found")
        End If
        context.Response.OutputStream.Write(body, 0, body.Length)
    End Sub
End Module
