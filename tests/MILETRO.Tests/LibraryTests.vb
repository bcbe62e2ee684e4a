Imports System.IO
Imports Microsoft.Win32
Imports MILETRO

' Library sync into the local library and PowerPoint shows from it.
Public Class LibraryTests

    <Fact>
    Public Sub ManualSync_DownloadsMissingFilesSkipsThoseThereAndThenSaysAllSynced()
        Run(Sub()
                Dim window As frmCommand = Command()
                ' Sync must be enabled, since the shared settings may still hold a value left by
                ' another test.
                Settings.SyncSetting = "default"
                Dim server As String = Path.Combine(LiveData, "library")
                File.Copy(TempFile("sync-new.jpg", 9000), Path.Combine(server, "sync-new.jpg"), True)
                File.Copy(TempFile("sync-kept.jpg", 300), Path.Combine(server, "sync-kept.jpg"), True)
                ' A local file with the same name but different content is kept, so this file must
                ' not be downloaded again.
                File.WriteAllText(SyncLocalPath & "sync-kept.jpg", "already here")
                File.Delete(SyncLocalPath & "sync-new.jpg")
                ClickLink(window.WebBrowser1, "Sync library")
                ' The sync counts as finished only when the file has arrived, the retry timer is
                ' off and the worker is idle.
                Assert.True(WaitFor(Function() File.Exists(SyncLocalPath & "sync-new.jpg") AndAlso Not window.timSyncAgain.Enabled AndAlso Not window.BackgroundWorker1.IsBusy))
                Assert.Equal(File.ReadAllBytes(Path.Combine(server, "sync-new.jpg")), File.ReadAllBytes(SyncLocalPath & "sync-new.jpg"))
                Assert.Equal("already here", File.ReadAllText(SyncLocalPath & "sync-kept.jpg"))
                Using answers As New Modals()
                    ' With nothing missing, the second sync only shows the "All media files
                    ' synced." message.
                    ClickLink(window.WebBrowser1, "Sync library")
                    Assert.Equal({"All media files synced."}, answers.Texts)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SignOut_StopsARunningSyncAndDropsThePartlyDownloadedFile()
        Run(Sub()
                Dim window As frmCommand = Command()
                Settings.SyncSetting = "default"
                ' Every server file is copied first, so only the two large files below are still
                ' missing.
                For Each synced In Directory.GetFiles(Path.Combine(LiveData, "library"))
                    File.Copy(synced, SyncLocalPath & Path.GetFileName(synced), True)
                Next
                Dim large As String() = {"sync-large.mp4", "sync-large2.mp4"}
                For Each name In large
                    ' 4,000,000 bytes each keeps a download running when Sign out is clicked.
                    File.Copy(TempFile(name, 4000000), Path.Combine(LiveData, "library", name), True)
                Next
                ClickLink(window.WebBrowser1, "Sync library")
                Assert.True(WaitFor(Function() window.BackgroundWorker1.IsBusy))
                ClickLink(window.WebBrowser1, "Sign out")
                Assert.True(WaitFor(Function() Not window.BackgroundWorker1.IsBusy AndAlso Not window.PanelSync.Visible))
                ' This condition never holds, so the call just pumps messages for one second and
                ' gives a late restart of the sync time to show itself.
                WaitFor(Function() False, 1)
                Assert.False(window.BackgroundWorker1.IsBusy Or window.PanelSync.Visible)
                For Each name In large
                    ' Neither the finished file nor its part_ download may remain locally.
                    Assert.False(File.Exists(SyncLocalPath & name) OrElse File.Exists(SyncLocalPath & "part_" & name))
                    File.Delete(Path.Combine(LiveData, "library", name))
                Next
                For Each list In {"FilePaths", "FileNames", "FileSizes", "FileMd5s"}
                    ' The four pending-file lists are private fields, read by reflection; all of
                    ' them must be empty after sign out.
                    Assert.Empty(CType(GetType(frmCommand).GetField(list, Hidden).GetValue(window), ArrayList))
                Next
            End Sub)
    End Sub

    <Fact>
    Public Sub SyncOff_ManualSyncOffersTheSettingsAndAutomaticSyncStaysSilent()
        Run(Sub()
                Dim window As frmCommand = Command()
                Settings.SyncSetting = "off"
                Try
                    ' No turns down the offer to open the settings, so the test carries on.
                    Using answers As New Modals(DialogResult.No)
                        ClickLink(window.WebBrowser1, "Sync library")
                        ' Only one message is expected, so the automatic sync must stay silent
                        ' when sync is off.
                        ClickLink(window.WebBrowser1, "Sync library automatically")
                        WaitFor(Function() False, 1)
                        Assert.Equal({"Local media sync is disabled in your settings.  Would you like to open the client settings?"}, answers.Texts)
                    End Using
                Finally
                    Settings.SyncSetting = "default"
                End Try
            End Sub)
    End Sub

    <Fact>
    Public Sub PresentationLink_ShowsItInTheViewerWithControlsWhoseEndShowEndsIt()
        Run(Sub()
                Dim window As frmCommand = Command()
                File.Copy(TempFile("sermon.pptx", 2000), Path.Combine(LiveData, "library", "sermon.pptx"), True)
                ' The file is put both on the server and in the local library, and the viewer is
                ' started on the local copy.
                File.Copy(Path.Combine(LiveData, "library", "sermon.pptx"), SyncLocalPath & "sermon.pptx", True)
                window.WebBrowser1.Navigate(WELiveUrl & "/command.php")
                Dim arguments As String = Nothing
                Dim running As Boolean
                ' While the controls window is open, this handler records the viewer's arguments
                ' and whether it is running, then clicks End Show.
                Using answers As New Modals(DialogResult.OK, "frmPPControls", Sub(controls)
                                                                                  arguments = PPview.StartInfo.Arguments
                                                                                  running = Not PPview.HasExited
                                                                                  CType(controls, frmPPControls).cmdEndShow.PerformClick()
                                                                              End Sub)
                    ClickLink(window.WebBrowser1, "Show sermon.pptx")
                End Using
                Assert.Equal("/s """ & SyncLocalPath & "sermon.pptx"" /F", arguments)
                Assert.True(running)
                Assert.True(WaitFor(Function() PPview.HasExited))
                ' Ending the show also clears the program's flag that a presentation is showing.
                Assert.False(blnShowingPowerPoint)
            End Sub)
    End Sub

    <Fact>
    Public Sub PreviewLink_ShowsThePresentationInTheViewerFromTheLibraryWindow()
        Run(Sub()
                File.Copy(TempFile("notices.pptx", 1500), Path.Combine(LiveData, "library", "notices.pptx"), True)
                File.Copy(Path.Combine(LiveData, "library", "notices.pptx"), SyncLocalPath & "notices.pptx", True)
                ClickLink(Command().WebBrowser1, "Media library")
                Forms.frmLibrary.AxWebBrowser1.Navigate(WELiveUrl & "/library.php")
                ClickLink(Forms.frmLibrary.AxWebBrowser1, "Preview notices.pptx")
                Assert.Equal("/s """ & SyncLocalPath & "notices.pptx"" /F", PPview.StartInfo.Arguments)
                ' A preview opens the viewer with no controls window, so the test ends the process
                ' itself.
                Assert.False(PPview.HasExited)
                Assert.Null(OpenForm(Of frmPPControls)())
                PPview.Kill()
            End Sub)
    End Sub

    <Fact>
    Public Sub LaunchPowerPoint_SaysWhenThePresentationOrTheViewerIsMissing()
        Run(Sub()
                Dim window As frmCommand = Command()
                Dim before As String = PPview.StartInfo.Arguments
                Using answers As New Modals()
                    window.LaunchPowerPoint(SyncLocalPath & "missing.pptx", False)
                    Assert.Equal({"Unable to locate PowerPoint presentation.  Please make sure media library is synced."}, answers.Texts)
                End Using
                ' The arguments are unchanged, so no viewer process was started for a missing
                ' file.
                Assert.Equal(before, PPview.StartInfo.Arguments)

                Dim key As String = "SOFTWARE\Classes\PowerPoint.Application\CLSID"
                Dim clsid As Object = Registry.LocalMachine.OpenSubKey(key).GetValue("")
                ' Deleting this key makes the viewer lookup fail; the Finally block restores the
                ' key with its default value.
                Registry.LocalMachine.DeleteSubKeyTree(key)
                Try
                    Using answers As New Modals()
                        ' The file is still missing, yet the viewer message comes up, so the
                        ' viewer is checked before the file.
                        window.LaunchPowerPoint(SyncLocalPath & "missing.pptx", False)
                        Assert.Equal({"PowerPoint or PowerPoint Viewer not found on system."}, answers.Texts)
                    End Using
                Finally
                    Registry.LocalMachine.CreateSubKey(key).SetValue("", clsid)
                End Try
            End Sub)
    End Sub

End Class
