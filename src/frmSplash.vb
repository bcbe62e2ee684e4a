Option Strict On
Public NotInheritable Class frmSplash

    Dim intCommandLeft As Integer

    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Check command lines
        For Each cmd As String In My.Application.CommandLineArgs
            If cmd = "-dev" Then
                lblBeta.Text = "Dev"
            End If
        Next

        'Set the text in the splash screen
        Version.Text = "Version: " & My.Application.Info.Version.ToString
        Copyright.Text = My.Application.Info.Copyright
        lblStatus.Text = "Loading Worship Extreme Live..."

        'Check OS Version
        If New System.Version(My.Computer.Info.OSVersion).Major < 6 Then
            timStart.Enabled = False
            MsgBox("Worship Extreme Live requires Windows Vista or higher.", MsgBoxStyle.Critical, "Worship Extreme Live")
            End
        End If

        If New System.Version(CStr(My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Internet Explorer").GetValue("Version"))).Major < 9 Then
            timStart.Enabled = False
            MsgBox("Worship Extreme Live requires Internet Explorer 9 or higher.  This can be downloaded at: www.microsoft.com/ie", MsgBoxStyle.Critical, "Worship Extreme Live")
            End
        End If

        'Set the sounds to off for the default IE browser control (the key is made where the profile has none)
        With Microsoft.Win32.Registry.CurrentUser.CreateSubKey("AppEvents\Schemes\Apps\Explorer\Navigating\.Current")
            .SetValue(Nothing, "", Microsoft.Win32.RegistryValueKind.ExpandString)
            .Close()
        End With

        'Set Active X Controls not marked safe to Prompt for the IE control - so the IE Players load once the user allows them
        With Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Internet Settings\Zones\2", True)
            .SetValue("1201", 1, Microsoft.Win32.RegistryValueKind.DWord)
            .Close()
        End With


        'Check for updates at launch
        If My.Settings.CheckforUpdatesatLaunch = True Then
            frmUpdates.ShowDialog()
        End If

        'Turn on Timers
        timFade.Enabled = True
        timStart.Enabled = True

        SetSyncLibLocation()

        'Center Me
        Call CenterMe()

    End Sub

    Private Sub timStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timStart.Tick
        'Handles the code for the options of what should show on start inside frmCommand

        'Move the command to left for now
        frmCommand.Left = intCommandLeft

        'Check the command state
        If My.Settings.CommandState <> FormWindowState.Minimized Then
            frmCommand.WindowState = CType(My.Settings.CommandState, FormWindowState)

            'Check location, top and size
            If My.Settings.CommandState <> FormWindowState.Maximized And My.Settings.CommandState <> FormWindowState.Minimized Then

                'Set the location
                If My.Settings.CommandLeft <> 0 Then
                    frmCommand.Left = My.Settings.CommandLeft
                End If
                If My.Settings.CommandTop <> 0 Then
                    frmCommand.Top = My.Settings.CommandTop
                End If

                'Set the width and height
                If My.Settings.CommandWidth > 0 Then
                    frmCommand.Width = My.Settings.CommandWidth
                Else
                    frmCommand.Width = CInt(Screen.PrimaryScreen.WorkingArea.Width * 0.7)
                End If
                If My.Settings.CommandHeight > 0 Then
                    frmCommand.Height = My.Settings.CommandHeight
                Else
                    frmCommand.Height = CInt(Screen.PrimaryScreen.WorkingArea.Height * 0.8)
                End If

            End If

        End If

        Me.Close()

    End Sub

    Public Sub CenterMe()
        'To Center the Splash Screen
        Dim intScreenW As Integer
        Dim intScreenH As Integer

        intScreenW = Screen.PrimaryScreen.Bounds.Width
        intScreenH = Screen.PrimaryScreen.Bounds.Height

        Dim PosX As Integer = intScreenW - Me.Width
        Dim PosY As Integer = intScreenH - Me.Height

        Me.Location = New Point(CInt(PosX / 2), CInt(PosY / 2))
    End Sub

    Private Sub timFade_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timFade.Tick

        If Opacity < 1 Then
            Opacity += 0.02
        Else
            Opacity = 1
            timFade.Enabled = False
            frmCommand.Show()
            intCommandLeft = frmCommand.Left
            frmCommand.Left = -9000
        End If

    End Sub
End Class
