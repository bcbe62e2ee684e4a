''' <summary>
''' Hosts the media library web page and runs a queue of file uploads behind it. Links that the page
''' opens in a new window are intercepted and turned into sync, preview, portal or upload actions.
''' UploadClick appends picked files to two parallel lists (path and target folder) and enables the
''' timer. The tick starts the background worker on the head entry; the worker uploads it, reports
''' progress, and confirms it with the server through Invoke calls. UploadComplete then drops the
''' head, or the whole queue on cancel, and re-arms the timer while entries remain.
''' </summary>
Public Class frmLibrary
    ''' <summary>
    ''' Folder id parsed from the page's upload link; it is stamped onto each file queued
    ''' afterwards.
    ''' </summary>
    Dim intUploadDir As Integer = 0
    ''' <summary>
    ''' File the worker is uploading, copied from UploadPaths(0) in the tick before the worker
    ''' starts.
    ''' </summary>
    Dim strBackgroundUploadPath As String
    ''' <summary>
    ''' Parallel queues: entry i of UploadPaths goes to the folder in entry i of UploadDirs, so both
    ''' are added to and removed from together, and index 0 is the file in flight.
    ''' </summary>
    Dim UploadPaths As New ArrayList
    Dim UploadDirs As New ArrayList

    ''' <summary>
    ''' Runs on the UI thread via Invoke from the worker. An empty strText means a progress tick:
    ''' the label shows the name and on-disk size, and the bar takes the percentage. Any other text
    ''' replaces only the file-name label.
    ''' </summary>
    Private Sub UploadUpdateText(ByVal NumBytesSent As UInt32, ByVal TotalUploadSize As UInt32, ByVal PercentUploaded As UInt32, ByVal strText As String)
        If strText = "" Then
            lblSyncFileName.Text = "Uploading """ & System.IO.Path.GetFileName(strBackgroundUploadPath) & """ (" & FormatFileSize(My.Computer.FileSystem.GetFileInfo(strBackgroundUploadPath).Length) & ")"
            lblSyncProgress.Text = FormatFileSize(NumBytesSent) & " of " & FormatFileSize(TotalUploadSize)
            progressSync.Value = PercentUploaded
        Else
            lblSyncFileName.Text = strText
        End If
    End Sub
    Public Delegate Sub del_UploadUpdateText(ByVal NumBytesSent As UInt32, ByVal TotalUploadSize As UInt32, ByVal PercentUploaded As UInt32, ByVal strText As String)
    ''' <summary>
    ''' Runs on the UI thread when the worker finishes one file. Success and error both drop only
    ''' the head, so the next file proceeds; cancel empties both queues. With nothing left it
    ''' restores the idle controls and, unless cancelled, calls the page's MediaBrowserRefresh
    ''' script so new media shows.
    ''' </summary>
    Private Sub UploadComplete(ByVal cancelled As Boolean, ByVal text As String)
        lblSyncFileName.Text = text
        If cancelled Then
            UploadPaths.Clear()
            UploadDirs.Clear()
        Else
            UploadPaths.RemoveAt(0)
            UploadDirs.RemoveAt(0)
        End If

        If UploadPaths.Count > 0 Then
            ' Re-armed rather than started directly because the worker may still report busy here;
            ' the tick waits until it is free.
            timUploadAgain.Enabled = True
        Else
            lblUploadtoLibrary.Visible = True
            progressSync.Visible = False
            lblCancel.Visible = False
            lblSyncProgress.Text = ""

            If Not cancelled Then
                AxWebBrowser1.Document.parentWindow.execScript("MediaBrowserRefresh();", "JScript")
            End If
        End If
    End Sub
    Public Delegate Sub del_UploadComplete(ByVal cancelled As Boolean, ByVal text As String)
    ''' <summary>
    ''' While an upload runs, closing becomes hiding, so the worker and the form it invokes on stay
    ''' alive. The empty Catch keeps a settings error from blocking the close.
    ''' </summary>
    Private Sub frmLibrary_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            My.Settings.LibraryState = WindowState
            My.Settings.LibraryWidth = Me.Width
            My.Settings.LibraryHeight = Me.Height

            If BackgroundUpload.IsBusy Then
                e.Cancel = True
                Me.Hide()
            End If
        Catch
        End Try
    End Sub
    Private Sub frmLibrary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If My.Settings.LibraryWidth > 0 And My.Settings.LibraryHeight > 0 Then
            ' For a maximized window the saved size is not applied; only the state is restored.
            If My.Settings.LibraryState <> FormWindowState.Maximized Then
                Me.Width = My.Settings.LibraryWidth
                Me.Height = My.Settings.LibraryHeight
            End If
            Me.WindowState = My.Settings.LibraryState
        End If

        AxWebBrowser1.Navigate2(WELiveUrl & "/library.php")
    End Sub
    Private Sub AxWebBrowser1_NewWindow3(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow3Event) Handles AxWebBrowser1.NewWindow3
        ' Markers are tested in order with Contains, so the first match wins. Setting e.cancel
        ' stops the new window from opening; URLs with no marker open normally.
        If e.bstrUrl.Contains("win=libsyncauto") Then
            e.cancel = True
            ' Passes the URL with its final 12 characters dropped.
            frmCommand.SyncLibrary(e.bstrUrl.Substring(0, e.bstrUrl.Length - 12), True)
        ElseIf e.bstrUrl.Contains("win=libsyncmanual") Then
            e.cancel = True
            frmCommand.SyncLibrary(e.bstrUrl.Substring(0, e.bstrUrl.Length - 12), False)
        ElseIf e.bstrUrl.Contains("win=pppreview") Then
            e.cancel = True
            ' Drops the last 14 and first 8 characters and passes the middle to LaunchPowerPoint.
            Dim path As String = e.bstrUrl.Substring(0, e.bstrUrl.Length - 14)
            path = path.Substring(8)
            frmCommand.LaunchPowerPoint(path, True)
        ElseIf e.bstrUrl.Contains("win=upload") Then
            e.cancel = True
            ' Everything after "dir=" is implicitly converted to Integer, e.g. "...&dir=42" gives
            ' 42.
            intUploadDir = e.bstrUrl.Substring(e.bstrUrl.IndexOf("dir=") + 4)
            Me.UploadClick()
        ElseIf e.bstrUrl.Contains("win=portal") Then
            e.cancel = True
            frmPortal.Show()
        End If
    End Sub
    Private Sub frmLibrary_QueryAccessibilityHelp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.QueryAccessibilityHelpEventArgs) Handles Me.QueryAccessibilityHelp

    End Sub
    Private Sub frmLibrary_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' The browser tracks the form height, leaving 76 pixels for the controls outside it.
        AxWebBrowser1.Height = Me.Height - 76
    End Sub
    Public Sub UploadClick()
        OpenFileDialog1.Filter = "All Media |*.BMP;*.JPG;*.GIF;*.PNG;*.asf;*.3GP;*.avi;*.dv;*.flv;*.mov;*.mp4;*.mpeg;*.mpeg2;*.mpg;*.rm;*.vob;*.wmv|Images |*.BMP;*.JPG;*.GIF;*.PNG|Videos |*.asf;*.3GP;*.avi;*.dv;*.flv;*.mov;*.mp4;*.mpeg;*.mpeg2;*.mpg;*.rm;*.vob;*.wmv|PowerPoint Presentations (*.ppt;*.pptx)|*.ppt;*.pptx"
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "Upload Media to Library"

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim file As String
            For Each file In OpenFileDialog1.FileNames
                ' Oversized files are reported and skipped while the rest still queue, so one
                ' selection can be partly accepted.
                If My.Computer.FileSystem.GetFileInfo(file).Length <= WELiveUploadMaxFileSize Then
                    UploadPaths.Add(file)
                    UploadDirs.Add(intUploadDir)

                    ' If the worker is busy, UploadComplete re-arms the timer instead.
                    If BackgroundUpload.IsBusy = False Then
                        timUploadAgain.Enabled = True
                    End If
                Else
                    MsgBox("""" & System.IO.Path.GetFileName(file) & """ is too large, max file size is " & FormatFileSize(WELiveUploadMaxFileSize) & ".", MsgBoxStyle.Exclamation, "Worship Extreme Live")
                End If
            Next file
        End If
    End Sub
    Private Sub lblCancel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblCancel.LinkClicked
        ' Only requests cancellation; DoWork polls CancellationPending in its progress loop and
        ' aborts there.
        BackgroundUpload.CancelAsync()
    End Sub
    ''' <summary>
    ''' Runs on a worker thread, so every UI change goes through Invoke. Starts an asynchronous
    ''' Chilkat upload, polls it every 100 ms, and then, on status 201, reads Location from the XML
    ''' reply and registers it with WELiveUploadServer. Only the reply "complete" counts as success.
    ''' </summary>
    Private Sub BackgroundUpload_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundUpload.DoWork
        Dim upload As New Chilkat.Upload
        Dim wcUploads As New System.Net.WebClient
        Dim success As Boolean
        Dim delUploadComplete As del_UploadComplete
        Dim UploadResult As String = ""

        upload.AddFileReference("file", strBackgroundUploadPath)
        upload.Hostname = "media-uploads.example"
        upload.Port = 443
        upload.Ssl = True
        upload.Path = "/"
        ' Storage key built from the MAC address, Unix time, a GUID as 32 hex digits without
        ' hyphens, and the original extension, e.g. "<mac>_<seconds>_<32 hex>.png".
        upload.AddParam("key", LocalMACAddress & "_" & TimeToUnix(DateTime.Now) & "_" & Guid.NewGuid().ToString("N") & System.IO.Path.GetExtension(strBackgroundUploadPath))
        upload.AddParam("acl", "public-read")
        upload.AddParam("success_action_status", "201")
        upload.AddParam("x-amz-storage-class", "REDUCED_REDUNDANCY")

        success = upload.BeginUpload
        If success = False Then
            MessageBox.Show(upload.LastErrorText, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Reported as not cancelled, so only this file is dropped and the queue moves on.
            Invoke(New del_UploadComplete(AddressOf UploadComplete), False, "Upload Error")
            Exit Sub
        End If

        Dim delUploadText As New del_UploadUpdateText(AddressOf UploadUpdateText)
        While upload.UploadInProgress
            If BackgroundUpload.CancellationPending Then upload.AbortUpload() : Exit While

            Invoke(delUploadText, upload.NumBytesSent, upload.TotalUploadSize, upload.PercentUploaded, "")
            upload.SleepMs(100)
            Application.DoEvents()
        End While

        ' Checked again after the loop because an abort leaves it early; the cancelled path clears
        ' the whole queue.
        If BackgroundUpload.CancellationPending = True Then
            Invoke(New del_UploadComplete(AddressOf UploadComplete), True, "")
            Exit Sub
        End If

        delUploadComplete = New del_UploadComplete(AddressOf UploadComplete)
        ' Requires the library's success flag and exactly status 201, the value requested through
        ' success_action_status.
        If upload.UploadSuccess And upload.ResponseStatus = 201 Then
            Invoke(delUploadText, Nothing, Nothing, Nothing, "Upload Complete. Verify Media...")

            Dim doc As New Xml.XmlDocument
            doc.LoadXml(System.Text.Encoding.UTF8.GetString(upload.ResponseBody))

            Dim noCachePolicy As New System.Net.Cache.HttpRequestCachePolicy(System.Net.Cache.HttpRequestCacheLevel.BypassCache)
            wcUploads.CachePolicy = noCachePolicy
            Try
                ' UploadDirs(0) still belongs to this file because UploadComplete removes the head
                ' only afterwards. Location and the file name are URL-encoded because they go into
                ' the query string.
                UploadResult = wcUploads.DownloadString("https://" & WELiveUploadServer & "/client_win.php?session=" & LocalMACAddress & "&dir=" & UploadDirs.Item(0) & "&amazonurl=" & Web.HttpUtility.UrlEncode(doc.GetElementsByTagName("Location").Item(0).InnerText) & "&filename=" & Web.HttpUtility.UrlEncode(System.IO.Path.GetFileName(strBackgroundUploadPath)) & "&size=" & My.Computer.FileSystem.GetFileInfo(strBackgroundUploadPath).Length)
                If UploadResult = "complete" Then
                    Invoke(delUploadComplete, False, "Upload Complete")
                Else
                    MsgBox(UploadResult, MsgBoxStyle.Critical, "Worship Extreme Live")
                    Invoke(delUploadComplete, False, "Upload Error")
                End If
            Catch
                MsgBox("Unable to connect to server to verify media.", MsgBoxStyle.Critical, "Worship Extreme Live")
                Invoke(delUploadComplete, False, "Upload Error")
            End Try
        Else
            MsgBox(upload.LastErrorText, MsgBoxStyle.Critical, "Worship Extreme Live")
            Invoke(delUploadComplete, False, "Upload Error")
        End If
    End Sub
    Private Sub timUploadAgain_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timUploadAgain.Tick
        ' The worker may still be finishing when the timer is re-armed; the timer keeps ticking
        ' until it is free.
        If BackgroundUpload.IsBusy Then Exit Sub
        lblUploadtoLibrary.Visible = False
        progressSync.Visible = True
        lblCancel.Visible = True
        strBackgroundUploadPath = UploadPaths(0)
        BackgroundUpload.RunWorkerAsync()
        ' Disabled after starting so one tick launches one upload; UploadComplete re-enables it.
        timUploadAgain.Enabled = False
    End Sub
End Class
