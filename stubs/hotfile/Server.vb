' Stand-in for hotfile.com, which can't be reached from this machine: an HTTP server on one port,
' which the program reaches at 127.0.0.1 through its proxy setting (http_proxy), so that links keep
' the hotfile.com host (to take that host name, Mono's HttpListener listens on every address). It
' serves the files of one folder:
'   http://hotfile.com/dl/<id>/<key>/<name>.html  a page whose form holds the REGULAR DOWNLOAD button
'   (its action: the same page with ?free=1, which holds the link below)
'   http://hotfile.com/get/<id>/<key>/<name>      the bytes of <name>, or 404 where the folder lacks it
' Usage: hotfile.exe <folder> <port> [wait seconds] [rate bytes per second]
' For <wait> seconds after a page's first visit its button is disabled; <rate> slows the downloads.
Public Module Server
  Private Folder As String
  Private Wait As Integer
  Private Rate As Integer
  Private FirstVisits As New Dictionary(Of String, Date)

  Public Sub Main(ByVal args() As String)
    Start(args(0), CInt(args(1)), If(args.Length > 2, CInt(args(2)), 0), If(args.Length > 3, CInt(args(3)), 0))
    Console.WriteLine("hotfile.com stand-in on 127.0.0.1:" & args(1) & " serving " & args(0))
    Thread.Sleep(Timeout.Infinite)
  End Sub

  Public Sub Start(ByVal filesFolder As String, ByVal port As Integer, ByVal waitSeconds As Integer, ByVal bytesPerSecond As Integer)
    Folder = filesFolder
    Wait = waitSeconds
    Rate = bytesPerSecond
    Dim listener As New HttpListener
    listener.Prefixes.Add("http://*:" & port & "/")
    listener.Start()
    Dim accept As New Thread(Sub()
                               Do
                                 Dim context As HttpListenerContext = listener.GetContext()
                                 ThreadPool.QueueUserWorkItem(Sub() Answer(context))
                               Loop
                             End Sub)
    accept.IsBackground = True
    accept.Start()
  End Sub

  Private Sub Answer(ByVal context As HttpListenerContext)
    Dim url As Uri = context.Request.Url
    Dim parts() As String = url.AbsolutePath.Split("/"c)
    Try
      If url.Host <> "hotfile.com" OrElse parts.Length <> 5 Then
        context.Response.StatusCode = 404
      ElseIf parts(1) = "dl" AndAlso parts(4).EndsWith(".html") Then
        Dim name As String = parts(4).Substring(0, parts(4).Length - 5)
        Dim file As New FileInfo(Path.Combine(Folder, name))
        Dim size As String = "?"
        If file.Exists Then size = (file.Length / 1024).ToString("0.0") & " KB"
        Dim body As String
        If context.Request.QueryString("free") = "1" Then
          Dim link As String = "http://hotfile.com/get/" & parts(2) & "/" & parts(3) & "/" & name
          body = "<p>Your download link: <a href=""" & link & """>" & link & "</a></p>"
        ElseIf Waiting(url.AbsolutePath) Then
          body = "<div id=freebut> <input type=button class=disabled value=""REGULAR DOWNLOAD""></div>"
        Else
          body = "<div id=freebut><form action=""?free=1"" method=get><input type=submit value=""REGULAR DOWNLOAD""></form></div>"
        End If
        Dim page As Byte() = Text.Encoding.UTF8.GetBytes("<html><body><h2>" & name & "</h2>" & body & "<span class=size>| " & size & "</span></body></html>")
        context.Response.ContentType = "text/html; charset=utf-8"
        context.Response.OutputStream.Write(page, 0, page.Length)
      ElseIf parts(1) = "get" AndAlso IO.File.Exists(Path.Combine(Folder, parts(4))) Then
        Send(Path.Combine(Folder, parts(4)), context.Response)
      Else
        context.Response.StatusCode = 404
      End If
    Catch ex As Exception
      ' The client went away while it was being answered.
    Finally
      context.Response.Close()
    End Try
  End Sub

  Private Function Waiting(ByVal page As String) As Boolean
    SyncLock FirstVisits
      If Not FirstVisits.ContainsKey(page) Then FirstVisits(page) = Now
      Return Now < FirstVisits(page).AddSeconds(Wait)
    End SyncLock
  End Function

  Private Sub Send(ByVal file As String, ByVal response As HttpListenerResponse)
    Using input As FileStream = IO.File.OpenRead(file)
      response.ContentType = "application/octet-stream"
      response.ContentLength64 = input.Length
      ' With a rate, a tenth of it goes each tenth of a second.
      Dim buffer(If(Rate > 0, Math.Max(1, Rate \ 10), 65536) - 1) As Byte
      Dim count As Integer = input.Read(buffer, 0, buffer.Length)
      While count > 0
        response.OutputStream.Write(buffer, 0, count)
        If Rate > 0 Then Thread.Sleep(100)
        count = input.Read(buffer, 0, buffer.Length)
      End While
    End Using
  End Sub
End Module
