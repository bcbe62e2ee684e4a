''' <summary>
''' On load, points the embedded browser at WELiveUrl's portal.php page.
''' </summary>
Public Class frmPortal

    Private Sub frmPortal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AxWebBrowser1.Navigate2(WELiveUrl & "/portal.php")
    End Sub
End Class
