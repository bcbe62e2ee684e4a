' Edits saved user settings: Load copies each stored value into its control, and OK writes the
' controls back to My.Settings and saves them. Stored strings and numbers map to radio buttons and
' combo indexes on load, and the same mappings run in reverse on OK. Changing the sync mode offers
' a restart, and answering Yes ends the process at once. Cancel closes without writing anything.
' The sync radio handlers enable the folder picker and path box only for custom sync.
Imports System.Windows.Forms

Public Class frmSettings

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        My.Settings.CheckforUpdatesatLaunch = chkUpdatesatLaunch.Checked
        My.Settings.HideDisplay01atMin = chkHideDisplayatMin.Checked
        Dim strPreviewFormat As String
        ' Index 0 maps to "wide" and any other index to "full", matching Load, which selects index
        ' 0 only for "wide".
        If cboPreviewFormat.SelectedIndex = 0 Then
            strPreviewFormat = "wide"
        Else
            strPreviewFormat = "full"
        End If
        My.Settings.PreviewFormat = strPreviewFormat

        ' The scale is read from the item text, not its index. If the text holds none of these
        ' numbers, the stored scale keeps its previous value.
        If cboPreviewScale.SelectedItem.ToString.Contains("30") Then
            My.Settings.PreviewScale = 30
        ElseIf cboPreviewScale.SelectedItem.ToString.Contains("20") Then
            My.Settings.PreviewScale = 20
        ElseIf cboPreviewScale.SelectedItem.ToString.Contains("40") Then
            My.Settings.PreviewScale = 40
        ElseIf cboPreviewScale.SelectedItem.ToString.Contains("60") Then
            My.Settings.PreviewScale = 60
        ElseIf cboPreviewScale.SelectedItem.ToString.Contains("70") Then
            My.Settings.PreviewScale = 70
        End If

        'Handle change for sync location
        Dim blnRestartRequired As Boolean
        ' The path is stored whichever sync mode is chosen, so a location typed while sync is off
        ' is still kept.
        My.Settings.SyncLocation = txtSyncLocation.Text

        My.Settings.PreviewLiveRefreshRate = scrollPreviewWindowFrameRate.Value
        ' This runs after the refresh rate is assigned, so it sees the new rate already in
        ' My.Settings, though not yet saved.
        frmCommand.EnableDisablePreview()

        ' Each branch compares the stored mode before overwriting it, so only a change of mode
        ' sets the restart flag. For example, default to custom sets it, and custom to custom does
        ' not.
        If radSyncDefault.Checked = True Then
            If My.Settings.SyncSetting <> "default" Then
                blnRestartRequired = True
            End If
            My.Settings.SyncSetting = "default"
        ElseIf radSyncCustom.Checked = True Then
            If My.Settings.SyncSetting <> "custom" Then
                blnRestartRequired = True
            End If
            My.Settings.SyncSetting = "custom"
        ElseIf radSyncNo.Checked = True Then
            If My.Settings.SyncSetting <> "off" Then
                blnRestartRequired = True

            End If
            My.Settings.SyncSetting = "off"
        End If

        ' Saving happens before the prompt so the new values persist even if the user closes the
        ' program.
        My.Settings.Save()

        If blnRestartRequired = True Then
            Dim MyResult As DialogResult
            MyResult = MessageBox.Show(Text:="Worship Extreme Live needs to restart for settings changes to take effect.  Would you like to close Worship Extreme now?", Caption:="Message", Buttons:=MessageBoxButtons.YesNo, _
            Icon:=MessageBoxIcon.Exclamation, DefaultButton:=MessageBoxDefaultButton.Button1)
            ' End stops the process immediately, so the dialog result below is never set in that
            ' case.
            If MyResult = DialogResult.Yes Then
                End
            End If
        End If

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.chkUpdatesatLaunch.Checked = My.Settings.CheckforUpdatesatLaunch
        Me.chkHideDisplayatMin.Checked = My.Settings.HideDisplay01atMin

        txtSyncLocation.Text = My.Settings.SyncLocation

        ' If the stored mode matches none of these strings, no radio is checked. OK then leaves
        ' SyncSetting unchanged.
        If My.Settings.SyncSetting = "default" Then
            radSyncDefault.Checked = True
        ElseIf My.Settings.SyncSetting = "custom" Then
            radSyncCustom.Checked = True
        ElseIf My.Settings.SyncSetting = "off" Then
            radSyncNo.Checked = True
        End If

        If My.Settings.PreviewFormat = "wide" Then
            cboPreviewFormat.SelectedIndex = 0
        Else
            cboPreviewFormat.SelectedIndex = 1
        End If

        ' The indexes assume the combo lists 20, 30, 40, 60 and 70 in that order. Any other stored
        ' value leaves the designer's selection.
        If My.Settings.PreviewScale = 20 Then
            cboPreviewScale.SelectedIndex = 0
        ElseIf My.Settings.PreviewScale = 30 Then
            cboPreviewScale.SelectedIndex = 1
        ElseIf My.Settings.PreviewScale = 40 Then
            cboPreviewScale.SelectedIndex = 2
        ElseIf My.Settings.PreviewScale = 60 Then
            cboPreviewScale.SelectedIndex = 3
        ElseIf My.Settings.PreviewScale = 70 Then
            cboPreviewScale.SelectedIndex = 4
        End If


        scrollPreviewWindowFrameRate.Value = My.Settings.PreviewLiveRefreshRate

        ' Setting Value from code does not raise Scroll, so the handler is called directly to show
        ' the loaded rate in the label.
        scrollPreviewWindowFrameRate_Scroll(sender, e)
    End Sub

    Private Sub cmdChooseSyncLocation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChooseSyncLocation.Click
        Dim ChooseSyncFolder As New FolderBrowserDialog
        Dim FolderResult As DialogResult

        ChooseSyncFolder.Description = "Select a Folder..."
        ChooseSyncFolder.RootFolder = Environment.SpecialFolder.MyComputer
        ' The path box changes only when the user confirms with OK. Cancelling keeps the existing
        ' text.
        FolderResult = ChooseSyncFolder.ShowDialog()

        If FolderResult = Windows.Forms.DialogResult.OK Then
            txtSyncLocation.Text = ChooseSyncFolder.SelectedPath
        End If

    End Sub

    Private Sub radSyncCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSyncCustom.CheckedChanged
        cmdChooseSyncLocation.Enabled = True
        txtSyncLocation.Enabled = True
    End Sub

    Private Sub radSyncDefault_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSyncDefault.CheckedChanged
        cmdChooseSyncLocation.Enabled = False
        txtSyncLocation.Enabled = False
    End Sub

    Private Sub radSyncNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radSyncNo.CheckedChanged
        cmdChooseSyncLocation.Enabled = False
        txtSyncLocation.Enabled = False
    End Sub

    Private Sub scrollPreviewWindowFrameRate_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrollPreviewWindowFrameRate.Scroll
        ' A rate of 0 shows "Off". Any other value shows the number, for example 25 becomes "25
        ' fps".
        If scrollPreviewWindowFrameRate.Value = 0 Then
            lblPreviewWindowSetto.Text = "Off"
        Else
            lblPreviewWindowSetto.Text = scrollPreviewWindowFrameRate.Value & " fps"
        End If
    End Sub
End Class
