Public NotInheritable Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Set the title of the form.

        Dim ApplicationTitle As String
        ' With a blank title the fallback drops everything from the last dot, so an assembly name
        ' of "My.Client" gives the title "About My".
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format("About {0}", ApplicationTitle)
        ' Initialize all of the text displayed on the About Box.
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName + " (www.vendor.example)"
        Me.LabelVersion.Text = String.Format("Client Version: {0}", My.Application.Info.Version.ToString)
        Me.LabelLiveVersion.Text = String.Format("Live Version: {0}", WELiveVersion)
        Me.LabelLiveServer.Text = String.Format("Live Server: {0}", WELiveServer)

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.Close()
    End Sub

    Private Sub TableLayoutPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Private Sub LabelProductName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
End Class
