' Stand-in for the live service and the servers the program talks to, which can't be had here: the
' launch and update files, the web app's pages, the media library with its sync list, the upload server
' and the storage hosts uploads.example and media-uploads.example (HTTPS). The program reaches it as
' its HTTP proxy (http_proxy=http://127.0.0.1:PORT), so no host name in the program changes; each
' request is routed by its host name. Usage: LiveServer PORT DATA-FOLDER CERTIFICATE.pfx
Imports System.Collections.Generic
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Net.Security
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports System.Web

Module LiveServer

    Private Const WebApp As String = "http://live.example/live"
    Private Const UploadHost As String = "upload.live.example"
    Private Const UploadMaxFileSize As Integer = 1048576
    Private Const Installer As String = "LiveClientSetup-"

    Private Data As String
    Private Certificate As X509Certificate2
    Private LocalMedia As String = ""
    Private ReadOnly PrivateObjects As New Concurrent.ConcurrentDictionary(Of String, Boolean)

    Private Class Request
        Public Method As String
        Public Target As String
        Public Url As Uri
        Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Public Body As Byte() = New Byte() {}
    End Class

    Private Class Answer
        Public Status As Integer = 200
        Public ContentType As String
        Public Body As Byte()
        Public Sub New(ByVal status As Integer, ByVal text As String, Optional ByVal contentType As String = "text/plain; charset=utf-8")
            Me.Status = status
            Me.ContentType = contentType
            Body = Encoding.UTF8.GetBytes(text)
        End Sub
        Public Sub New(ByVal body As Byte())
            ContentType = "application/octet-stream"
            Me.Body = body
        End Sub
    End Class

    Private Class Part
        Public Name As String = ""
        Public FileName As String
        Public Content As Byte()
    End Class

    Sub Main(ByVal args As String())
        Data = args(1)
        Certificate = New X509Certificate2(args(2), "")
        For Each folder In {"library", "stored", "databases", "songselect", "updates"}
            Directory.CreateDirectory(Path.Combine(Data, folder))
        Next
        Dim listener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("Live service stand-in listening on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Dim worker As New Thread(Sub() Serve(client)) With {.IsBackground = True}
            worker.Start()
        Loop
    End Sub

    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim stream As Stream = client.GetStream()
                Dim req As Request = ReadRequest(stream)
                If req.Method = "CONNECT" Then
                    Dim host As String = req.Target.Split(":"c)(0)
                    WriteText(stream, "HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    Dim tls As New SslStream(stream)
                    tls.AuthenticateAsServer(Certificate)
                    stream = tls
                    req = ReadRequest(stream, "https://" & host)
                End If
                Dim ans As Answer = Route(req)
                Console.WriteLine(req.Method & " " & req.Url.ToString() & " -> " & ans.Status)
                WriteText(stream, "HTTP/1.1 " & ans.Status & " " & CType(ans.Status, HttpStatusCode).ToString() & vbCrLf &
                          "Content-Type: " & ans.ContentType & vbCrLf & "Content-Length: " & ans.Body.Length & vbCrLf &
                          "Connection: close" & vbCrLf & "Proxy-Connection: close" & vbCrLf & vbCrLf)
                stream.Write(ans.Body, 0, ans.Body.Length)
                stream.Flush()
            End Using
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
        End Try
    End Sub

    Private Sub WriteText(ByVal stream As Stream, ByVal text As String)
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(text)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    ' Reads the request line, the headers and the body; a proxied request names its whole URL.
    Private Function ReadRequest(ByVal stream As Stream, Optional ByVal origin As String = Nothing) As Request
        Dim req As New Request
        Dim lines As New List(Of String)
        Dim line As New StringBuilder
        Do
            Dim b As Integer = stream.ReadByte()
            If b < 0 Then Throw New IOException("The connection closed early.")
            If b = 10 Then
                If line.Length = 0 Then Exit Do
                lines.Add(line.ToString())
                line.Clear()
            ElseIf b <> 13 Then
                line.Append(ChrW(b))
            End If
        Loop
        If lines.Count = 0 Then Throw New IOException("An empty request.")
        Dim first As String() = lines(0).Split(" "c)
        req.Method = first(0)
        req.Target = first(1)
        For Each header In lines.Skip(1)
            Dim colon As Integer = header.IndexOf(":"c)
            If colon > 0 Then req.Headers(header.Substring(0, colon).Trim()) = header.Substring(colon + 1).Trim()
        Next
        If req.Method = "CONNECT" Then
            req.Url = New Uri("https://" & req.Target)
            Return req
        End If
        req.Url = New Uri(If(req.Target.StartsWith("/"), If(origin, "http://" & req.Headers("Host")) & req.Target, req.Target))
        If req.Headers.ContainsKey("Expect") Then WriteText(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
        If req.Headers.ContainsKey("Content-Length") Then
            req.Body = New Byte(CInt(req.Headers("Content-Length")) - 1) {}
            Dim got As Integer = 0
            While got < req.Body.Length
                Dim n As Integer = stream.Read(req.Body, got, req.Body.Length - got)
                If n <= 0 Then Throw New IOException("The request body ended early.")
                got += n
            End While
        End If
        Return req
    End Function

    Private Function Route(ByVal req As Request) As Answer
        Dim host As String = req.Url.Host.ToLowerInvariant()
        Dim urlPath As String = req.Url.AbsolutePath
        Dim query As NameValueCollection = HttpUtility.ParseQueryString(req.Url.Query)
        Select Case host
            Case "cdn.launchhost.example"
                If urlPath = "/launch/stable.xml" OrElse urlPath = "/launch/dev.xml" Then Return LaunchFile(urlPath.Contains("dev"))
            Case "cdn.updates.example"
                Return UpdateFiles(urlPath)
            Case "live.example"
                If urlPath.StartsWith("/live") Then Return WebAppPage(urlPath.Substring(5), query)
            Case UploadHost
                Return UploadServer(req, urlPath, query)
            Case "uploads.example", "media-uploads.example"
                Return Storage(req, host, urlPath)
        End Select
        Return New Answer(404, "Not found.")
    End Function

    Private Function LaunchFile(ByVal dev As Boolean) As Answer
        Return New Answer(200, "<?xml version=""1.0"" encoding=""utf-8""?><launch><title>Live service</title><version>" & If(dev, "3.1-dev", "3.0") &
            "</version><url>" & WebApp & "</url><server>live.example</server><UploadServer>" & UploadHost &
            "</UploadServer><UploadMaxFileSize>" & UploadMaxFileSize & "</UploadMaxFileSize></launch>", "text/xml")
    End Function

    ' The newest installer in the updates folder, named LiveClientSetup-<version>.exe, is the update.
    Private Function UpdateFiles(ByVal urlPath As String) As Answer
        Dim folder As String = Path.Combine(Data, "updates")
        If urlPath <> "/updates/win.xml" Then Return ServeFile(Path.Combine(folder, Path.GetFileName(urlPath)))
        Dim newest As Version = Nothing
        For Each file In Directory.GetFiles(folder, Installer & "*.exe")
            Dim v As Version = Nothing
            If Version.TryParse(Path.GetFileNameWithoutExtension(file).Substring(Installer.Length), v) AndAlso (newest Is Nothing OrElse v > newest) Then newest = v
        Next
        If newest Is Nothing Then Return New Answer(404, "No update has been published.")
        Return New Answer(200, "<?xml version=""1.0"" encoding=""utf-8""?><update><title>Live client " & newest.ToString() & "</title><version>" & newest.ToString() &
            "</version><desc>Live client " & newest.ToString() & " is available.</desc><url>http://cdn.updates.example/updates/" & Installer & newest.ToString() & ".exe</url></update>", "text/xml")
    End Function

    Private Function ServeFile(ByVal file As String) As Answer
        If Not IO.File.Exists(file) Then Return New Answer(404, "Not found.")
        Return New Answer(IO.File.ReadAllBytes(file))
    End Function

    Private Function LibraryFiles() As String()
        Dim files As String() = Directory.GetFiles(Path.Combine(Data, "library")).Select(Function(f) Path.GetFileName(f)).ToArray()
        Array.Sort(files)
        Return files
    End Function

    Private Function Presentations() As IEnumerable(Of String)
        Return LibraryFiles().Where(Function(f) f.ToLowerInvariant().EndsWith(".ppt") OrElse f.ToLowerInvariant().EndsWith(".pptx"))
    End Function

    Private Function Link(ByVal href As String, ByVal text As String, ByVal newWindow As Boolean) As String
        Return "<a href=""" & HttpUtility.HtmlAttributeEncode(href) & """" & If(newWindow, " target=""_blank""", "") & ">" & HttpUtility.HtmlEncode(text) & "</a><br>" & vbCrLf
    End Function

    Private Function HtmlPage(ByVal title As String, ByVal body As StringBuilder) As Answer
        Return New Answer(200, "<html><head><title>" & title & "</title></head><body><h1>" & title & "</h1>" & vbCrLf & body.ToString() & "</body></html>", "text/html; charset=utf-8")
    End Function

    ' The two sync links carry the library list URL; the client cuts 12 characters off their end.
    Private Function SyncLinks() As String
        Dim syncList As String = WebApp & "/synclist.php?library=main"
        Return Link(syncList & "&win=libsyncauto", "Sync library automatically", True) & Link(syncList & "&win=libsyncmanual", "Sync library", True)
    End Function

    Private Function WebAppPage(ByVal page As String, ByVal query As NameValueCollection) As Answer
        Dim body As New StringBuilder
        Select Case page
            Case "", "/"
                If query("LocalMedia") IsNot Nothing Then LocalMedia = query("LocalMedia")
                body.Append("<p>Client " & HttpUtility.HtmlEncode(query("client")) & " on " & HttpUtility.HtmlEncode(query("os")) & "</p>" & vbCrLf)
                body.Append(Link(WebApp & "/command.php", "Sign in", False))
                Return HtmlPage("Sign in", body)
            Case "/command.php"
                body.Append(Link(WebApp & "/display.php?win=display", "Open display screen", True))
                body.Append(Link(WebApp & "/command.php?win=previewon", "Preview on", True))
                body.Append(Link(WebApp & "/command.php?win=previewoff", "Preview off", True))
                body.Append(SyncLinks())
                body.Append(Link(WebApp & "/library.php?win=medialib", "Media library", True))
                body.Append(Link(WebApp & "/portal.php?win=portal", "Portal", True))
                body.Append(Link(WebApp & "/command.php?win=dbimport", "Import database", True))
                For Each name In Presentations()
                    body.Append(Link(WebApp & "/media/" & name & "&win=mspp", "Show " & name, True))
                Next
                body.Append(Link("http://www.example.com/", "www.example.com", True))
                body.Append(Link(WebApp & "/login.php", "Sign out", False))
                Return HtmlPage("Command", body)
            Case "/library.php"
                For Each name In LibraryFiles()
                    body.Append("<p>" & HttpUtility.HtmlEncode(name) & "</p>" & vbCrLf)
                Next
                Dim folders As String() = {"Images", "Videos", "Presentations"}
                For dir As Integer = 0 To folders.Length - 1
                    body.Append(Link(WebApp & "/library.php?win=upload&dir=" & dir, "Upload to " & folders(dir), True))
                Next
                For Each name In Presentations()
                    body.Append(Link("file:///" & LocalMedia & name & "&win=pppreview", "Preview " & name, True))
                Next
                body.Append(SyncLinks())
                body.Append(Link(WebApp & "/portal.php?win=portal", "Portal", True))
                Return HtmlPage("Media library", body)
            Case "/display.php"
                Return HtmlPage("Display", body.Append("<p>Nothing is being presented.</p>"))
            Case "/portal.php"
                Return HtmlPage("Portal", body.Append("<p>" & LibraryFiles().Length & " media file(s) in the library.</p>"))
            Case "/login.php"
                body.Append("<p>You are signed out.</p>" & vbCrLf & Link(WebApp, "Sign in again", False))
                Return HtmlPage("Signed out", body)
            Case "/synclist.php"
                Dim xml As New StringBuilder("<?xml version=""1.0"" encoding=""utf-8""?><library>")
                Using md5 As MD5 = MD5.Create()
                    For Each name In LibraryFiles()
                        Dim bytes As Byte() = File.ReadAllBytes(Path.Combine(Data, "library", name))
                        xml.Append("<file><path>" & XmlText(WebApp & "/media/" & name) & "</path><name>" & XmlText(name) & "</name><size>" & bytes.Length &
                                   "</size><md5>" & BitConverter.ToString(md5.ComputeHash(bytes)).Replace("-", "") & "</md5></file>")
                    Next
                End Using
                Return New Answer(200, xml.Append("</library>").ToString(), "text/xml")
        End Select
        If page.StartsWith("/media/") Then Return ServeFile(Path.Combine(Data, "library", Path.GetFileName(Uri.UnescapeDataString(page.Substring(7)))))
        Return New Answer(404, "Not found.")
    End Function

    Private Function XmlText(ByVal text As String) As String
        Return System.Security.SecurityElement.Escape(text)
    End Function

    ' The object a storage URL names, as the storage hosts keep it.
    Private Function StoredFile(ByVal url As String) As String
        Dim stored As Uri = Nothing
        If Not Uri.TryCreate(url, UriKind.Absolute, stored) Then Return Nothing
        Return Path.Combine(Data, "stored", stored.Host.ToLowerInvariant(), Path.GetFileName(Uri.UnescapeDataString(stored.AbsolutePath)))
    End Function

    Private Function CheckStored(ByVal file As String, ByVal size As String) As String
        If file Is Nothing OrElse Not IO.File.Exists(file) Then Return "The uploaded file was not found."
        If New FileInfo(file).Length.ToString() <> size Then Return "The uploaded file is incomplete."
        Return ""
    End Function

    Private Function UploadServer(ByVal req As Request, ByVal urlPath As String, ByVal query As NameValueCollection) As Answer
        Dim session As String = Path.GetFileName(If(query("session"), ""))
        Select Case urlPath
            Case "/client_win.php"
                Dim stored As String = StoredFile(query("amazonurl"))
                Dim problem As String = CheckStored(stored, query("size"))
                If problem <> "" Then Return New Answer(200, problem)
                If String.IsNullOrEmpty(query("filename")) Then Return New Answer(200, "No file name was given.")
                File.Copy(stored, Path.Combine(Data, "library", Path.GetFileName(query("filename"))), True)
                Return New Answer(200, "complete")
            Case "/client_win_dbconvert.php"
                If query("dbtype") <> "WE2" AndAlso query("dbtype") <> "MS35" Then Return New Answer(200, "Unknown database type.")
                Dim stored As String = StoredFile(query("amazonurl"))
                Dim problem As String = CheckStored(stored, query("size"))
                If problem <> "" Then Return New Answer(200, problem)
                File.Copy(stored, Path.Combine(Data, "databases", session & "_" & query("dbtype") & "_" & Path.GetFileName(stored)), True)
                Return New Answer(200, "complete")
            Case "/client_usr.php"
                Dim usr As Part = FormParts(req).FirstOrDefault(Function(p) p.FileName IsNot Nothing)
                If req.Method <> "POST" OrElse usr Is Nothing Then Return New Answer(200, "No SongSelect file was received.")
                File.WriteAllBytes(Path.Combine(Data, "songselect", session & "_" & Path.GetFileName(usr.FileName)), usr.Content)
                Return New Answer(200, "201")
        End Select
        Return New Answer(404, "Not found.")
    End Function

    ' A form POST is stored under its key and answered as success_action_status asks; only an object
    ' sent with the acl public-read may be read by anyone.
    Private Function Storage(ByVal req As Request, ByVal host As String, ByVal urlPath As String) As Answer
        Dim folder As String = Path.Combine(Data, "stored", host)
        If req.Method <> "POST" Then
            Dim requested As String = Path.Combine(folder, Path.GetFileName(urlPath))
            Dim isPrivate As Boolean
            If PrivateObjects.TryGetValue(requested, isPrivate) AndAlso isPrivate Then Return New Answer(403, "<Error><Code>AccessDenied</Code></Error>", "application/xml")
            Return ServeFile(requested)
        End If
        Dim fields As List(Of Part) = FormParts(req)
        Dim key As Part = fields.FirstOrDefault(Function(p) p.Name = "key")
        Dim file As Part = fields.FirstOrDefault(Function(p) p.Name = "file" AndAlso p.FileName IsNot Nothing)
        If key Is Nothing OrElse file Is Nothing Then Return New Answer(400, "<Error><Message>A key and a file are required.</Message></Error>", "application/xml")
        ' The key is cut to its last path segment, so keys such as a/x and b/x land on the same
        ' file, and a ${filename} in the key is kept as written; the storage service imitated here
        ' keeps the whole key and puts the uploaded file's name in place of ${filename}.
        Dim name As String = Path.GetFileName(Encoding.UTF8.GetString(key.Content))
        Directory.CreateDirectory(folder)
        Dim stored As String = Path.Combine(folder, name)
        IO.File.WriteAllBytes(stored, file.Content)
        Dim acl As Part = fields.FirstOrDefault(Function(p) p.Name = "acl")
        PrivateObjects(stored) = acl Is Nothing OrElse Encoding.UTF8.GetString(acl.Content) <> "public-read"
        Dim status As Part = fields.FirstOrDefault(Function(p) p.Name = "success_action_status")
        ' Any number given becomes the status, and the XML body is always sent with it, while a
        ' value that is not a number throws out of the request with no answer written; the storage
        ' service sends this XML only with 201, an empty body with 200 or 204, and falls back to
        ' 204 for a missing or unknown value.
        Dim code As Integer = If(status Is Nothing, 204, CInt(Encoding.UTF8.GetString(status.Content)))
        Return New Answer(code, "<?xml version=""1.0"" encoding=""UTF-8""?><PostResponse><Location>https://" & host & "/" & XmlText(name) &
                          "</Location><Bucket>" & host & "</Bucket><Key>" & XmlText(name) & "</Key></PostResponse>", "application/xml")
    End Function

    Private Function FormParts(ByVal req As Request) As List(Of Part)
        Dim parts As New List(Of Part)
        Dim type As String = Nothing
        If Not req.Headers.TryGetValue("Content-Type", type) OrElse Not type.Contains("boundary=") Then Return parts
        Dim boundary As Byte() = Encoding.ASCII.GetBytes("--" & type.Substring(type.IndexOf("boundary=") + 9).Trim(""""c))
        Dim start As Integer = Find(req.Body, boundary, 0)
        While start >= 0
            Dim headStart As Integer = start + boundary.Length + 2
            Dim nextStart As Integer = Find(req.Body, boundary, headStart)
            If nextStart < 0 Then Exit While
            Dim headEnd As Integer = Find(req.Body, Encoding.ASCII.GetBytes(vbCrLf & vbCrLf), headStart)
            Dim head As String = Encoding.UTF8.GetString(req.Body, headStart, headEnd - headStart)
            Dim p As New Part With {.Content = req.Body.Skip(headEnd + 4).Take(nextStart - 2 - headEnd - 4).ToArray()}
            Dim m = RegularExpressions.Regex.Match(head, "name=""([^""]*)""")
            If m.Success Then p.Name = m.Groups(1).Value
            m = RegularExpressions.Regex.Match(head, "filename=""([^""]*)""")
            If m.Success Then p.FileName = m.Groups(1).Value
            parts.Add(p)
            start = nextStart
        End While
        Return parts
    End Function

    Private Function Find(ByVal data As Byte(), ByVal pattern As Byte(), ByVal from As Integer) As Integer
        For i As Integer = from To data.Length - pattern.Length
            Dim j As Integer = 0
            While j < pattern.Length AndAlso data(i + j) = pattern(j)
                j += 1
            End While
            If j = pattern.Length Then Return i
        Next
        Return -1
    End Function

End Module
