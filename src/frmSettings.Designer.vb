<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSettings
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.TabControl = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupSyncPath = New System.Windows.Forms.GroupBox
        Me.cmdChooseSyncLocation = New System.Windows.Forms.Button
        Me.txtSyncLocation = New System.Windows.Forms.TextBox
        Me.radSyncNo = New System.Windows.Forms.RadioButton
        Me.radSyncCustom = New System.Windows.Forms.RadioButton
        Me.radSyncDefault = New System.Windows.Forms.RadioButton
        Me.GroupDisplay01 = New System.Windows.Forms.GroupBox
        Me.chkHideDisplayatMin = New System.Windows.Forms.CheckBox
        Me.GroupUpdates = New System.Windows.Forms.GroupBox
        Me.chkUpdatesatLaunch = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPreviewWindowSetto = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.scrollPreviewWindowFrameRate = New System.Windows.Forms.TrackBar
        Me.GroupPreviewWin = New System.Windows.Forms.GroupBox
        Me.cboPreviewScale = New System.Windows.Forms.ComboBox
        Me.cboPreviewFormat = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblPreviewInfo = New System.Windows.Forms.Label
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupSyncPath.SuspendLayout()
        Me.GroupDisplay01.SuspendLayout()
        Me.GroupUpdates.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.scrollPreviewWindowFrameRate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupPreviewWin.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(334, 310)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Text = "Cancel"
        '
        'TabControl
        '
        Me.TabControl.Controls.Add(Me.TabPage1)
        Me.TabControl.Controls.Add(Me.TabPage2)
        Me.TabControl.Location = New System.Drawing.Point(12, 12)
        Me.TabControl.Name = "TabControl"
        Me.TabControl.SelectedIndex = 0
        Me.TabControl.Size = New System.Drawing.Size(469, 283)
        Me.TabControl.TabIndex = 6
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupSyncPath)
        Me.TabPage1.Controls.Add(Me.GroupDisplay01)
        Me.TabPage1.Controls.Add(Me.GroupUpdates)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(461, 257)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupSyncPath
        '
        Me.GroupSyncPath.Controls.Add(Me.cmdChooseSyncLocation)
        Me.GroupSyncPath.Controls.Add(Me.txtSyncLocation)
        Me.GroupSyncPath.Controls.Add(Me.radSyncNo)
        Me.GroupSyncPath.Controls.Add(Me.radSyncCustom)
        Me.GroupSyncPath.Controls.Add(Me.radSyncDefault)
        Me.GroupSyncPath.Location = New System.Drawing.Point(6, 111)
        Me.GroupSyncPath.Name = "GroupSyncPath"
        Me.GroupSyncPath.Size = New System.Drawing.Size(446, 123)
        Me.GroupSyncPath.TabIndex = 6
        Me.GroupSyncPath.TabStop = False
        Me.GroupSyncPath.Text = "Local Media Library (requires restart)"
        '
        'cmdChooseSyncLocation
        '
        Me.cmdChooseSyncLocation.Location = New System.Drawing.Point(365, 64)
        Me.cmdChooseSyncLocation.Name = "cmdChooseSyncLocation"
        Me.cmdChooseSyncLocation.Size = New System.Drawing.Size(75, 23)
        Me.cmdChooseSyncLocation.TabIndex = 6
        Me.cmdChooseSyncLocation.Text = "Browse..."
        Me.cmdChooseSyncLocation.UseVisualStyleBackColor = True
        '
        'txtSyncLocation
        '
        Me.txtSyncLocation.Location = New System.Drawing.Point(7, 66)
        Me.txtSyncLocation.Name = "txtSyncLocation"
        Me.txtSyncLocation.ReadOnly = True
        Me.txtSyncLocation.Size = New System.Drawing.Size(352, 20)
        Me.txtSyncLocation.TabIndex = 5
        '
        'radSyncNo
        '
        Me.radSyncNo.AutoSize = True
        Me.radSyncNo.Location = New System.Drawing.Point(6, 92)
        Me.radSyncNo.Name = "radSyncNo"
        Me.radSyncNo.Size = New System.Drawing.Size(206, 17)
        Me.radSyncNo.TabIndex = 4
        Me.radSyncNo.TabStop = True
        Me.radSyncNo.Text = "Do not sync library (not recommended)"
        Me.radSyncNo.UseVisualStyleBackColor = True
        '
        'radSyncCustom
        '
        Me.radSyncCustom.AutoSize = True
        Me.radSyncCustom.Location = New System.Drawing.Point(6, 42)
        Me.radSyncCustom.Name = "radSyncCustom"
        Me.radSyncCustom.Size = New System.Drawing.Size(146, 17)
        Me.radSyncCustom.TabIndex = 3
        Me.radSyncCustom.TabStop = True
        Me.radSyncCustom.Text = "Use the following location"
        Me.radSyncCustom.UseVisualStyleBackColor = True
        '
        'radSyncDefault
        '
        Me.radSyncDefault.AutoSize = True
        Me.radSyncDefault.Location = New System.Drawing.Point(6, 19)
        Me.radSyncDefault.Name = "radSyncDefault"
        Me.radSyncDefault.Size = New System.Drawing.Size(149, 17)
        Me.radSyncDefault.TabIndex = 2
        Me.radSyncDefault.TabStop = True
        Me.radSyncDefault.Text = "Use default library location"
        Me.radSyncDefault.UseVisualStyleBackColor = True
        '
        'GroupDisplay01
        '
        Me.GroupDisplay01.Controls.Add(Me.chkHideDisplayatMin)
        Me.GroupDisplay01.Location = New System.Drawing.Point(6, 58)
        Me.GroupDisplay01.Name = "GroupDisplay01"
        Me.GroupDisplay01.Size = New System.Drawing.Size(446, 47)
        Me.GroupDisplay01.TabIndex = 5
        Me.GroupDisplay01.TabStop = False
        Me.GroupDisplay01.Text = "Display Screen"
        '
        'chkHideDisplayatMin
        '
        Me.chkHideDisplayatMin.AutoSize = True
        Me.chkHideDisplayatMin.Location = New System.Drawing.Point(6, 19)
        Me.chkHideDisplayatMin.Name = "chkHideDisplayatMin"
        Me.chkHideDisplayatMin.Size = New System.Drawing.Size(298, 17)
        Me.chkHideDisplayatMin.TabIndex = 0
        Me.chkHideDisplayatMin.Text = "Hide Display Screen when Command window is minimized"
        Me.chkHideDisplayatMin.UseVisualStyleBackColor = True
        '
        'GroupUpdates
        '
        Me.GroupUpdates.Controls.Add(Me.chkUpdatesatLaunch)
        Me.GroupUpdates.Location = New System.Drawing.Point(6, 6)
        Me.GroupUpdates.Name = "GroupUpdates"
        Me.GroupUpdates.Size = New System.Drawing.Size(446, 46)
        Me.GroupUpdates.TabIndex = 4
        Me.GroupUpdates.TabStop = False
        Me.GroupUpdates.Text = "Updates"
        '
        'chkUpdatesatLaunch
        '
        Me.chkUpdatesatLaunch.AutoSize = True
        Me.chkUpdatesatLaunch.Location = New System.Drawing.Point(6, 19)
        Me.chkUpdatesatLaunch.Name = "chkUpdatesatLaunch"
        Me.chkUpdatesatLaunch.Size = New System.Drawing.Size(160, 17)
        Me.chkUpdatesatLaunch.TabIndex = 0
        Me.chkUpdatesatLaunch.Text = "Check for updates at launch"
        Me.chkUpdatesatLaunch.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox1)
        Me.TabPage2.Controls.Add(Me.GroupPreviewWin)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(461, 257)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Preview"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPreviewWindowSetto)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.scrollPreviewWindowFrameRate)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 105)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(446, 133)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Dual Monitor Preview Window"
        '
        'lblPreviewWindowSetto
        '
        Me.lblPreviewWindowSetto.AutoSize = True
        Me.lblPreviewWindowSetto.Location = New System.Drawing.Point(169, 69)
        Me.lblPreviewWindowSetto.Name = "lblPreviewWindowSetto"
        Me.lblPreviewWindowSetto.Size = New System.Drawing.Size(39, 13)
        Me.lblPreviewWindowSetto.TabIndex = 4
        Me.lblPreviewWindowSetto.Text = "Label6"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(6, 96)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(418, 34)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Note: It is recommended to disable the preview window on slower systems to improv" & _
            "e performance. "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(7, 40)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(148, 13)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Preview Window Frame Rate:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(412, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "This preview window is displayed when extended desktop is enabled. (requires restar" & _
            "t)"
        '
        'scrollPreviewWindowFrameRate
        '
        Me.scrollPreviewWindowFrameRate.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.scrollPreviewWindowFrameRate.LargeChange = 1
        Me.scrollPreviewWindowFrameRate.Location = New System.Drawing.Point(161, 37)
        Me.scrollPreviewWindowFrameRate.Maximum = 20
        Me.scrollPreviewWindowFrameRate.Name = "scrollPreviewWindowFrameRate"
        Me.scrollPreviewWindowFrameRate.Size = New System.Drawing.Size(279, 45)
        Me.scrollPreviewWindowFrameRate.TabIndex = 3
        '
        'GroupPreviewWin
        '
        Me.GroupPreviewWin.Controls.Add(Me.cboPreviewScale)
        Me.GroupPreviewWin.Controls.Add(Me.cboPreviewFormat)
        Me.GroupPreviewWin.Controls.Add(Me.Label2)
        Me.GroupPreviewWin.Controls.Add(Me.Label1)
        Me.GroupPreviewWin.Controls.Add(Me.lblPreviewInfo)
        Me.GroupPreviewWin.Location = New System.Drawing.Point(6, 6)
        Me.GroupPreviewWin.Name = "GroupPreviewWin"
        Me.GroupPreviewWin.Size = New System.Drawing.Size(446, 93)
        Me.GroupPreviewWin.TabIndex = 6
        Me.GroupPreviewWin.TabStop = False
        Me.GroupPreviewWin.Text = "Single Monitor Preview Window"
        '
        'cboPreviewScale
        '
        Me.cboPreviewScale.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPreviewScale.FormattingEnabled = True
        Me.cboPreviewScale.Items.AddRange(New Object() {"20%", "30%", "40%", "60%", "70%"})
        Me.cboPreviewScale.Location = New System.Drawing.Point(132, 60)
        Me.cboPreviewScale.Name = "cboPreviewScale"
        Me.cboPreviewScale.Size = New System.Drawing.Size(121, 21)
        Me.cboPreviewScale.TabIndex = 4
        '
        'cboPreviewFormat
        '
        Me.cboPreviewFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPreviewFormat.FormattingEnabled = True
        Me.cboPreviewFormat.Items.AddRange(New Object() {"16:9 (widescreen)", "4:3 (fullscreen)"})
        Me.cboPreviewFormat.Location = New System.Drawing.Point(132, 37)
        Me.cboPreviewFormat.Name = "cboPreviewFormat"
        Me.cboPreviewFormat.Size = New System.Drawing.Size(121, 21)
        Me.cboPreviewFormat.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(7, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(115, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Preview window scale:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(7, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Preview window format:"
        '
        'lblPreviewInfo
        '
        Me.lblPreviewInfo.AutoSize = True
        Me.lblPreviewInfo.Location = New System.Drawing.Point(7, 16)
        Me.lblPreviewInfo.Name = "lblPreviewInfo"
        Me.lblPreviewInfo.Size = New System.Drawing.Size(430, 13)
        Me.lblPreviewInfo.TabIndex = 0
        Me.lblPreviewInfo.Text = "This preview window is displayed when extended desktop is not enabled. (requires " & _
            "restart)"
        '
        'frmSettings
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(492, 351)
        Me.Controls.Add(Me.TabControl)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSettings"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Worship Extreme Settings"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupSyncPath.ResumeLayout(False)
        Me.GroupSyncPath.PerformLayout()
        Me.GroupDisplay01.ResumeLayout(False)
        Me.GroupDisplay01.PerformLayout()
        Me.GroupUpdates.ResumeLayout(False)
        Me.GroupUpdates.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.scrollPreviewWindowFrameRate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupPreviewWin.ResumeLayout(False)
        Me.GroupPreviewWin.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupSyncPath As System.Windows.Forms.GroupBox
    Friend WithEvents cmdChooseSyncLocation As System.Windows.Forms.Button
    Friend WithEvents txtSyncLocation As System.Windows.Forms.TextBox
    Friend WithEvents radSyncNo As System.Windows.Forms.RadioButton
    Friend WithEvents radSyncCustom As System.Windows.Forms.RadioButton
    Friend WithEvents radSyncDefault As System.Windows.Forms.RadioButton
    Friend WithEvents GroupDisplay01 As System.Windows.Forms.GroupBox
    Friend WithEvents chkHideDisplayatMin As System.Windows.Forms.CheckBox
    Friend WithEvents GroupUpdates As System.Windows.Forms.GroupBox
    Friend WithEvents chkUpdatesatLaunch As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents scrollPreviewWindowFrameRate As System.Windows.Forms.TrackBar
    Friend WithEvents GroupPreviewWin As System.Windows.Forms.GroupBox
    Friend WithEvents cboPreviewScale As System.Windows.Forms.ComboBox
    Friend WithEvents cboPreviewFormat As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblPreviewInfo As System.Windows.Forms.Label
    Friend WithEvents lblPreviewWindowSetto As System.Windows.Forms.Label

End Class
