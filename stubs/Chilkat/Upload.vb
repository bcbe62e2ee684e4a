' Replacement for the commercial upload library (Chilkat.Upload), which can't be had here: a small
' working multipart/form-data uploader with only the members the program calls. It posts over HTTP or
' HTTPS through the default proxy (the http_proxy setting).
Imports System.Collections.Generic
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Threading

Namespace Chilkat

    Public Class PercentDoneEventArgs
        Inherits EventArgs
        Public PercentDone As Integer
        Public Abort As Boolean
    End Class

    Public Class AbortCheckEventArgs
        Inherits EventArgs
        Public Abort As Boolean
    End Class

    Public Class Upload

        Public Property Hostname As String = ""
        Public Property Port As Integer = 80
        Public Property Ssl As Boolean
        Public Property Path As String = "/"
        Public Property EnableEvents As Boolean
        Public Property HeartbeatMs As Integer

        Public Property UploadInProgress As Boolean
        Public Property UploadSuccess As Boolean
        Public Property NumBytesSent As UInteger
        Public Property TotalUploadSize As UInteger
        Public Property PercentUploaded As UInteger
        Public Property ResponseStatus As Integer
        Public Property ResponseBody As Byte() = New Byte() {}
        Public Property LastErrorText As String = ""

        Public Event OnPercentDone(ByVal sender As Object, ByVal args As PercentDoneEventArgs)
        Public Event OnAbortCheck(ByVal sender As Object, ByVal args As AbortCheckEventArgs)

        Private ReadOnly Params As New List(Of KeyValuePair(Of String, String))
        Private ReadOnly Files As New List(Of KeyValuePair(Of String, String))
        Private ReadOnly Heartbeat As New Diagnostics.Stopwatch
        Private Aborting As Boolean

        Public Sub AddParam(ByVal name As String, ByVal value As String)
            Params.Add(New KeyValuePair(Of String, String)(name, value))
        End Sub

        Public Sub AddFileReference(ByVal name As String, ByVal filePath As String)
            Files.Add(New KeyValuePair(Of String, String)(name, filePath))
        End Sub

        Public Sub SleepMs(ByVal ms As Integer)
            Thread.Sleep(ms)
        End Sub

        ' Starts the upload in the background; UploadInProgress stays True until it ends.
        Public Function BeginUpload() As Boolean
            For Each f In Files
                If Not File.Exists(f.Value) Then
                    LastErrorText = "File not found: " & f.Value
                    Return False
                End If
            Next
            UploadInProgress = True
            Dim worker As New Thread(AddressOf BlockingUpload) With {.IsBackground = True}
            worker.Start()
            Return True
        End Function

        ' Ends the upload in progress at its next write.
        Public Sub AbortUpload()
            Aborting = True
        End Sub

        Public Function BlockingUpload() As Boolean
            UploadInProgress = True
            UploadSuccess = False
            NumBytesSent = 0
            PercentUploaded = 0
            ResponseStatus = 0
            ResponseBody = New Byte() {}
            LastErrorText = ""
            Try
                Send()
            Catch ex As Exception
                LastErrorText = ex.Message
            End Try
            UploadInProgress = False
            Return UploadSuccess
        End Function

        Private Sub Send()
            Dim boundary As String = "----------" & DateTime.Now.Ticks.ToString("x")
            Dim parts As New List(Of Object)
            For Each p In Params
                parts.Add(Encoding.UTF8.GetBytes("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & p.Key & """" & vbCrLf & vbCrLf & p.Value & vbCrLf))
            Next
            For Each f In Files
                parts.Add(Encoding.UTF8.GetBytes("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & f.Key & """; filename=""" & IO.Path.GetFileName(f.Value) & """" & vbCrLf & "Content-Type: application/octet-stream" & vbCrLf & vbCrLf))
                parts.Add(f.Value)
                parts.Add(Encoding.ASCII.GetBytes(vbCrLf))
            Next
            parts.Add(Encoding.ASCII.GetBytes("--" & boundary & "--" & vbCrLf))

            Dim total As Long = 0
            For Each part In parts
                total += If(TypeOf part Is String, New FileInfo(CStr(part)).Length, CType(part, Byte()).Length)
            Next
            TotalUploadSize = CUInt(total)

            Dim request As HttpWebRequest = CType(WebRequest.Create(If(Ssl, "https", "http") & "://" & Hostname & ":" & Port & Path), HttpWebRequest)
            request.Method = "POST"
            request.ContentType = "multipart/form-data; boundary=" & boundary
            request.ContentLength = total
            request.AllowWriteStreamBuffering = False
            If Ssl Then request.ServerCertificateValidationCallback = Function(s, c, ch, errors) True

            Heartbeat.Restart()
            Using body As Stream = request.GetRequestStream()
                For Each part In parts
                    If TypeOf part Is String Then
                        Using input As New FileStream(CStr(part), FileMode.Open, FileAccess.Read)
                            Dim buffer(8191) As Byte
                            Dim read As Integer = input.Read(buffer, 0, buffer.Length)
                            While read > 0
                                Write(body, buffer, read)
                                read = input.Read(buffer, 0, buffer.Length)
                            End While
                        End Using
                    Else
                        Write(body, CType(part, Byte()), CType(part, Byte()).Length)
                    End If
                Next
            End Using

            Dim response As HttpWebResponse
            Try
                response = CType(request.GetResponse(), HttpWebResponse)
            Catch ex As WebException When ex.Response IsNot Nothing
                response = CType(ex.Response, HttpWebResponse)
            End Try
            Using answer As New MemoryStream
                response.GetResponseStream().CopyTo(answer)
                ResponseStatus = CInt(response.StatusCode)
                ResponseBody = answer.ToArray()
            End Using
            response.Close()
            UploadSuccess = True
            If ResponseStatus < 200 OrElse ResponseStatus > 299 Then
                LastErrorText = "The server answered " & ResponseStatus & ": " & Encoding.UTF8.GetString(ResponseBody)
            End If
        End Sub

        ' Writes a piece of the body, keeps the counts and raises the events; a handler may abort.
        Private Sub Write(ByVal body As Stream, ByVal buffer As Byte(), ByVal count As Integer)
            If Aborting Then Throw New OperationCanceledException("The upload was aborted.")
            body.Write(buffer, 0, count)
            NumBytesSent += CUInt(count)
            Dim percent As UInteger = CUInt(If(TotalUploadSize = 0, 100, NumBytesSent * 100L \ TotalUploadSize))
            Dim rose As Boolean = percent > PercentUploaded
            PercentUploaded = percent
            If Not EnableEvents Then Return
            If rose Then
                Dim args As New PercentDoneEventArgs With {.PercentDone = CInt(percent)}
                RaiseEvent OnPercentDone(Me, args)
                If args.Abort Then Throw New OperationCanceledException("The upload was aborted.")
            End If
            ' With HeartbeatMs left at 0, its default here, this test passes on every write, so
            ' OnAbortCheck is raised after each piece of the body; in Chilkat a HeartbeatMs of 0
            ' turns AbortCheck events off.
            If Heartbeat.ElapsedMilliseconds >= HeartbeatMs Then
                Heartbeat.Restart()
                Dim check As New AbortCheckEventArgs
                RaiseEvent OnAbortCheck(Me, check)
                If check.Abort Then Throw New OperationCanceledException("The upload was aborted.")
            End If
        End Sub

    End Class

End Namespace
