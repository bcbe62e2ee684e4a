Imports Chilkat
Imports System.Xml
Imports System.Net
Imports System.IO
Imports System.Web
Imports System.Net.Cache
Imports System.Text

Public Class frmDBConvert
   ''' <summary>
   ''' Recreated on each UploadDatabase call. The Handles clauses on upload_OnAbortCheck and
   ''' upload_OnPercentDone attach to whichever instance is currently assigned here.
   ''' </summary>
   Private WithEvents upload As Chilkat.Upload
   Private Sub frmDBConvert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      lblInfo.Text = "WE2 database default location is 'C:\Program Files\Worship Extreme\wetDB.mdb'." + vbCrLf + "Use Program Files(x86) if you are using a 64-bit OS." + vbCrLf + vbCrLf + "Please allow 5-15 mins after upload before your data will be available."
      ' Preselects the first database type, so Upload_Button_Click has a combo text to map to a
      ' type code.
      cboDBType.SelectedIndex = 0
   End Sub

   Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
      Me.Close()
   End Sub

   Private Sub Upload_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Upload_Button.Click
      Dim dbType As String = ""
      ' Maps the visible combo text to the code the server expects. Any other text leaves dbType
      ' empty, and the upload still proceeds with an empty dbtype.
      If cboDBType.Text = "Worship Extreme 2" Then
         dbType = "WE2"
      ElseIf cboDBType.Text = "MediaShout 3.5" Then
         dbType = "MS35"
      End If
      ' Only checks that the path is non-empty. The size limit is enforced when the file is picked
      ' in cmdBrowse_Click.
      If txtDBLocation.Text = "" Then
         MsgBox("Please select a database.", MsgBoxStyle.Exclamation, "Worship Extreme Live")
      Else
         UploadDatabase(txtDBLocation.Text, dbType)
      End If

   End Sub
   Sub UploadDatabase(ByVal strPath As String, ByVal strDBType As String)
      ' The upload blocks this method, but the heartbeat handler calls DoEvents, so these controls
      ' are disabled to stop a second upload or a close from starting mid-transfer. They are
      ' re-enabled at the end.
      Upload_Button.Enabled = False
      Cancel_Button.Enabled = False
      cboDBType.Enabled = False

      Const HEARTBEAT_MS As Integer = 100

      upload = New Chilkat.Upload()

      Dim client As New System.Net.WebClient
      Dim result As String = ""

      ' Allow events 
      upload.EnableEvents = True
      ' The library raises OnAbortCheck about every 100 ms during BlockingUpload, which drives the
      ' status label updates.
      upload.HeartbeatMs = HEARTBEAT_MS

      upload.AddFileReference("file", strPath)
      upload.Hostname = "uploads.example"

      upload.Port = 443
      upload.Ssl = True
      upload.Path = "/"

      ' The object key is the local MAC address, an underscore, the current Unix time, and the
      ' source file's extension, e.g. "<mac>_<seconds>.mdb", so repeated uploads get distinct
      ' keys.
      upload.AddParam("key", modPublic.LocalMACAddress & "_" & modPublic.TimeToUnix(Date.Now) & IO.Path.GetExtension(strPath))
      upload.AddParam("acl", "private")
      ' Asks the S3-style endpoint to answer with status 201 and an XML body; both the status and
      ' the body are relied on below.
      upload.AddParam("success_action_status", "201")
      upload.AddParam("x-amz-storage-class", "REDUCED_REDUNDANCY")

      Dim success As Boolean
      success = upload.BlockingUpload()
      If success And upload.ResponseStatus = 201 Then
         lblUploadStatus.Text = "Upload Complete. Verify Database..."
         ProgressBar1.Value = 100
         modPublic.Delay(0.5)

         Dim doc As New XmlDocument()
         ' The 201 response body is XML whose Location element holds the uploaded object's URL,
         ' which is passed on to the conversion server.
         doc.LoadXml(Encoding.UTF8.GetString(upload.ResponseBody))

         ' Bypasses any HTTP cache so each verification request actually reaches the server.
         Dim policy As HttpRequestCachePolicy = New HttpRequestCachePolicy(HttpRequestCacheLevel.BypassCache)

         client.CachePolicy = policy
         Try
            ' The server is told the session (MAC address), the type code, the URL-encoded object
            ' location and the file size in bytes. Any reply other than "complete" is treated as
            ' an error message and shown to the user.
            result = client.DownloadString("https://" & WELiveUploadServer & "/client_win_dbconvert.php?session=" & LocalMACAddress & "&dbtype=" & strDBType & "&amazonurl=" & HttpUtility.UrlEncode(doc.GetElementsByTagName("Location").Item(0).InnerText) & "&size=" & My.Computer.FileSystem.GetFileInfo(strPath).Length)
            If result = "complete" Then
               lblUploadStatus.Text = "Upload Complete!  Please allow 5-15 mins for your database to import."
            Else
               MsgBox(result, MsgBoxStyle.Critical, "Worship Extreme Live")
               lblUploadStatus.Text = "Upload Error"
            End If
         Catch
            MsgBox("Unable to connect to server to verify database.", MsgBoxStyle.Critical, "Worship Extreme Live")
            lblUploadStatus.Text = "Upload Error"
         End Try
      Else
         'if response isn't 100% normal, output it for troubleshooting then
         MsgBox(upload.LastErrorText, MsgBoxStyle.Critical, "Worship Extreme Live")
         lblUploadStatus.Text = "Upload Error"
      End If

      Upload_Button.Enabled = True
      Cancel_Button.Enabled = True
      cboDBType.Enabled = True
   End Sub
   Private Sub upload_OnAbortCheck(ByVal sender As Object, ByVal args As AbortCheckEventArgs) Handles upload.OnAbortCheck
      ' Runs on every heartbeat inside BlockingUpload. DoEvents lets the form repaint so the label
      ' and progress bar visibly change.
      Application.DoEvents()
      lblUploadStatus.Text = "Uploading... (" & FormatFileSize(upload.NumBytesSent) & " of " & FormatFileSize(upload.TotalUploadSize) & ")"
      ' To abort, set args.Abort = true (our default is false)
   End Sub

   Private Sub upload_OnPercentDone(ByVal sender As Object, ByVal args As PercentDoneEventArgs) Handles upload.OnPercentDone
      ' PercentDone is a 0 to 100 value that maps directly onto the progress bar's range.
      ProgressBar1.Value = args.PercentDone
      ' You can set args.Abort = true to abort.
   End Sub

   Private Sub cmdBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBrowse.Click
      FileDialog1.Filter = "Microsft Database (*.mdb)|*.mdb;"
      FileDialog1.Multiselect = False
      FileDialog1.Title = "Select Database to Import..."
      If FileDialog1.ShowDialog() = DialogResult.OK Then
         ' Oversized files are rejected here and never reach txtDBLocation, so they cannot be
         ' uploaded.
         If My.Computer.FileSystem.GetFileInfo(FileDialog1.FileName).Length <= WELiveUploadMaxFileSize Then
            txtDBLocation.Text = FileDialog1.FileName
         Else
            MsgBox("""" & IO.Path.GetFileName(FileDialog1.FileName) & """ is too large, max file size is " & FormatFileSize(WELiveUploadMaxFileSize) & ".", MsgBoxStyle.Exclamation, "Worship Extreme Live")
         End If
      End If
   End Sub
End Class
