''' <summary>
''' Closes this control form along with the PPview viewer. When the form becomes visible it
''' subscribes to PPview.Exited, whose handler queues Close through BeginInvoke. End Show kills the
''' viewer, ignoring any error, and closes. Closing unsubscribes and clears blnShowingPowerPoint.
''' </summary>
Public Class frmPPControls

    Private Sub frmPPControls_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Visible Then AddHandler PPview.Exited, AddressOf PPview_Exited
    End Sub

    ' The viewer runs on its own; when it exits, the controls go with it.
    Private Sub PPview_Exited(ByVal sender As Object, ByVal e As System.EventArgs)
        Try : BeginInvoke(New MethodInvoker(AddressOf Close)) : Catch : End Try
    End Sub

    Private Sub cmdEndShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEndShow.Click
        Try : PPview.Kill() : Catch : End Try
        Me.Close()
    End Sub

    Private Sub frmPPControls_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler PPview.Exited, AddressOf PPview_Exited
        blnShowingPowerPoint = False
    End Sub
End Class
