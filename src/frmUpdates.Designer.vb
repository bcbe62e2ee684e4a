<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdates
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdates))
        Me.cmdDownloadUpdate = New System.Windows.Forms.Button()
        Me.lblUpdateAvailable = New System.Windows.Forms.Label()
        Me.cmdLater = New System.Windows.Forms.Button()
        Me.picIcon = New System.Windows.Forms.PictureBox()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.progDownload = New System.Windows.Forms.ProgressBar()
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdDownloadUpdate
        '
        Me.cmdDownloadUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDownloadUpdate.Location = New System.Drawing.Point(151, 60)
        Me.cmdDownloadUpdate.Name = "cmdDownloadUpdate"
        Me.cmdDownloadUpdate.Size = New System.Drawing.Size(200, 32)
        Me.cmdDownloadUpdate.TabIndex = 1
        Me.cmdDownloadUpdate.Text = "Download and Install"
        Me.cmdDownloadUpdate.UseVisualStyleBackColor = True
        '
        'lblUpdateAvailable
        '
        Me.lblUpdateAvailable.AutoSize = True
        Me.lblUpdateAvailable.Font = New System.Drawing.Font("Verdana", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUpdateAvailable.Location = New System.Drawing.Point(146, 9)
        Me.lblUpdateAvailable.Name = "lblUpdateAvailable"
        Me.lblUpdateAvailable.Size = New System.Drawing.Size(211, 29)
        Me.lblUpdateAvailable.TabIndex = 2
        Me.lblUpdateAvailable.Text = "Update Available"
        '
        'cmdLater
        '
        Me.cmdLater.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdLater.Location = New System.Drawing.Point(377, 60)
        Me.cmdLater.Name = "cmdLater"
        Me.cmdLater.Size = New System.Drawing.Size(200, 32)
        Me.cmdLater.TabIndex = 3
        Me.cmdLater.Text = "Later"
        Me.cmdLater.UseVisualStyleBackColor = True
        '
        'picIcon
        '
        Me.picIcon.Image = CType(resources.GetObject("picIcon.Image"), System.Drawing.Image)
        Me.picIcon.Location = New System.Drawing.Point(12, 12)
        Me.picIcon.Name = "picIcon"
        Me.picIcon.Size = New System.Drawing.Size(128, 128)
        Me.picIcon.TabIndex = 13
        Me.picIcon.TabStop = False
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.Location = New System.Drawing.Point(148, 105)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 13)
        Me.lblStatus.TabIndex = 14
        '
        'BackgroundWorker1
        '
        Me.BackgroundWorker1.WorkerSupportsCancellation = True
        '
        'progDownload
        '
        Me.progDownload.Location = New System.Drawing.Point(151, 60)
        Me.progDownload.Name = "progDownload"
        Me.progDownload.Size = New System.Drawing.Size(426, 32)
        Me.progDownload.TabIndex = 15
        Me.progDownload.Visible = False
        '
        'frmUpdates
        '
        Me.AcceptButton = Me.cmdDownloadUpdate
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 153)
        Me.Controls.Add(Me.progDownload)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.picIcon)
        Me.Controls.Add(Me.cmdLater)
        Me.Controls.Add(Me.lblUpdateAvailable)
        Me.Controls.Add(Me.cmdDownloadUpdate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdates"
        Me.Text = "Worship Extreme Updates"
        CType(Me.picIcon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdDownloadUpdate As System.Windows.Forms.Button
    Friend WithEvents lblUpdateAvailable As System.Windows.Forms.Label
    Friend WithEvents cmdLater As System.Windows.Forms.Button
    Friend WithEvents picIcon As System.Windows.Forms.PictureBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents progDownload As System.Windows.Forms.ProgressBar
End Class
