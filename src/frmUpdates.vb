Imports System.ComponentModel
Imports System.IO
Imports System.Net
Imports System.IO.Compression
Imports System.Net.Cache


Public Class frmUpdates

    ''' <summary>
    ''' These fields are filled by the Load handler from the update feed; UpdateDesc is shown in
    ''' lblStatus and UpdateUrl is what the download worker fetches.
    ''' </summary>
    Dim UpdateTitle As String
    Dim UpdateVersion As Version
    Dim UpdateDesc As String
    Dim UpdateUrl As String
    ''' <summary>
    ''' When False, FormClosing refuses to close and asks the worker to stop instead; it is False
    ''' only while a download runs, from the download click until DownloadComplete sets it back.
    ''' </summary>
    Dim blnCloseNow As Boolean
    Dim UpdateLocalPath As String

    Private Sub frmUpdates_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' BeginInvoke queues disposal to run after the FormClosed event has finished rather than
        ' inside it.
        Me.BeginInvoke(New MethodInvoker(AddressOf Dispose))
    End Sub

    Private Sub frmUpdates_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A close during a download becomes a cancellation request; the worker then deletes the
        ' partial file and calls DownloadComplete(True), which sets the flag and closes the form
        ' for real.
        If blnCloseNow = False Then
            e.Cancel = True
            BackgroundWorker1.CancelAsync()
        End If
    End Sub

    Private Sub frmUpdates_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Sending the window not visible as it is possible to hide it
        Me.Top = -900
        ' Set before the check so the Me.Close calls below, for no update or a failed check, are
        ' not cancelled by FormClosing.
        blnCloseNow = True

        Try
            'Checking online if there is an update available
            Dim wcUpdates As WebClient = New WebClient
            ' Bypassing the cache makes each check read the current feed rather than a stored
            ' copy.
            Dim policy As New HttpRequestCachePolicy(HttpRequestCacheLevel.BypassCache)
            wcUpdates.CachePolicy = policy

            Dim UpdateInfo As String = wcUpdates.DownloadString("https://cdn.updates.example/updates/win.xml")

            Dim xmlObject As New Xml.XmlDocument
            xmlObject.LoadXml(UpdateInfo)

            ' Each value is the inner text of the first element with that tag; a missing tag makes
            ' Item(0) Nothing, and the resulting exception lands in the Catch below like a network
            ' failure.
            UpdateTitle = xmlObject.GetElementsByTagName("title").Item(0).InnerText
            UpdateVersion = New Version(xmlObject.GetElementsByTagName("version").Item(0).InnerText)
            UpdateDesc = xmlObject.GetElementsByTagName("desc").Item(0).InnerText
            UpdateUrl = xmlObject.GetElementsByTagName("url").Item(0).InnerText

            'Setting the last update check
            My.Settings.LastUpdateCheck = Date.Now

            'Does the version number of the xml file greater than the current version?
            If My.Application.Info.Version < UpdateVersion Then
                'Entering the desc

                lblStatus.Text = UpdateDesc

                ' The form was parked off-screen at Top = -900 and only comes into view here, when
                ' an update exists.
                CenterMe()
            Else

                If UpdatesSilent = False Then

                    MsgBox("Your Worship Extreme Live client is up to date.", MsgBoxStyle.Information, "Worship Extreme Live")

                End If

                'Closing the window if there are no updates available
                Me.Close()
            End If
        Catch
            If UpdatesSilent = False Then

                MsgBox("Cannot connect to update server.", MsgBoxStyle.Critical, "Worship Extreme Live")

            End If

            Me.Close()
        End Try
    End Sub

    Private Sub cmdDownloadUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDownloadUpdate.Click
        'Downloading the update
        UpdateLocalPath = Path.GetTempFileName & ".exe"
        Me.progDownload.Visible = True
        cmdDownloadUpdate.Visible = False
        cmdLater.Visible = False
        blnCloseNow = False
        ' blnCloseNow is cleared before the worker starts, so any close from here on is routed
        ' through cancellation.
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub CenterMe()

        'Getting the screen settings
        Dim intScreenWidth As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim intScreenHeight As Integer = Screen.PrimaryScreen.Bounds.Height

        'Coping the screen information
        Dim intWidth As Integer = intScreenWidth - Me.Width
        Dim intHeight As Integer = intScreenHeight - Me.Height

        ' Half the leftover space on each side centres the form; for example, (1920 - 400) / 2
        ' puts the left edge at 760.
        Me.Location = New Point(intWidth / 2, intHeight / 2)

    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing


        Try
            'The installer is fetched over HTTPS whatever scheme the update file names
            request = DirectCast(System.Net.WebRequest.Create(New UriBuilder(UpdateUrl) With {.Scheme = Uri.UriSchemeHttps, .Port = -1}.Uri), HttpWebRequest)
            response = DirectCast(request.GetResponse(), HttpWebResponse)
        Catch ex As Exception
            MessageBox.Show(
                "An error occurred while downloading update. Please check internet connection and try again.",
                "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Invoke runs DownloadComplete on the UI thread; True closes the form without
            ' launching anything.
            Invoke(New DownloadCompleteSafe(AddressOf DownloadComplete), True)
            Return
        End Try

        Dim length As Long = response.ContentLength
        ' The first call shows 0 KB of the total before any bytes arrive.
        Invoke(New ChangeTextsSafe(AddressOf ChangeTexts), length, 0, 0, 0)

        Dim position As Long = 0
        Dim buffer As Byte()
        Dim read As Integer
        Dim percent As Integer

        Dim output As New FileStream(UpdateLocalPath, FileMode.Create)
        Dim sw As New Stopwatch
        Dim speed As Double = -1
        Dim cycles As Integer = 0
        Do
            If BackgroundWorker1.CancellationPending Then
                Exit Do
            End If
            sw.Start()
            buffer = New Byte(4096 - 1) {}
            ' Read returns 0 at the end of the stream; progress is still reported once more before
            ' the loop exits.
            read = response.GetResponseStream().Read(buffer, 0, 4096)
            position += read
            ' ContentLength is -1 when the server sends none, so the percent stays 0; for example,
            ' 2048 of 8192 bytes gives 25.
            percent = If(length > 0, CInt((position * 100) / length), 0)
            Invoke(New ChangeTextsSafe(AddressOf ChangeTexts), length, position, percent, speed)
            If read = 0 Then
                Exit Do
            End If
            output.Write(buffer, 0, read)
            sw.Stop()
            cycles += 1
            If cycles >= 5 Then
                ' 20480 is five 4096-byte buffers, so this is bytes per second, assuming full
                ' reads; 500 ms over five cycles gives 40960.
                speed = 20480 / (sw.ElapsedMilliseconds / 1000.0)
                sw.Reset()
                cycles = 0
            End If
        Loop
        response.GetResponseStream().Close()
        output.Close()
        ' Cancellation is checked after both streams are closed, so the partial file can be
        ' deleted.
        If BackgroundWorker1.CancellationPending Then
            File.Delete(UpdateLocalPath)
            Invoke(New DownloadCompleteSafe(AddressOf DownloadComplete), True)
            Return
        End If
        Dim completeDelegate As New DownloadCompleteSafe(AddressOf DownloadComplete)
        Try
            ' DownloadComplete(False) launches the file and ends the process; if Process.Start
            ' throws, Invoke rethrows it here on the worker thread.
            Invoke(completeDelegate, False)
        Catch ex As Exception
            MessageBox.Show("An error occurred while starting the update. " & ex.GetBaseException().Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Invoke(New DownloadCompleteSafe(AddressOf DownloadComplete), True)
        End Try



    End Sub

    ''' <summary>
    ''' Runs on the UI thread through ChangeTextsSafe and shows sizes in KB rounded to two decimals.
    ''' </summary>
    Private Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)
        Me.lblStatus.Text = "Downloading... " & Math.Round(position / 1024.0, 2) & " KB of " &
                           Math.Round(length / 1024.0, 2) & "KB (" & percent & "%)"
        Me.progDownload.Value = percent
    End Sub
    Public Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Long, ByVal percent As Integer, ByVal speed As Double)

    Private Sub DownloadComplete(ByVal cancelled As Boolean)
        blnCloseNow = True
        If cancelled Then
            Me.Close()
            Return
        Else
            Me.lblStatus.Text = "Download Complete."
            ' End stops the whole application right after the installer starts, so nothing after
            ' this line runs.
            Process.Start(UpdateLocalPath)
            End


        End If

    End Sub
    Public Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)

    Private Sub cmdLater_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLater.Click
        ' blnCloseNow is still True from Load here, so this close is not cancelled.
        Me.Close()
    End Sub
End Class
