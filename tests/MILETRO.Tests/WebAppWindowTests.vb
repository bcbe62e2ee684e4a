Imports MILETRO

' What the web app asks for through new windows: display screen, live preview, media library,
' portal, sign-in state and external links.
Public Class WebAppWindowTests

    ''' <summary>
    ''' Drives the display-screen link from start to end: where the screen opens, which thread owns
    ''' it, how the preview image is kept, what happens when it is opened a second time, and which
    ''' close reasons are cancelled.
    ''' </summary>
    <Fact>
    Public Sub DisplayLink_OpensDisplayScreenOnItsOwnThreadOnTheSecondMonitorAndReplacesTheOldOne()
        Run(Sub()
                ' A command window that has never opened a display screen.
                Dim fresh As New frmCommand
                ' The display URL goes straight through the new-window event of a command window
                ' that has no display form yet, so that path runs before any display exists; the
                ' form is then disposed.
                RaiseNewWindow3(fresh.WebBrowser1, WELiveUrl & "/display.php?win=display")
                fresh.Dispose()

                Dim window As frmCommand = Command()
                Settings.PreviewLiveRefreshRate = 5
                ' The menu item toggles the display, so it is clicked only when frmDisplay01State
                ' reports the display off; an unconditional click could turn it off instead.
                If Not frmDisplay01State Then window.ShowDisplayScreenToolStripMenuItem.PerformClick()
                ClickLink(window.WebBrowser1, "Open display screen")
                Dim display As frmDisplay01 = Nothing
                ' The form is looked up inside the polling function because it appears
                ' asynchronously; polling stops only once the form exists and its browser has
                ' reached the display page.
                Assert.True(WaitFor(Function()
                                        display = OpenForm(Of frmDisplay01)()
                                        Return display IsNot Nothing AndAlso display.WebBrowser1.LocationURL.EndsWith("display.php?win=display")
                                    End Function))
                ' First throws when every screen is primary, so this test needs a second monitor;
                ' the stored Display1 bounds and the form's own bounds must both equal that
                ' monitor's bounds.
                Dim second As Rectangle = Screen.AllScreens.First(Function(s) Not s.Primary).Bounds
                Assert.Equal(second, New Rectangle(Display1Left, Display1Top, Display1Width, Display1Height))
                Assert.Equal(second, display.Bounds)
                ' InvokeRequired is True from the test thread only when the form's handle was
                ' created on another thread.
                Assert.True(display.InvokeRequired)
                ' The live preview shows a picture of its own, not the one its worker draws into.
                Assert.True(WaitFor(Function() window.PicPreview.Image IsNot Nothing))
                ' NotSame compares references, so a copy of preview_bmp passes, while handing over
                ' the same bitmap object fails.
                Assert.NotSame(window.preview_bmp, window.PicPreview.Image)

                ' Opened again, the new display window takes the place of the old one.
                Dim first As frmDisplay01 = display
                ClickLink(window.WebBrowser1, "Open display screen")
                Assert.True(WaitFor(Function()
                                        ' Only visible display forms are counted, so an old
                                        ' instance that is still closing does not fail the check;
                                        ' exactly one visible form, other than the first, must
                                        ' remain.
                                        Dim shown = Application.OpenForms.OfType(Of frmDisplay01)().Where(Function(f) f.Visible).ToArray()
                                        Return shown.Length = 1 AndAlso shown(0) IsNot first
                                    End Function))

                ' Ended as a new open ends it: a window thread left running is aborted by the test
                ' domain's unload, and under Mono that can free a drawing object twice.
                display = OpenForm(Of frmDisplay01)()
                ' ExitThread ends the message loop of the thread that calls it, so it is posted to
                ' the display's own thread with BeginInvoke.
                display.BeginInvoke(New MethodInvoker(AddressOf Application.ExitThread))
                Assert.True(WaitFor(Function() display.IsDisposed))

                ' The user cannot close the display screen, but the system's shutdown can.
                Dim closing As New frmDisplay01
                ' Each reason goes through the protected Form.OnFormClosing by reflection; Cancel
                ' must be True for UserClosing and False for WindowsShutDown.
                For Each reason In {CloseReason.UserClosing, CloseReason.WindowsShutDown}
                    Dim e As New FormClosingEventArgs(reason, False)
                    GetType(Form).GetMethod("OnFormClosing", Hidden).Invoke(closing, {e})
                    Assert.Equal(reason = CloseReason.UserClosing, e.Cancel)
                Next
                closing.Dispose()
            End Sub)
    End Sub

    <Fact>
    Public Sub PreviewLinksAndShowDisplayScreenMenu_TurnTheLivePreviewOnAndOff()
        Run(Sub()
                Dim window As frmCommand = Command()
                Settings.PreviewLiveRefreshRate = 5
                If Not frmDisplay01State Then window.ShowDisplayScreenToolStripMenuItem.PerformClick()
                ClickLink(window.WebBrowser1, "Preview off")
                ' Or evaluates both sides, so this passes only when the picture is hidden and the
                ' timer is stopped.
                Assert.False(window.PicPreview.Visible Or window.timPreview.Enabled)
                ClickLink(window.WebBrowser1, "Preview on")
                Assert.True(window.PicPreview.Visible And window.timPreview.Enabled)
                ' The If above left the display on, so this click turns it off, which also
                ' unchecks the item and stops the preview.
                window.ShowDisplayScreenToolStripMenuItem.PerformClick()
                Assert.False(window.ShowDisplayScreenToolStripMenuItem.Checked Or window.PicPreview.Visible Or window.timPreview.Enabled)
                ClickLink(window.WebBrowser1, "Preview on")
                ' With the display off, the preview link leaves the picture hidden.
                Assert.False(window.PicPreview.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub MediaLibraryAndPortalLinks_OpenTheirWindowsOnTheirPages()
        Run(Sub()
                Dim window As frmCommand = Command()
                ClickLink(window.WebBrowser1, "Media library")
                Assert.True(Forms.frmLibrary.Visible)
                Assert.Equal(WELiveUrl & "/library.php", Forms.frmLibrary.AxWebBrowser1.LocationURL)
                ' The portal link is clicked inside the library's browser, so links also work from
                ' windows other than the command window.
                ClickLink(Forms.frmLibrary.AxWebBrowser1, "Portal")
                Assert.True(Forms.frmPortal.Visible)
                Assert.Equal(WELiveUrl & "/portal.php", Forms.frmPortal.AxWebBrowser1.LocationURL)
                Forms.frmPortal.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub SignOutAndSignIn_DisableAndEnableImportAndCloseTheLibrary()
        Run(Sub()
                Dim window As frmCommand = Command()
                ClickLink(window.WebBrowser1, "Media library")
                Dim library As frmLibrary = Forms.frmLibrary
                ' Signing out must both disable the two import menu items and hide the library
                ' opened just before.
                ClickLink(window.WebBrowser1, "Sign out")
                Assert.False(window.ZenmeNo2DatabaseToolStripMenuItem.Enabled Or window.CCLISongSelectSongToolStripMenuItem.Enabled)
                Assert.False(library.Visible)
                ClickLink(window.WebBrowser1, "Sign in again")
                ' Signing back in takes both links, in this order.
                ClickLink(window.WebBrowser1, "Sign in")
                Assert.True(window.ZenmeNo2DatabaseToolStripMenuItem.Enabled And window.CCLISongSelectSongToolStripMenuItem.Enabled)
            End Sub)
    End Sub

    <Fact>
    Public Sub ExternalLinks_CancelTheWindowAndGoToTheSystemBrowserOnlyForWebAndMail()
        Run(Sub()
                Dim window As frmCommand = Command()
                Dim newWindow As Boolean = False
                ' The flag records any NewWindow2 event, so a web link must open without raising
                ' one.
                AddHandler window.WebBrowser1.NewWindow2, Sub(s, e) newWindow = True
                ClickLink(window.WebBrowser1, "www.example.com")
                Assert.False(newWindow)
                Dim dropped = RaiseNewWindow3(window.WebBrowser1, "ftp://files.example/song.txt")
                ' A scheme other than web or mail still has its new window cancelled.
                Assert.True(dropped.cancel)
                ' The mail link is expected to surface a Win32Exception from the handler.
                Assert.Throws(Of ComponentModel.Win32Exception)(Function() RaiseNewWindow3(window.WebBrowser1, "mailto:team@example.com"))
            End Sub)
    End Sub

End Class
