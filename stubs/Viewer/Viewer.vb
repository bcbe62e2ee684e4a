' Stand-in for PowerPoint and its viewer, a host program that can't be had here: it shows a window
' naming the presentation it was given (/s "file" /F) until it is ended.
Imports System.Windows.Forms

Module Viewer
    Sub Main(ByVal args As String())
        Dim show As New Form With {.Text = "Presentation viewer (stand-in)", .Width = 640, .Height = 200}
        show.Controls.Add(New Label With {.Dock = DockStyle.Fill, .Text = "Showing: " & String.Join(" ", args)})
        Application.Run(show)
    End Sub
End Module
