<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommand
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCommand))
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZenmeNo2DatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CCLISongSelectSongToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowDisplayScreenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckForUpdatesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.timSyncAgain = New System.Windows.Forms.Timer(Me.components)
        Me.WebBrowser1 = New AxSHDocVw.AxWebBrowser()
        Me.timFocus = New System.Windows.Forms.Timer(Me.components)
        Me.timPreview = New System.Windows.Forms.Timer(Me.components)
        Me.PanelSync = New System.Windows.Forms.Panel()
        Me.lblSyncFileName = New System.Windows.Forms.Label()
        Me.lblSyncProgress = New System.Windows.Forms.Label()
        Me.progressSync = New System.Windows.Forms.ProgressBar()
        Me.picSync = New System.Windows.Forms.PictureBox()
        Me.PicPreview = New System.Windows.Forms.PictureBox()
        Me.BackgroundPreview = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundUsr = New System.ComponentModel.BackgroundWorker()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.timUsrUploadAgain = New System.Windows.Forms.Timer(Me.components)
        Me.MenuStrip1.SuspendLayout()
        CType(Me.WebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSync.SuspendLayout()
        CType(Me.picSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.Control
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.OptionsToolStripMenuItem, Me.HelpToolStripMenuItem})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(1158, 24)
        Me.MenuStrip1.TabIndex = 1
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImportToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(37, 20)
        Me.FileToolStripMenuItem.Text = "File"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZenmeNo2DatabaseToolStripMenuItem, Me.CCLISongSelectSongToolStripMenuItem})
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'ZenmeNo2DatabaseToolStripMenuItem
        '
        Me.ZenmeNo2DatabaseToolStripMenuItem.Enabled = False
        Me.ZenmeNo2DatabaseToolStripMenuItem.Name = "ZenmeNo2DatabaseToolStripMenuItem"
        Me.ZenmeNo2DatabaseToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.ZenmeNo2DatabaseToolStripMenuItem.Text = "Database"
        '
        'CCLISongSelectSongToolStripMenuItem
        '
        Me.CCLISongSelectSongToolStripMenuItem.Enabled = False
        Me.CCLISongSelectSongToolStripMenuItem.Name = "CCLISongSelectSongToolStripMenuItem"
        Me.CCLISongSelectSongToolStripMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.CCLISongSelectSongToolStripMenuItem.Text = "SongSelect Song"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(110, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowDisplayScreenToolStripMenuItem, Me.SettingsToolStripMenuItem})
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ShowDisplayScreenToolStripMenuItem
        '
        Me.ShowDisplayScreenToolStripMenuItem.Checked = True
        Me.ShowDisplayScreenToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ShowDisplayScreenToolStripMenuItem.Name = "ShowDisplayScreenToolStripMenuItem"
        Me.ShowDisplayScreenToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.ShowDisplayScreenToolStripMenuItem.Text = "Show Display Screen"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(182, 22)
        Me.SettingsToolStripMenuItem.Text = "Client Settings"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CheckForUpdatesToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'CheckForUpdatesToolStripMenuItem
        '
        Me.CheckForUpdatesToolStripMenuItem.Name = "CheckForUpdatesToolStripMenuItem"
        Me.CheckForUpdatesToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.CheckForUpdatesToolStripMenuItem.Text = "Check for Client Updates"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.WebBrowser1.Enabled = True
        Me.WebBrowser1.Location = New System.Drawing.Point(0, 24)
        Me.WebBrowser1.OcxState = CType(resources.GetObject("WebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.WebBrowser1.Size = New System.Drawing.Size(1158, 638)
        Me.WebBrowser1.TabIndex = 0
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'timFocus
        '
        Me.timFocus.Interval = 350
        '
        'timPreview
        '
        Me.timPreview.Interval = 20
        '
        'PanelSync
        '
        Me.PanelSync.BackColor = System.Drawing.Color.White
        Me.PanelSync.Controls.Add(Me.lblSyncFileName)
        Me.PanelSync.Controls.Add(Me.lblSyncProgress)
        Me.PanelSync.Controls.Add(Me.progressSync)
        Me.PanelSync.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSync.Location = New System.Drawing.Point(0, 624)
        Me.PanelSync.Name = "PanelSync"
        Me.PanelSync.Size = New System.Drawing.Size(1158, 38)
        Me.PanelSync.TabIndex = 6
        Me.PanelSync.Visible = False
        '
        'lblSyncFileName
        '
        Me.lblSyncFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSyncFileName.BackColor = System.Drawing.Color.White
        Me.lblSyncFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncFileName.ForeColor = System.Drawing.Color.Black
        Me.lblSyncFileName.Location = New System.Drawing.Point(756, 1)
        Me.lblSyncFileName.Name = "lblSyncFileName"
        Me.lblSyncFileName.Size = New System.Drawing.Size(399, 17)
        Me.lblSyncFileName.TabIndex = 8
        Me.lblSyncFileName.Text = "Label1"
        Me.lblSyncFileName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSyncFileName.Visible = False
        '
        'lblSyncProgress
        '
        Me.lblSyncProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSyncProgress.BackColor = System.Drawing.Color.White
        Me.lblSyncProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncProgress.ForeColor = System.Drawing.Color.Black
        Me.lblSyncProgress.Location = New System.Drawing.Point(3, 1)
        Me.lblSyncProgress.Name = "lblSyncProgress"
        Me.lblSyncProgress.Size = New System.Drawing.Size(296, 17)
        Me.lblSyncProgress.TabIndex = 6
        Me.lblSyncProgress.Text = "Label1"
        Me.lblSyncProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSyncProgress.Visible = False
        '
        'progressSync
        '
        Me.progressSync.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.progressSync.Location = New System.Drawing.Point(0, 21)
        Me.progressSync.Name = "progressSync"
        Me.progressSync.Size = New System.Drawing.Size(1158, 17)
        Me.progressSync.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.progressSync.TabIndex = 4
        Me.progressSync.Visible = False
        '
        'picSync
        '
        Me.picSync.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picSync.BackColor = System.Drawing.Color.White
        Me.picSync.Image = CType(resources.GetObject("picSync.Image"), System.Drawing.Image)
        Me.picSync.Location = New System.Drawing.Point(985, 520)
        Me.picSync.Name = "picSync"
        Me.picSync.Size = New System.Drawing.Size(39, 36)
        Me.picSync.TabIndex = 7
        Me.picSync.TabStop = False
        Me.picSync.Visible = False
        '
        'PicPreview
        '
        Me.PicPreview.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.PicPreview.BackColor = System.Drawing.Color.Black
        Me.PicPreview.Location = New System.Drawing.Point(15, 489)
        Me.PicPreview.Name = "PicPreview"
        Me.PicPreview.Size = New System.Drawing.Size(247, 142)
        Me.PicPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicPreview.TabIndex = 8
        Me.PicPreview.TabStop = False
        Me.PicPreview.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'timUsrUploadAgain
        '
        Me.timUsrUploadAgain.Interval = 150
        '
        'frmCommand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1158, 662)
        Me.Controls.Add(Me.PanelSync)
        Me.Controls.Add(Me.picSync)
        Me.Controls.Add(Me.PicPreview)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmCommand"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ZenmeNo Live"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.WebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSync.ResumeLayout(False)
        CType(Me.picSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents WebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CheckForUpdatesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowDisplayScreenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents timSyncAgain As System.Windows.Forms.Timer
    Friend WithEvents ImportToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZenmeNo2DatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents timFocus As System.Windows.Forms.Timer
    Friend WithEvents timPreview As System.Windows.Forms.Timer
    Friend WithEvents PanelSync As System.Windows.Forms.Panel
    Friend WithEvents picSync As System.Windows.Forms.PictureBox
    Friend WithEvents lblSyncProgress As System.Windows.Forms.Label
    Friend WithEvents progressSync As System.Windows.Forms.ProgressBar
    Friend WithEvents lblSyncFileName As System.Windows.Forms.Label
    Friend WithEvents PicPreview As System.Windows.Forms.PictureBox
    Private WithEvents BackgroundPreview As System.ComponentModel.BackgroundWorker
    Friend WithEvents BackgroundUsr As System.ComponentModel.BackgroundWorker
    Friend WithEvents CCLISongSelectSongToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents timUsrUploadAgain As System.Windows.Forms.Timer


End Class
