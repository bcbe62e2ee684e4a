Option Strict On
Public Class frmStartup

    Private Sub frmStartup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Top = -5600
        frmCommand.Show()
    End Sub
End Class
