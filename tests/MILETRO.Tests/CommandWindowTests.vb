Imports System.IO
Imports System.Net
Imports Microsoft.Win32
Imports MILETRO

' Start, Connect, Client Settings, Updates, About and Exit, through the program's own forms.
Public Class CommandWindowTests

    ''' <summary>
    ''' Settings is the shared default settings object, and every test runs on the one UI thread in
    ''' one process, so any value set here stays for the tests that run after it. The saved
    ''' placement is set before the splash is shown, and the test then expects the command window to
    ''' open with exactly these bounds.
    ''' </summary>
    <Fact>
    Public Sub Start_SplashShowsVersionThenGivesCommandWindowItsSavedPlace()
        Run(Sub()
                Settings.CheckforUpdatesatLaunch = False
                Settings.CommandState = FormWindowState.Normal
                Settings.CommandLeft = 120
                Settings.CommandTop = 90
                Settings.CommandWidth = 800
                Settings.CommandHeight = 560
                ' A profile without the browser's navigation sound key, as a fresh one may be.
                Dim sound As String = "AppEvents\Schemes\Apps\Explorer\Navigating\.Current"
                ' Passing False means no error is thrown when the key is already absent, so the
                ' test starts from the same state on every run.
                Registry.CurrentUser.DeleteSubKeyTree(sound, False)
                ' Reading the default instance creates it if there is none or if the last one was
                ' disposed, so this is the splash the program's own code also reaches.
                Dim splash As frmSplash = Forms.frmSplash
                splash.Show()
                Assert.Equal("Version: 1.0.0.0", splash.Version.Text)
                ' WaitFor keeps pumping messages, so the splash's own timers and invokes can run
                ' until it closes itself.
                Assert.True(WaitFor(Function() splash.IsDisposed))
                ' After the splash has gone, the key deleted above exists again and holds its
                ' unnamed default value, so starting up recreates it.
                Assert.Contains("", Registry.CurrentUser.OpenSubKey(sound).GetValueNames())
                ' Controls not marked safe are not run without the user being asked.
                Assert.Equal(1, Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2").GetValue("1201"))
                ' The X server reports earlier moves of the window after these; its last report holds.
                Assert.True(WaitFor(Function() Forms.frmCommand.Bounds = New Rectangle(120, 90, 800, 560)), Forms.frmCommand.Bounds.ToString())
            End Sub)
    End Sub

    <Fact>
    Public Sub Connect_KeepsLaunchFileAndOpensWebAppWithClientDetails()
        Run(Sub()
                Dim opened As String = Nothing
                Dim form As New frmCommand
                ' If(opened, ...) keeps only the first completed URL, so any later navigation on
                ' the same browser leaves the checked value as it is.
                AddHandler form.WebBrowser1.NavigateComplete2, Sub(s, e) opened = If(opened, CStr(e.uRL))
                form.Show()
                Assert.True(WaitFor(Function() opened IsNot Nothing))
                ' This form is a separate instance, not the default one, so it is hidden and
                ' disposed here to leave no extra window for later tests.
                form.Hide()
                form.Dispose()
                ' These values are read after the form is disposed, so connecting must leave them
                ' in the program's module fields.
                Assert.Equal({"Live service", "3.0", "http://live.example/live", "live.example", "upload.live.example"},
                             {WELiveTitle, WELiveVersion, WELiveUrl, WELiveServer, WELiveUploadServer})
                ' 1048576 is 1024 × 1024 bytes, the limit that the media upload test reports as
                ' "max file size is 1024 Kb" for a file one byte larger.
                Assert.Equal(1048576, WELiveUploadMaxFileSize)
                ' The local path is URL-encoded, so a path such as /a/b/ is sent as %2fa%2fb%2f.
                Assert.Equal("http://live.example/live?os=win&uid=" & LocalMACAddress & "&client=1.0.0.0&LocalMedia=" & Web.HttpUtility.UrlEncode(SyncLocalPath), opened)
            End Sub)
    End Sub

    <Fact>
    Public Sub ClientSettings_LoadsEverySettingAndOkSavesThemAskingToRestartOnlyOnSyncModeChange()
        Run(Sub()
                ' Command() shows the connected command window and sets the local sync path first,
                ' so the dialog opens in a running program.
                Command()
                Settings.CheckforUpdatesatLaunch = True
                Settings.HideDisplay01atMin = False
                Settings.SyncSetting = "default"
                Settings.SyncLocation = "/srv/media"
                Settings.PreviewFormat = "full"
                Settings.PreviewScale = 40
                Settings.PreviewLiveRefreshRate = 12
                Dim dialog As frmSettings = Forms.frmSettings
                dialog.Show()
                Assert.True(dialog.chkUpdatesatLaunch.Checked)
                Assert.False(dialog.chkHideDisplayatMin.Checked)
                Assert.True(dialog.radSyncDefault.Checked)
                Assert.False(dialog.txtSyncLocation.Enabled)
                Assert.Equal("/srv/media", dialog.txtSyncLocation.Text)
                ' Format "full" is at index 1, and index 0 is saved as "wide" in the check below.
                Assert.Equal(1, dialog.cboPreviewFormat.SelectedIndex)
                ' Scale 40 is at index 2, and index 4 is saved as 70.
                Assert.Equal(2, dialog.cboPreviewScale.SelectedIndex)
                Assert.Equal("12 fps", dialog.lblPreviewWindowSetto.Text)

                dialog.chkUpdatesatLaunch.Checked = False
                dialog.chkHideDisplayatMin.Checked = True
                dialog.radSyncCustom.Checked = True
                dialog.txtSyncLocation.Text = "/srv/other"
                dialog.cboPreviewFormat.SelectedIndex = 0
                dialog.cboPreviewScale.SelectedIndex = 4
                ' A frame rate of 0 is saved as 0, so the scroll bar's value is stored as it is.
                dialog.scrollPreviewWindowFrameRate.Value = 0
                ' Answering No to the restart question keeps the program running for the rest of
                ' the test.
                Using answers As New Modals(DialogResult.No)
                    dialog.OK_Button.PerformClick()
                    ' Assert.Single fails if the OK click opened any message box besides the
                    ' restart question.
                    Assert.Contains("needs to restart for settings changes to take effect.  Would you like to close ", Assert.Single(answers.Texts))
                End Using
                Assert.Equal({False, True}, {Settings.CheckforUpdatesatLaunch, Settings.HideDisplay01atMin})
                Assert.Equal({"custom", "/srv/other", "wide"}, {Settings.SyncSetting, Settings.SyncLocation, Settings.PreviewFormat})
                Assert.Equal({70, 0}, {Settings.PreviewScale, Settings.PreviewLiveRefreshRate})

                ' Reading the default instance again gives a dialog loaded from the values just
                ' saved, so the sync mode is already custom and only the location changes.
                dialog = Forms.frmSettings
                dialog.Show()
                dialog.txtSyncLocation.Text = "/srv/third"
                Using answers As New Modals(DialogResult.No)
                    dialog.OK_Button.PerformClick()
                    ' With the sync mode unchanged, changing the location alone saves with no
                    ' restart question.
                    Assert.Empty(answers.Texts)
                End Using
                Assert.Equal("/srv/third", Settings.SyncLocation)
                ' Reset because later tests rely on sync being enabled in the shared settings.
                Settings.SyncSetting = "default"
            End Sub)
    End Sub

    <Fact>
    Public Sub Settings_LeftAtTheirDefaultsAreReadBackAfterASave()
        Run(Sub()
                ' A new settings store under Mono, as a new user has: nothing in it was ever assigned.
                Dim store As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
                Dim before As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
                Environment.SetEnvironmentVariable("XDG_DATA_HOME", store)
                Try
                    ' Inside the Try block, so the variable is restored and the folder deleted
                    ' even if an assertion fails.
                    Dim saved As New MILETRO.My.MySettings
                    Assert.Equal("default", saved.SyncSetting)
                    saved.Save()
                    ' A second instance reads back only what Save wrote, so "default" must come
                    ' back even though it was never assigned.
                    Assert.Equal("default", New MILETRO.My.MySettings().SyncSetting)
                Finally
                    Environment.SetEnvironmentVariable("XDG_DATA_HOME", before)
                    Directory.Delete(store, True)
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub Updates_FromHelpMenuSayUpToDateCannotConnectOrShowTheNewVersion()
        Run(Sub()
                Dim window As frmCommand = Command()
                Dim updates As String = Path.Combine(LiveData, "updates")
                ' The folder is emptied so that only the installer names written by this test
                ' decide the result.
                For Each old In Directory.GetFiles(updates)
                    File.Delete(old)
                Next
                File.WriteAllText(Path.Combine(updates, "LiveClientSetup-1.0.0.0.exe"), "")
                Using answers As New Modals()
                    window.CheckForUpdatesToolStripMenuItem.PerformClick()
                    Assert.Contains(" client is up to date.", Assert.Single(answers.Texts))
                End Using

                Dim proxy As IWebProxy = WebRequest.DefaultWebProxy
                ' Port 9 on the loopback address is expected to refuse the connection, so every
                ' update request fails; the Finally block restores the proxy for the later steps.
                WebRequest.DefaultWebProxy = New WebProxy("http://127.0.0.1:9")
                Try
                    Using answers As New Modals()
                        window.CheckForUpdatesToolStripMenuItem.PerformClick()
                        Assert.Equal({"Cannot connect to update server."}, answers.Texts)
                    End Using
                Finally
                    WebRequest.DefaultWebProxy = proxy
                End Try

                File.WriteAllText(Path.Combine(updates, "LiveClientSetup-1.2.0.0.exe"), "")
                window.CheckForUpdatesToolStripMenuItem.PerformClick()
                ' No Modals is active here, so any message box would hold the thread until Run
                ' closes it after 60 seconds and fails the test.
                Dim offer As frmUpdates = Forms.frmUpdates
                Assert.Equal("Live client 1.2.0.0 is available.", offer.lblStatus.Text)
                ' Later closes the offer with nothing downloaded, so a second check is needed
                ' before the download can be tried.
                offer.cmdLater.PerformClick()
                Assert.True(WaitFor(Function() offer.IsDisposed))

                ' An empty installer (its length is 0) downloads; it cannot be started, and the user is told.
                window.CheckForUpdatesToolStripMenuItem.PerformClick()
                offer = Forms.frmUpdates
                Using answers As New Modals()
                    offer.cmdDownloadUpdate.PerformClick()
                    Assert.True(WaitFor(Function() offer.IsDisposed))
                    Assert.Single(answers.Texts)
                End Using
                ' The update file and the installer come over HTTPS only.
                Dim served As String = File.ReadAllText(Path.Combine(LiveData, "..", "server.log"))
                Assert.DoesNotContain("GET http://cdn.updates.example/", served)
                Assert.Contains("GET https://cdn.updates.example/updates/LiveClientSetup-1.2.0.0.exe", served)
            End Sub)
    End Sub

    <Fact>
    Public Sub About_ShowsTheLiveVersionAndServer()
        Run(Sub()
                Command()
                Dim about As frmAbout = Forms.frmAbout
                about.Show()
                Assert.Equal("Live Version: 3.0", about.LabelLiveVersion.Text)
                Assert.Equal("Live Server: live.example", about.LabelLiveServer.Text)
                about.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub Exit_SavesPlacementAndAsksAndNoKeepsTheWindowOpen()
        Run(Sub()
                Dim window As frmCommand = Command()
                window.Bounds = New Rectangle(60, 70, 900, 600)
                Using answers As New Modals(DialogResult.No)
                    window.ExitToolStripMenuItem.PerformClick()
                    Assert.StartsWith("Are you sure you want to exit ", Assert.Single(answers.Texts))
                End Using
                Assert.True(window.Visible)
                Assert.Equal({60, 70, 900, 600}, {Settings.CommandLeft, Settings.CommandTop, Settings.CommandWidth, Settings.CommandHeight})
            End Sub)
    End Sub

End Class
