Imports Microsoft.Win32
Imports System.Net
Imports System.IO
Imports System.Threading
Imports System.Security.Cryptography
Imports System.Web
Imports Chilkat

Public Class frmCommand

    ''' <summary>
    ''' Runs the display form's message loop on a separate STA thread; NewWindow3 ends this thread
    ''' and joins it before a new display window is allowed to open.
    ''' </summary>
    Dim Display01Thread As Thread
    ''' <summary>
    ''' Win32 SetWindowPos, used by LaunchPowerPoint to move and size the viewer's main window over
    ''' the display area.
    ''' </summary>
    Private Declare Function SetWindowPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal hWndInsertAfter As IntPtr, ByVal X As Integer, ByVal Y As Integer, ByVal cx As Integer, ByVal cy As Integer, ByVal uFlags As SetWindowPosFlags) As Boolean
    Private ReadOnly HWND_TOPMOST As IntPtr = New IntPtr(-1)
    ''' <summary>
    ''' A zero hWndInsertAfter puts the window at the top of the Z order without making it topmost.
    ''' </summary>
    Private ReadOnly HWND_TOP As IntPtr = New IntPtr(0)
    'global variables
    Public Delegate Sub DownloadCompleteSafe(ByVal cancelled As Boolean)
    ''' <summary>
    ''' These delegates let the BackgroundWorker threads pass progress and completion to UI-thread
    ''' methods through Me.Invoke.
    ''' </summary>
    Public Delegate Sub ChangeTextsSafe(ByVal length As Long, ByVal position As Long, ByVal percent As Integer, ByVal speed As Double)
    ''' <summary>
    ''' Sum of the listed sizes of the files not yet present locally; SyncLibrary uses it to set the
    ''' progress bar maximum.
    ''' </summary>
    Private longTotalDownloadSize As Long
    ''' <summary>
    ''' Set by timSyncAgain_Tick for the file at the head of the queue and read by
    ''' BackgroundWorker1_DoWork; this is the temporary "part_" path.
    ''' </summary>
    Private strSyncFilePath As String
    Private strSyncFileURL As String
    ''' <summary>
    ''' Bytes of the files already finished in this sync run, so the progress bar covers the whole
    ''' queue rather than one file.
    ''' </summary>
    Private longSyncDownloaded As Long
    ''' <summary>
    ''' The four lists are parallel: index i describes the same file in each. Every removal below
    ''' takes the same index from all four so they stay aligned.
    ''' </summary>
    Private FilePaths As New ArrayList
    Private FileNames As New ArrayList
    Private FileSizes As New ArrayList
    Private FileMd5s As New ArrayList
    ''' <summary>
    ''' Counts timFocus ticks, so the form is re-activated a fixed number of times after a display
    ''' window opens.
    ''' </summary>
    Dim intTimFocusLoop As Integer

    Private Sub delSetText(ByVal TheText As String)
        WebBrowser1.Navigate2(TheText)
    End Sub

    ''' <summary>
    ''' Picks a launch descriptor, downloads it, and copies its values into shared globals before
    ''' the first navigation. A failed download or parse ends the process with End, so nothing later
    ''' runs with unset globals.
    ''' </summary>
    Private Sub frmCommand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strLaunch As String = "http://cdn.launchhost.example/launch/stable.xml"

        ' Any "-dev" argument switches to the alternate descriptor; repeats have no further
        ' effect.
        For Each strArg As String In My.Application.CommandLineArgs
            If strArg = "-dev" Then
                strLaunch = "http://cdn.launchhost.example/launch/dev.xml"
            End If
        Next

        Try
            Dim myclient As New System.Net.WebClient
            strLaunch = myclient.DownloadString(strLaunch)
        Catch ex As Exception
            MsgBox("Cannot connect to ZenmeNo Live servers, please verify internet connection.", MsgBoxStyle.Critical, "ZenmeNo Live")
            End
        End Try

        Try
            Dim objXMLdoc As New Xml.XmlDocument
            ' With no resolver, LoadXml does not fetch external DTDs or entities named in the
            ' downloaded text.
            objXMLdoc.XmlResolver = Nothing
            objXMLdoc.LoadXml(strLaunch)
            ' Each value is the first element with that tag. A missing tag makes Item(0) Nothing,
            ' and a non-numeric UploadMaxFileSize makes CInt throw; both reach the Catch below.
            WELiveTitle = objXMLdoc.GetElementsByTagName("title").Item(0).InnerText
            WELiveVersion = objXMLdoc.GetElementsByTagName("version").Item(0).InnerText
            WELiveUrl = objXMLdoc.GetElementsByTagName("url").Item(0).InnerText
            WELiveServer = objXMLdoc.GetElementsByTagName("server").Item(0).InnerText
            WELiveUploadServer = objXMLdoc.GetElementsByTagName("UploadServer").Item(0).InnerText
            WELiveUploadMaxFileSize = CInt(objXMLdoc.GetElementsByTagName("UploadMaxFileSize").Item(0).InnerText)
        Catch ex As Exception
            ' The splash is hidden first so the error box is not covered by it.
            frmSplash.Hide()
            MsgBox("Cannot read data from ZenmeNo Live servers.", MsgBoxStyle.Critical, "ZenmeNo Live")
            End
        End Try

        ' The MAC address becomes the uid query value here and later the upload session value in
        ' BackgroundUsr_DoWork.
        LocalMACAddress = GetMACAddress()
        ' Client version and local media path are URL-encoded before being appended to the query.
        WebBrowser1.Navigate(WELiveUrl & "?os=win&uid=" & LocalMACAddress & "&client=" & HttpUtility.UrlEncode(My.Application.Info.Version.ToString) & "&LocalMedia=" & HttpUtility.UrlEncode(SyncLocalPath))
    End Sub

    ''' <summary>
    ''' Turns the live preview on only when the refresh rate is above zero, the page is command.php,
    ''' there is more than one screen, and the display state is on. In both branches the page is
    ''' told through script how much height to reserve, and its onresize is run.
    ''' </summary>
    Public Sub EnableDisablePreview()
        ' If the document is not loaded yet, execScript fails. Resume Next lets the timer and
        ' picture box settings still take effect.
        On Error Resume Next
        If My.Settings.PreviewLiveRefreshRate > 0 And WebBrowser1.LocationURL.Contains("command.php") = True And Screen.AllScreens.Length > 1 And frmDisplay01State = True Then
            ' Keeps the display's aspect ratio: a 1920x1080 display with a 320-pixel-wide box
            ' gives a height of 180.
            PicPreview.Height = CInt((Display1Height / Display1Width) * PicPreview.Width)
            ' Anchors the box 50 pixels above the form's bottom edge; frmCommand_Resize repeats
            ' this.
            PicPreview.Top = Me.Height - (PicPreview.Height + 50)
            ' Converts frames per second to milliseconds: a rate of 4 gives 250.
            timPreview.Interval = CInt(1000 / My.Settings.PreviewLiveRefreshRate)
            timPreview.Enabled = True
            PicPreview.Visible = True
            WebBrowser1.Document.parentWindow.execScript("PreviewHeight=" & (PicPreview.Height + 20) & "; window.onresize();", "JScript")
        Else
            timPreview.Enabled = False
            PicPreview.Visible = False
            PicPreview.Image = Nothing
            WebBrowser1.Document.parentWindow.execScript("PreviewHeight=0; window.onresize();", "JScript")
        End If
    End Sub


    ''' <summary>
    ''' Opens the page's new window in the display form: LaunchDisplay01 runs on its own thread and
    ''' hands that form's browser back through ppDisp.
    ''' </summary>
    Private Sub WebBrowser1_NewWindow2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow2Event) Handles WebBrowser1.NewWindow2
        ' Starting the count at 0 makes timFocus activate this form on three ticks before it
        ' disables itself.
        intTimFocusLoop = 0
        timFocus.Enabled = True
        Display01Thread = New Thread(New ParameterizedThreadStart(AddressOf LaunchDisplay01))
        ' The display form hosts an ActiveX browser, which needs a single-threaded apartment.
        Display01Thread.SetApartmentState(ApartmentState.STA)
        Display01Thread.Start(e)
        ' Display1Width and Display1Height, read on the next line, are written by LaunchDisplay01
        ' on the new thread; the 750 ms pause comes before they are read.
        Threading.Thread.Sleep(750)
        ' The capture buffer gets the display's size; BackgroundPreview_DoWork draws into it.
        preview_bmp = New Bitmap(Display1Width, Display1Height)
        EnableDisablePreview()
    End Sub

    ''' <summary>
    ''' Runs on the display thread. ppDisp is set late-bound on the event object so the new window
    ''' loads in frmDisplay01's browser. Geometry comes from the non-primary monitor, or with a
    ''' single monitor from the preview settings.
    ''' </summary>
    Public Sub LaunchDisplay01(ByVal e As Object)
        e.ppDisp = frmDisplay01.WebBrowser1.Application

        ' With several secondary monitors, the last one in AllScreens wins.
        For Each Monitor As Screen In Screen.AllScreens
            If Monitor.Primary = False Then
                Display1Top = Monitor.Bounds.Top
                Display1Left = Monitor.Bounds.Left
                Display1Width = Monitor.Bounds.Width
                Display1Height = Monitor.Bounds.Height
                DisplayZoom = 100
            End If
        Next

        ' With one screen, a fixed-size preview window is used: "full" gives 4:3 and anything else
        ' 16:9, scaled by PreviewScale percent. At 50 percent, "full" gives 512x384.
        If (Screen.AllScreens.Length = 1) Then
            frmDisplay01.FormBorderStyle = FormBorderStyle.FixedSingle
            frmDisplay01.MaximizeBox = False
            frmDisplay01.Text = "ZenmeNo Live | Preview"
            If My.Settings.PreviewFormat = "full" Then
                Display1Width = CInt(1024 * (My.Settings.PreviewScale / 100))
                Display1Height = CInt(768 * (My.Settings.PreviewScale / 100))
            Else
                Display1Width = CInt(1280 * (My.Settings.PreviewScale / 100))
                Display1Height = CInt(720 * (My.Settings.PreviewScale / 100))
            End If
            ' Right-aligned on the primary screen, for example 1920 - 512 = 1408. The top uses the
            ' working-area height, so the window sits above the taskbar.
            Display1Left = Screen.PrimaryScreen.Bounds.Width - Display1Width
            Display1Top = Screen.PrimaryScreen.WorkingArea.Height - Display1Height
            frmDisplay01.ShowInTaskbar = True
            DisplayZoom = My.Settings.PreviewScale
        End If

        ' Manual start position makes the Left and Top set below take effect.
        frmDisplay01.StartPosition = FormStartPosition.Manual
        frmDisplay01.Width = Display1Width
        frmDisplay01.Height = Display1Height
        frmDisplay01.Left = Display1Left
        frmDisplay01.Top = Display1Top

        frmDisplay01.WebBrowser1.Visible = False


        Try
            ' Application.Run blocks this thread until its loop exits, through ExitThread from
            ' NewWindow3 or the form closing. Finally then disposes the form on the thread that
            ' ran it.
            Application.Run(frmDisplay01)
        Finally
            frmDisplay01.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Minimizing turns the display state off and restoring turns it on, but only while the menu
    ''' item is checked.
    ''' </summary>
    Private Sub frmCommand_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Select Case Me.WindowState
            Case System.Windows.Forms.FormWindowState.Normal
                If ShowDisplayScreenToolStripMenuItem.Checked = True Then
                    frmDisplay01State = True
                End If
            Case System.Windows.Forms.FormWindowState.Maximized
                If ShowDisplayScreenToolStripMenuItem.Checked = True Then
                    frmDisplay01State = True
                End If
            Case System.Windows.Forms.FormWindowState.Minimized
                If ShowDisplayScreenToolStripMenuItem.Checked = True Then
                    frmDisplay01State = False
                End If
        End Select
        PicPreview.Top = Me.Height - (PicPreview.Height + 50)
    End Sub


    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Toggles the display state, mirrors it in the check mark, and re-evaluates the preview from
    ''' the new state.
    ''' </summary>
    Private Sub ShowDisplayScreenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowDisplayScreenToolStripMenuItem.Click
        If frmDisplay01State = True Then
            frmDisplay01State = False
        Else

            frmDisplay01State = True
        End If

        ShowDisplayScreenToolStripMenuItem.Checked = frmDisplay01State
        EnableDisablePreview()
    End Sub

    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        frmSettings.ShowDialog()
    End Sub

    Private Sub CheckForUpdatesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckForUpdatesToolStripMenuItem.Click
        UpdatesSilent = False
        frmUpdates.Show()
    End Sub

    ''' <summary>
    ''' Dispatches on a marker in the requested URL; the first Contains match wins. Every branch
    ''' except "win=display" sets e.cancel, so no browser window opens for them.
    ''' </summary>
    Private Sub WebBrowser1_NewWindow3(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NewWindow3Event) Handles WebBrowser1.NewWindow3

        If e.bstrUrl.Contains("win=display") Then
            ' ===================================================
            If Display01Thread IsNot Nothing AndAlso Display01Thread.IsAlive Then
                ' The old display thread ends its own message loop, which disposes its window. An abort
                ' that lands inside a drawing object's Dispose makes Mono free that object twice later.
                For Each display As frmDisplay01 In Application.OpenForms.OfType(Of frmDisplay01)().ToArray()
                    ' ExitThread must run on each display form's own thread, hence BeginInvoke.
                    ' ToArray snapshots OpenForms because forms leave it as they close, and Join
                    ' waits until the old thread's Finally has run.
                    display.BeginInvoke(New MethodInvoker(AddressOf Application.ExitThread))
                Next
                Display01Thread.Join()
            End If
        ElseIf e.bstrUrl.Contains("win=mspp") Then
            ' ===================================================
            ' start ms powerpoint viewer 
            e.cancel = True
            ' Cuts a fixed 9-character tail from the URL. Only the name after the last "/" is
            ' used, joined to SyncLocalPath, so the file must already be in the synced library.
            Dim strMsPpUrl As String = e.bstrUrl.Substring(0, e.bstrUrl.Length - 9)

            LaunchPowerPoint(SyncLocalPath & Me.GetFileNameFromPath(strMsPpUrl), False)

        ElseIf e.bstrUrl.Contains("win=libsyncauto") Then
            ' ===================================================
            ' sync local library automatically
            e.cancel = True
            ' Both sync markers cut the same 12-character tail. Auto mode suppresses SyncLibrary's
            ' message boxes.
            Me.SyncLibrary(e.bstrUrl.Substring(0, e.bstrUrl.Length - 12), True)

        ElseIf e.bstrUrl.Contains("win=libsyncmanual") Then
            ' ===================================================
            ' sync local library
            e.cancel = True
            Me.SyncLibrary(e.bstrUrl.Substring(0, e.bstrUrl.Length - 12), False)

        ElseIf e.bstrUrl.Contains("win=medialib") Then
            ' ===================================================
            ' show local media
            e.cancel = True
            frmLibrary.Show()

        ElseIf e.bstrUrl.Contains("win=portal") Then
            ' ===================================================
            ' play in portal
            e.cancel = True
            frmPortal.Show()

        ElseIf e.bstrUrl.Contains("win=previewoff") Then
            ' ===================================================
            ' preview off
            e.cancel = True
            PicPreview.Visible = False
            timPreview.Enabled = False

        ElseIf e.bstrUrl.Contains("win=previewon") Then
            ' ===================================================
            ' preview on
            e.cancel = True
            ' Same four conditions as EnableDisablePreview, but this only shows the box and starts
            ' the timer; it does not resize or tell the page.
            If My.Settings.PreviewLiveRefreshRate > 0 And WebBrowser1.LocationURL.Contains("command.php") = True And Screen.AllScreens.Length > 1 And frmDisplay01State = True Then
                PicPreview.Visible = True
                timPreview.Enabled = True
            End If

        ElseIf e.bstrUrl.Contains("win=dbimport") Then
            ' ===================================================
            ' database import
            e.cancel = True
            frmDBConvert.ShowDialog()

        Else
            ' ===================================================
            ' external links
            e.cancel = True
            ' Only absolute http, https and mailto URLs are passed to the shell. Any other scheme
            ' or relative URL is dropped, because e.cancel is already set.
            Dim uriExternal As Uri = Nothing
            If Uri.TryCreate(e.bstrUrl, UriKind.Absolute, uriExternal) AndAlso (uriExternal.Scheme = Uri.UriSchemeHttp OrElse uriExternal.Scheme = Uri.UriSchemeHttps OrElse uriExternal.Scheme = Uri.UriSchemeMailto) Then
                System.Diagnostics.Process.Start(e.bstrUrl)
            End If

        End If

    End Sub

