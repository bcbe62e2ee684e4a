' Stand-in for the client's update installer, which can't be had here: its only act is to say that it ran.
Module Installer
    Sub Main(ByVal args As String())
        Console.WriteLine("Client update installer (stand-in) ran.")
    End Sub
End Module
