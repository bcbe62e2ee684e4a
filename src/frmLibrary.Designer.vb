<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLibrary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLibrary))
        Me.AxWebBrowser1 = New AxSHDocVw.AxWebBrowser()
        Me.lblSyncFileName = New System.Windows.Forms.Label()
        Me.lblSyncProgress = New System.Windows.Forms.Label()
        Me.progressSync = New System.Windows.Forms.ProgressBar()
        Me.PanelSync = New System.Windows.Forms.Panel()
        Me.lblUploadtoLibrary = New System.Windows.Forms.Label()
        Me.lblCancel = New System.Windows.Forms.LinkLabel()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.BackgroundUpload = New System.ComponentModel.BackgroundWorker()
        Me.timUploadAgain = New System.Windows.Forms.Timer(Me.components)
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSync.SuspendLayout()
        Me.SuspendLayout()
        '
        'AxWebBrowser1
        '
        Me.AxWebBrowser1.Dock = System.Windows.Forms.DockStyle.Top
        Me.AxWebBrowser1.Enabled = True
        Me.AxWebBrowser1.Location = New System.Drawing.Point(0, 0)
        Me.AxWebBrowser1.OcxState = CType(resources.GetObject("AxWebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxWebBrowser1.Size = New System.Drawing.Size(1001, 471)
        Me.AxWebBrowser1.TabIndex = 0
        '
        'lblSyncFileName
        '
        Me.lblSyncFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSyncFileName.BackColor = System.Drawing.Color.Transparent
        Me.lblSyncFileName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncFileName.ForeColor = System.Drawing.Color.Black
        Me.lblSyncFileName.Location = New System.Drawing.Point(558, 2)
        Me.lblSyncFileName.Name = "lblSyncFileName"
        Me.lblSyncFileName.Size = New System.Drawing.Size(399, 17)
        Me.lblSyncFileName.TabIndex = 8
        Me.lblSyncFileName.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSyncProgress
        '
        Me.lblSyncProgress.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSyncProgress.BackColor = System.Drawing.Color.Transparent
        Me.lblSyncProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSyncProgress.ForeColor = System.Drawing.Color.Black
        Me.lblSyncProgress.Location = New System.Drawing.Point(3, 2)
        Me.lblSyncProgress.Name = "lblSyncProgress"
        Me.lblSyncProgress.Size = New System.Drawing.Size(296, 17)
        Me.lblSyncProgress.TabIndex = 6
        Me.lblSyncProgress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'progressSync
        '
        Me.progressSync.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.progressSync.Location = New System.Drawing.Point(0, 21)
        Me.progressSync.Name = "progressSync"
        Me.progressSync.Size = New System.Drawing.Size(1001, 17)
        Me.progressSync.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.progressSync.TabIndex = 4
        Me.progressSync.Visible = False
        '
        'PanelSync
        '
        Me.PanelSync.BackColor = System.Drawing.Color.White
        Me.PanelSync.Controls.Add(Me.lblUploadtoLibrary)
        Me.PanelSync.Controls.Add(Me.lblCancel)
        Me.PanelSync.Controls.Add(Me.lblSyncFileName)
        Me.PanelSync.Controls.Add(Me.lblSyncProgress)
        Me.PanelSync.Controls.Add(Me.progressSync)
        Me.PanelSync.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSync.Location = New System.Drawing.Point(0, 526)
        Me.PanelSync.Name = "PanelSync"
        Me.PanelSync.Size = New System.Drawing.Size(1001, 38)
        Me.PanelSync.TabIndex = 7
        '
        'lblUploadtoLibrary
        '
        Me.lblUploadtoLibrary.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblUploadtoLibrary.BackColor = System.Drawing.Color.Transparent
        Me.lblUploadtoLibrary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUploadtoLibrary.ForeColor = System.Drawing.Color.Green
        Me.lblUploadtoLibrary.Location = New System.Drawing.Point(12, 12)
        Me.lblUploadtoLibrary.Name = "lblUploadtoLibrary"
        Me.lblUploadtoLibrary.Size = New System.Drawing.Size(296, 17)
        Me.lblUploadtoLibrary.TabIndex = 9
        Me.lblUploadtoLibrary.Text = "Ready."
        Me.lblUploadtoLibrary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCancel
        '
        Me.lblCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblCancel.AutoSize = True
        Me.lblCancel.Location = New System.Drawing.Point(958, 3)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Size = New System.Drawing.Size(40, 13)
        Me.lblCancel.TabIndex = 8
        Me.lblCancel.TabStop = True
        Me.lblCancel.Text = "Cancel"
        Me.lblCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblCancel.Visible = False
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        Me.OpenFileDialog1.Multiselect = True
        '
        'BackgroundUpload
        '
        Me.BackgroundUpload.WorkerSupportsCancellation = True
        '
        'timUploadAgain
        '
        Me.timUploadAgain.Interval = 150
        '
        'frmLibrary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1001, 564)
        Me.Controls.Add(Me.PanelSync)
        Me.Controls.Add(Me.AxWebBrowser1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLibrary"
        Me.Text = "Media Library | Worship Extreme Live"
        CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSync.ResumeLayout(False)
        Me.PanelSync.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents AxWebBrowser1 As AxSHDocVw.AxWebBrowser
    Friend WithEvents lblSyncFileName As System.Windows.Forms.Label
    Friend WithEvents lblSyncProgress As System.Windows.Forms.Label
    Friend WithEvents progressSync As System.Windows.Forms.ProgressBar
    Friend WithEvents PanelSync As System.Windows.Forms.Panel
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblCancel As System.Windows.Forms.LinkLabel
    Friend WithEvents lblUploadtoLibrary As System.Windows.Forms.Label
    Friend WithEvents BackgroundUpload As System.ComponentModel.BackgroundWorker
    Friend WithEvents timUploadAgain As System.Windows.Forms.Timer
End Class
