''' <summary>
''' Hosts an ActiveX web browser in a window whose visibility and stacking are driven by shared
''' state that timUpdate polls. timMeVisible reveals the browser and applies the DisplayZoom optical
''' zoom. Focus that lands on the browser is passed to frmCommand, and browser location changes copy
''' the form's Top and Width into shared variables.
''' </summary>
Public Class frmDisplay01
    ''' <summary>
    ''' Reset to 0 on load and set to 1 by the first DocumentComplete, so it records whether any
    ''' page has finished loading.
    ''' </summary>
    Dim intrefreshalready As Integer
    Private Sub frmDisplay01_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' The user's close requests are cancelled, so this window is only shown or hidden by the
        ' update timer; an application exit or a system shutdown closes it.
        If e.CloseReason = CloseReason.UserClosing Then e.Cancel = True

    End Sub

    Private Sub frmDisplay01_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        intrefreshalready = 0

    End Sub



    Private Sub WebBrowser1_DocumentComplete(ByVal sender As Object, ByVal e As AxSHDocVw.DWebBrowserEvents2_DocumentCompleteEvent) Handles WebBrowser1.DocumentComplete


        If intrefreshalready = 0 Then
            intrefreshalready = 1
        End If


    End Sub



    Private Sub timUpdate_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timUpdate.Tick
        ' The window is dropped from topmost while blnShowingPowerPoint is set, so other content
        ' can cover it.
        If blnShowingPowerPoint = True Then
            Me.TopMost = False
        Else
            Me.TopMost = True
        End If

        ' Hiding also requires HideDisplay01atMin, so with that setting off the window stays
        ' visible even when frmDisplay01State is False.
        If frmDisplay01State = True And Visible = False Then
            Me.Show()
        ElseIf frmDisplay01State = False And Visible = True And My.Settings.HideDisplay01atMin = True Then
            Me.Hide()
        End If

    End Sub

    Private Sub timMeVisible_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timMeVisible.Tick

        WebBrowser1.Visible = True
        ' Disabling the timer first makes this reveal and zoom run once per enabling.
        timMeVisible.Enabled = False
        ' The zoom level comes from DisplayZoom and is applied without a prompt.
        WebBrowser1.ExecWB(SHDocVw.OLECMDID.OLECMDID_OPTICAL_ZOOM, SHDocVw.OLECMDEXECOPT.OLECMDEXECOPT_DONTPROMPTUSER, DisplayZoom, IntPtr.Zero)
    End Sub

    Private Sub WebBrowser1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.GotFocus
        ' Focus is sent back to frmCommand so keyboard input goes there rather than to the
        ' browser.
        frmCommand.Focus()

    End Sub

    Private Sub WebBrowser1_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.LocationChanged
        ' Only Top and Width are saved, and only when the browser control's location changes.
        Display1Top = Me.Top
        Display1Width = Me.Width

    End Sub

    Private Sub WebBrowser1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.Enter
    End Sub
End Class