#Region "frmLibrary"

    ' sync thread
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' Downloads strSyncFileURL into strSyncFilePath in 4096-byte chunks, reporting each chunk
        ' to the UI. It then calls DownloadComplete with True on failure or cancellation and False
        ' on success.
        Dim req As HttpWebRequest
        Dim res As HttpWebResponse

        Try
            req = WebRequest.Create(strSyncFileURL)
            res = req.GetResponse()
        Catch ex As Exception
            ' A connection failure is reported, then DownloadComplete(True) clears the whole
            ' queue, so one unreachable file stops the remaining sync.
            MessageBox.Show("An error occurred while syncing your media library.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Dim del_DownloadComplete As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(del_DownloadComplete, New Object() {True})
            Return
        End Try


        ' ContentLength is -1 when the server sends none; the percent below then stays 0.
        Dim length As Long = res.ContentLength
        Dim delChangeTexts As New ChangeTextsSafe(AddressOf ChangeTexts)
        Me.Invoke(delChangeTexts, New Object() {length, 0, 0, 0})

        ' FileMode.Create truncates any part file left from an earlier attempt.
        Dim fs As New FileStream(strSyncFilePath, FileMode.Create)
        Dim sw As New Stopwatch()
        Dim downloadSize As Long
        Dim speedInBytes As Double = -1
        Dim cycles As Integer = 0

        While True

            ' Cancellation is checked once per chunk, before each read.
            If Me.BackgroundWorker1.CancellationPending Then Exit While

            sw.Start()
            Dim buffer(4095) As Byte
            ' Read can return fewer than 4096 bytes, so only bytesRead are counted and written; a
            ' return of 0 marks the end of the stream.
            Dim bytesRead As Integer = res.GetResponseStream().Read(buffer, 0, 4096)
            downloadSize += bytesRead
            ' For example, 40960 of 163840 bytes gives 25.
            Dim percent As Integer = If(length > 0, CInt((downloadSize * 100 / length)), 0)
            ' Invoke waits for the UI thread, so every chunk's progress is shown before the next
            ' read.
            Me.Invoke(delChangeTexts, New Object() {length, downloadSize, percent, speedInBytes})

            If (bytesRead = 0) Then
                ' Download complete
                Exit While
            End If

            fs.Write(buffer, 0, bytesRead)

            sw.Stop()
            cycles += 1
            ' Every five chunks the speed is estimated, assuming full 4096-byte chunks. If those
            ' five take 250 ms of timed work, the speed is 20480 / 0.25 = 81920 bytes per second;
            ' until then it stays -1.
            If cycles >= 5 Then
                speedInBytes = 4096 * 5 / (sw.ElapsedMilliseconds / 1000)
                sw.Reset()
                cycles = 0
            End If
        End While

        res.GetResponseStream().Close()
        fs.Close()


        If Me.BackgroundWorker1.CancellationPending Then
            ' A cancelled download deletes its part file, so no partial file remains under either
            ' name.
            System.IO.File.Delete(strSyncFilePath)
            Dim del_DownloadComplete As New DownloadCompleteSafe(AddressOf DownloadComplete)
            Me.Invoke(del_DownloadComplete, New Object() {True})
            Return
        End If


        Dim delDownloadComplete As New DownloadCompleteSafe(AddressOf DownloadComplete)
        ' Any exception from this Invoke, such as when the form's handle no longer exists, is
        ' ignored.
        Try
            Me.Invoke(delDownloadComplete, New Object() {False})
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Only the progress bar is updated: finished-file bytes plus the current position. SyncLibrary
    ''' sets its maximum to the total plus one.
    ''' </summary>
    Private Sub ChangeTexts(ByVal length As Long, ByVal position As Integer, ByVal percent As Integer, ByVal speed As Double)

        progressSync.Value = longSyncDownloaded + position

    End Sub

#End Region

    ''' <summary>
    ''' Finds the presentation program through the registry: the ProgID's CLSID, then that class's
    ''' LocalServer32 command. If the registry lookup fails, it falls back to two fixed viewer
    ''' paths, then replaces any earlier viewer with a slideshow of fileName.
    ''' </summary>
    Public Sub LaunchPowerPoint(ByVal fileName As String, ByVal preview As Boolean)

        ' This makes PPview raise Exited when the viewer process ends.
        PPview.EnableRaisingEvents = True

        PPview.StartInfo.WindowStyle = ProcessWindowStyle.Normal
        PPview.StartInfo.CreateNoWindow = True

        Dim strPptPath As String
        Try
            Dim regKey As RegistryKey
            Dim strClsid As String
            regKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Classes\PowerPoint.Application\CLSID", False)
            strClsid = regKey.GetValue("")
            regKey = Registry.LocalMachine.OpenSubKey("Software\Classes\CLSID\" & strClsid & "\LocalServer32", False)
            strPptPath = regKey.GetValue("")

            ' The LocalServer32 value is a quoted path followed by " /AUTOMATION"; removing both
            ' leaves a bare executable path.
            strPptPath = strPptPath.Replace(Chr(34), "")
            strPptPath = strPptPath.Replace(" /AUTOMATION", "")
        Catch
            ' A missing registry key returns Nothing and throws on use, landing here. If neither
            ' fallback exists, the method returns before any running viewer is killed.
            If System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Microsoft Office\Office14\PPTVIEW.EXE") = True Then
                strPptPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Microsoft Office\Office14\PPTVIEW.EXE"
            ElseIf System.IO.File.Exists(System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Microsoft Office\Office12\PPTVIEW.EXE") = True Then
                strPptPath = System.Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles) & "\Microsoft Office\Office12\PPTVIEW.EXE"
            Else
                MsgBox("PowerPoint or PowerPoint Viewer not found on system.", MsgBoxStyle.OkOnly, "ZenmeNo Live")
                Exit Sub
            End If
        End Try

        Try
            ' Kill throws if PPview was never started or has already exited; that is ignored. This
            ' keeps at most one viewer from this form.
            PPview.Kill()
        Catch
        End Try

        blnShowingPowerPoint = True

        If System.IO.File.Exists(fileName) = False Then
            MsgBox("Unable to locate PowerPoint presentation.  Please make sure media library is synced.", MsgBoxStyle.ApplicationModal + MsgBoxStyle.Exclamation, "ZenmeNo Live")
            Exit Sub
        End If

        PPview.StartInfo.FileName = strPptPath
        ' Quoting the file name keeps paths with spaces as one argument.
        PPview.StartInfo.Arguments = "/s " & Chr(34) & fileName & Chr(34) & " /F"

        ' UseShellExecute False starts the executable directly with these arguments, and lets
        ' CreateNoWindow apply.
        PPview.StartInfo.UseShellExecute = False

        PPview.Start()
        ' WaitForInputIdle blocks until the viewer's message loop is idle, so MainWindowHandle is
        ' available for SetWindowPos.
        PPview.WaitForInputIdle()

        If preview = False Then

            ' The window covers the display area computed in LaunchDisplay01. The modal control
            ' form then blocks this handler until it closes.
            SetWindowPos(PPview.MainWindowHandle, HWND_TOP, Display1Left, Display1Top, Display1Width, Display1Height, SetWindowPosFlags.ShowWindow)

            frmPPControls.ShowDialog()
        Else
            SetWindowPos(PPview.MainWindowHandle, HWND_TOP, 0, 0, 800, 600, SetWindowPosFlags.ShowWindow)
        End If

    End Sub


    ''' <summary>
    ''' Returns the text after the last "/": ".../media/a.ppt" gives "a.ppt". With no slash,
    ''' LastIndexOf gives -1, so the whole string is returned. A Nothing path throws and yields "".
    ''' </summary>
    Public Function GetFileNameFromPath(ByVal path As String) As String

        Try
            GetFileNameFromPath = path.Substring(path.LastIndexOf("/") + 1)
        Catch ex As Exception
            GetFileNameFromPath = ""
        End Try
    End Function


    ''' <summary>
    ''' Reads the remote file list, appends each file's path, name, size and md5 to the parallel
    ''' lists, and drops files already present locally. If any files remain, it only enables
    ''' timSyncAgain; the downloads start on its tick.
    ''' </summary>
    Public Sub SyncLibrary(ByVal strLibraryURL As String, ByVal blnAutoSync As Boolean)


        ' Refilling the lists while the worker drains them would misalign the queue, so a busy
        ' worker means the request is ignored.
        If BackgroundWorker1.IsBusy Then
            Exit Sub
        End If

        ' A manual request with sync off offers the settings form; an automatic one returns
        ' silently.
        If My.Settings.SyncSetting = "off" And blnAutoSync = False Then
            Dim menuMsg As System.Windows.Forms.DialogResult

            menuMsg = MessageBox.Show("Local media sync is disabled in your settings.  Would you like to open the client settings?", "ZenmeNo Live", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)
            If menuMsg = Windows.Forms.DialogResult.Yes Then
                frmSettings.Show()
            End If
            Exit Sub
        ElseIf My.Settings.SyncSetting = "off" Then
            Exit Sub
        End If

        ' With no local library folder there is nowhere to save files, so the request is ignored.
        If SyncLocalPath = "" Then

            Exit Sub
        End If

        Dim i As Integer

        Try

            Dim myclient As New System.Net.WebClient
            Dim strRemoteMedia As String = myclient.DownloadString(strLibraryURL)
            Dim objXMLdoc As New Xml.XmlDocument
            Dim objChildNodes As Xml.XmlNodeList
            Dim objFileNodes As Xml.XmlNodeList

            objXMLdoc.XmlResolver = Nothing
            objXMLdoc.LoadXml(strRemoteMedia)
            objFileNodes = objXMLdoc.GetElementsByTagName("file")


            ' filelist
            For Each objParentNode In objFileNodes

                objChildNodes = objParentNode.ChildNodes

                For Each objChildNode As Xml.XmlNode In objChildNodes

                    If objChildNode.Name = "path" Then
                        FilePaths.Add(objChildNode.InnerText)
                    ElseIf objChildNode.Name = "name" Then
                        FileNames.Add(objChildNode.InnerText)
                    ElseIf objChildNode.Name = "size" Then
                        FileSizes.Add(objChildNode.InnerText)
                    ElseIf objChildNode.Name = "md5" Then
                        FileMd5s.Add(objChildNode.InnerText)
                    End If

                Next

            Next

        Catch ex As Exception
            ' Automatic syncs fail silently; only manual ones show an error.
            If blnAutoSync = False Then
                MsgBox("Error Syncing Library.", MsgBoxStyle.OkOnly, "ZenmeNo Live")
            End If

            Exit Sub
        End Try


        longTotalDownloadSize = 0

        ' clean up files

        For i = 0 To FileNames.Count - 1
            ' A file counts as present if SyncLocalPath plus the name from its URL exists. When an
            ' entry is removed, i steps back so the shifted next entry is checked. The Exit For
            ' stops at the shrinking last index: with three files where the second exists, the
            ' loop checks indexes 0, 1 and then 1 again.
            If System.IO.File.Exists(SyncLocalPath & GetFileNameFromPath(FilePaths(i).ToString)) = True Then
                ' file already exists

                FilePaths.RemoveAt(i)
                FileNames.RemoveAt(i)
                FileSizes.RemoveAt(i)
                FileMd5s.RemoveAt(i)
                i = i - 1

            Else
                ' Sizes are stored as strings, and the late-bound addition converts them: "2048"
                ' adds 2048.
                longTotalDownloadSize = longTotalDownloadSize + FileSizes(i)

            End If
            If i = FileNames.Count - 1 Then
                Exit For
            End If
        Next


        If FileNames.Count > 0 Then
            ' The +1 keeps the maximum above zero even when every listed size is 0.
            progressSync.Maximum = longTotalDownloadSize + 1
            longSyncDownloaded = 0
            timSyncAgain.Enabled = True
        Else
            If blnAutoSync = False Then
                MsgBox("All media files synced.", MsgBoxStyle.OkOnly, "ZenmeNo Live")
            End If
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Hashes a file's contents with MD5 and returns 32 uppercase hex characters. The read uses
    ''' FileShare.Read, so other readers may keep the file open. No return type is declared, so
    ''' callers get Object.
    ''' </summary>
    Public Function GetMD5(ByVal filePath As String)
        Dim hash As Byte()
        Dim md5 As New MD5CryptoServiceProvider
        Dim fs As New FileStream(filePath, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)

        md5.ComputeHash(fs)
        fs.Close()


        hash = md5.Hash
        Dim sb As New System.Text.StringBuilder

        For Each b As Byte In hash
            ' Two digits per byte, zero-padded: 10 becomes "0A".
            sb.Append(String.Format("{0:X2}", b))
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Runs on the UI thread. A cancellation hides the sync panel and empties all four lists. A
    ''' success renames the finished part file, removes the head entry and schedules the next file.
    ''' </summary>
    Private Sub DownloadComplete(ByVal cancelled As Boolean)
        If cancelled Then
            progressSync.Visible = False
            lblSyncProgress.Visible = False
            lblSyncFileName.Visible = False
            PanelSync.Visible = False
            FilePaths.Clear()
            FileNames.Clear()
            FileSizes.Clear()
            FileMd5s.Clear()
            Exit Sub
        Else

            ' Renaming only after a full download means a file exists under its final name only
            ' when complete, which is what SyncLibrary's existence check skips.
            FileSystem.Rename(SyncLocalPath & "part_" & GetFileNameFromPath(FilePaths(0).ToString), SyncLocalPath & GetFileNameFromPath(FilePaths(0).ToString))
        End If

        ' Keeps the bytes done so far, so the next file's positions are added on top of them.
        longSyncDownloaded = progressSync.Value
        FilePaths.RemoveAt(0)
        FileNames.RemoveAt(0)
        FileSizes.RemoveAt(0)
        FileMd5s.RemoveAt(0)

        If FileNames.Count > 0 Then
            ' This method runs through Invoke while DoWork is still executing, so the worker is
            ' busy. The next download is started from the timer instead of calling RunWorkerAsync
            ' here.
            timSyncAgain.Enabled = True
        Else
            progressSync.Visible = False
            lblSyncProgress.Visible = False
            lblSyncFileName.Visible = False
            PanelSync.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' A one-shot tick that shows the panel, points the worker at the head of the queue, starts it
    ''' and disables itself.
    ''' </summary>
    Private Sub timSyncAgain_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timSyncAgain.Tick
        progressSync.Visible = True
        lblSyncProgress.Visible = True
        lblSyncFileName.Visible = True
        PanelSync.Visible = True

        lblSyncProgress.Text = "Syncing Library... (" & FileNames.Count & " file(s) remaining)"
        lblSyncFileName.Text = "Downloading """ & FileNames(0).ToString & """ (" & FormatFileSize(FileSizes(0)) & ")"
        strSyncFilePath = SyncLocalPath & "part_" & GetFileNameFromPath(FilePaths(0).ToString)
        strSyncFileURL = FilePaths(0)

        BackgroundWorker1.RunWorkerAsync()
        timSyncAgain.Enabled = False

    End Sub

#Region "frmDBConvert"

    Private Sub ZenmeNo2DatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZenmeNo2DatabaseToolStripMenuItem.Click
        frmDBConvert.ShowDialog()
    End Sub

#End Region

#Region "frmUploadUsr"

    ''' <summary>
    ''' command.php enables the import menus. login.php disables them, re-evaluates the preview
    ''' (which then turns off), cancels running downloads and uploads, and closes the library and
    ''' import forms.
    ''' </summary>
    Private Sub WebBrowser1_NavigateComplete2(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_NavigateComplete2Event) Handles WebBrowser1.NavigateComplete2

        If (e.uRL.ToString.Contains("command.php")) Then
            ZenmeNo2DatabaseToolStripMenuItem.Enabled = True
            CCLISongSelectSongToolStripMenuItem.Enabled = True
        ElseIf (e.uRL.ToString.Contains("login.php")) Then
            ZenmeNo2DatabaseToolStripMenuItem.Enabled = False
            CCLISongSelectSongToolStripMenuItem.Enabled = False
            EnableDisablePreview()
            If BackgroundWorker1.IsBusy Then
                BackgroundWorker1.CancelAsync()
            End If
            If frmLibrary.BackgroundUpload.IsBusy Then
                frmLibrary.BackgroundUpload.CancelAsync()
            End If
            frmLibrary.Close()
            frmDBConvert.Close()
        End If


    End Sub

#End Region

    ''' <summary>
    ''' Activates this form on each tick; the tick that sees a count of 2 disables the timer, so
    ''' there are three activations per reset.
    ''' </summary>
    Private Sub timFocus_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timFocus.Tick
        Me.Activate()
        If intTimFocusLoop = 2 Then
            timFocus.Enabled = False
        End If
        intTimFocusLoop = intTimFocusLoop + 1
    End Sub

#Region "frmDisplay01"

    ''' <summary>
    ''' Saves the window geometry, then asks for confirmation unless restarting or on the login
    ''' page. End terminates the process right after killing the viewer; when restarting, the close
    ''' proceeds without End.
    ''' </summary>
    Private Sub frmCommand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' save program settings
        My.Settings.CommandLeft = Me.Left
        My.Settings.CommandTop = Me.Top
        My.Settings.CommandState = Me.WindowState
        My.Settings.CommandWidth = Me.Width
        My.Settings.CommandHeight = Me.Height
        My.Settings.Save()


        If blnRestarting = False And WebBrowser1.LocationURL.Contains("login.php") = False Then
            Dim menuMsg As System.Windows.Forms.DialogResult

            menuMsg = MessageBox.Show("Are you sure you want to exit ZenmeNo?", "ZenmeNo Live", MessageBoxButtons.YesNo, MessageBoxIcon.None, MessageBoxDefaultButton.Button1)

            If menuMsg = System.Windows.Forms.DialogResult.Yes Then
                Try : PPview.Kill() : Catch : End Try
                End
            Else
                e.Cancel = True
            End If
        Else
            Try : PPview.Kill() : Catch : End Try
            If blnRestarting = False Then
                End
            End If
        End If
    End Sub

#End Region

#Region "preview"

    ''' <summary>
    ''' A capture starts only if the previous one has finished, so slow captures skip ticks rather
    ''' than queueing.
    ''' </summary>
    Private Sub timPreview_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timPreview.Tick
        If Not BackgroundPreview.IsBusy And frmDisplay01State = True Then
            BackgroundPreview.RunWorkerAsync()
        End If
    End Sub

    Delegate Sub PreviewPicSafe()
    ''' <summary>
    ''' Declared without a type, so it is an Object and its members are late-bound. NewWindow2
    ''' creates it at the display's size.
    ''' </summary>
    Public preview_bmp
    Public Sub UpdatePreview()
        'The picture box paints a copy, so the worker's next drawing into preview_bmp never meets its painting
        Dim shown As Image = Me.PicPreview.Image
        Me.PicPreview.Image = preview_bmp.Clone()
        If shown IsNot Nothing Then shown.Dispose()
    End Sub

    Private Sub BackgroundPreview_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundPreview.DoWork
        ' Copies the display area's screen pixels into the bitmap's origin. Invoke blocks until
        ' the UI thread has cloned the bitmap, and IsBusy stays True until then, so the next
        ' capture cannot overwrite it first.
        Dim g As Graphics = Graphics.FromImage(preview_bmp)
        g.CopyFromScreen(Display1Left, Display1Top, 0, 0, New Size(Display1Width, Display1Height))
        g.Dispose()
        Dim del_preview As New PreviewPicSafe(AddressOf UpdatePreview)
        Me.Invoke(del_preview)
    End Sub

#End Region

#Region "cclisongselect"

    ''' <summary>
    ''' The path currently being uploaded, and the queue of paths still to upload.
    ''' </summary>
    Dim strLocalUsrPath As String
    Dim UsrPaths As New ArrayList

    Delegate Sub del_UsrUploadComplete(ByVal cancelled As Boolean, ByVal text As String)

    ''' <summary>
    ''' Runs on the UI thread with the text to show. Cancellation empties the queue; any other
    ''' outcome, errors included, removes the head and moves on to the next file.
    ''' </summary>
    Private Sub UsrUploadComplete(ByVal cancelled As Boolean, ByVal text As String)
        Me.lblSyncFileName.Text = text

        If cancelled = True Then
            UsrPaths.Clear()
        Else
            UsrPaths.RemoveAt(0)
        End If

        If UsrPaths.Count > 0 Then
            timUsrUploadAgain.Enabled = True
        Else
            MsgBox("Import Complete.", MsgBoxStyle.OkOnly, "ZenmeNo Live")
        End If

    End Sub

    Private Sub BackgroundUsr_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundUsr.DoWork
        ' Uploads one file as the form field "file" to the upload server, with the MAC address as
        ' the session value. BeginUpload runs in the background, and the loop polls it every 100
        ' ms until it ends or cancellation is requested.
        Dim _Upload As New Chilkat.Upload

        _Upload.AddFileReference("file", strLocalUsrPath)

        _Upload.Hostname = WELiveUploadServer
        _Upload.Path = "/client_usr.php?session=" & LocalMACAddress

        Dim success As Boolean
        success = _Upload.BeginUpload()

        ' When the upload cannot start, the error text is shown, and the file is dropped from the
        ' queue as if finished (cancelled is False).
        If success <> True Then
            MessageBox.Show(_Upload.LastErrorText, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Invoke(New del_UsrUploadComplete(AddressOf UsrUploadComplete), New Object() {False, "Upload Error"})
            Exit Sub
        End If

        While _Upload.UploadInProgress = True
            If BackgroundUsr.CancellationPending = True Then
                Exit While
            End If
            _Upload.SleepMs(100)
            System.Windows.Forms.Application.DoEvents()
        End While

        Dim del_Text As del_UsrUploadComplete

        ' Cancellation completes with True, which clears the whole queue.
        If BackgroundUsr.CancellationPending = True Then
            del_Text = New del_UsrUploadComplete(AddressOf UsrUploadComplete)
            Me.Invoke(del_Text, New Object() {True, ""})
            Exit Sub
        End If

        del_Text = New del_UsrUploadComplete(AddressOf UsrUploadComplete)

        If _Upload.UploadSuccess Then
            ' The server's UTF-8 reply is compared with "201"; any other reply is shown to the
            ' user, and the file still leaves the queue.
            If System.Text.Encoding.UTF8.GetString(_Upload.ResponseBody) <> "201" Then
                MsgBox(System.Text.Encoding.UTF8.GetString(_Upload.ResponseBody), MsgBoxStyle.Critical, "ZenmeNo Live")
            End If
            Me.Invoke(del_Text, New Object() {False, ""})

        Else
            MsgBox("Unable to connect to import server.", MsgBoxStyle.Critical, "ZenmeNo Live")
            Me.Invoke(del_Text, New Object() {False, "Upload Error"})
        End If

    End Sub

    ''' <summary>
    ''' Queues each chosen .usr file of at most 21000 bytes. The timer is started only when the
    ''' uploader is idle; otherwise UsrUploadComplete reschedules, since the queue is not empty.
    ''' </summary>
    Private Sub CCLISongSelectSongToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles CCLISongSelectSongToolStripMenuItem.Click

        OpenFileDialog1.Filter = "SongSelect File (*.usr)|*.usr"
        OpenFileDialog1.Multiselect = True
        OpenFileDialog1.Title = "SongSelect Import"

        If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then

            For Each file As String In OpenFileDialog1.FileNames

                If My.Computer.FileSystem.GetFileInfo(file).Length <= 21000 Then
                    UsrPaths.Add(file)
                    If Not BackgroundUsr.IsBusy Then
                        timUsrUploadAgain.Enabled = True
                    End If
                Else
                    MsgBox("""" & Path.GetFileName(file) & """ is too large, max file size is " & FormatFileSize(21000) & ".", MsgBoxStyle.Exclamation, "ZenmeNo Live")
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' A one-shot tick: the head path is copied into the field before starting. Starting from the
    ''' timer rather than from UsrUploadComplete keeps RunWorkerAsync away from a worker that is
    ''' still busy.
    ''' </summary>
    Private Sub timUsrUploadAgain_Tick(sender As System.Object, e As System.EventArgs) Handles timUsrUploadAgain.Tick
        strLocalUsrPath = UsrPaths(0)

        BackgroundUsr.RunWorkerAsync()

        timUsrUploadAgain.Enabled = False
    End Sub


#End Region

    Private Sub WebBrowser1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.Enter
    End Sub
End Class
