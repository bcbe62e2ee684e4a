Imports System.IO
Imports MILETRO

' Uploads through the upload library: database import, media upload and SongSelect import.
Public Class ImportTests

    <Fact>
    Public Sub DatabaseImport_UploadsTheDatabaseAndTheServerKeepsIt()
        Run(Sub()
                Command()
                Dim database As String = TempFile("wetDB.mdb", 3000)
                Dim dialog As frmDBConvert = Forms.frmDBConvert
                dialog.Show()
                dialog.UploadDatabase(database, "WE2")
                Assert.Equal("Upload Complete!  Please allow 5-15 mins for your database to import.", dialog.lblUploadStatus.Text)
                Assert.Contains(Directory.GetFiles(Path.Combine(LiveData, "databases"), LocalMACAddress & "_WE2_*"),
                                Function(kept) File.ReadAllBytes(kept).SequenceEqual(File.ReadAllBytes(database)))

                dialog.txtDBLocation.Text = ""
                Using answers As New Modals()
                    dialog.Upload_Button.PerformClick()
                    Assert.Equal({"Please select a database."}, answers.Texts)
                End Using
                dialog.Close()
            End Sub)
    End Sub

    <Fact>
    Public Sub UploadMedia_SendsChosenFilesInTurnRefusesTooLargeOnesAndRefreshesTheLibrary()
        Run(Sub()
                ClickLink(Command().WebBrowser1, "Media library")
                Dim library As frmLibrary = Forms.frmLibrary
                Dim files As String() = {TempFile("upload-one.jpg", 5000), TempFile("upload-two.mp4", 70000), TempFile("upload-big.jpg", 1048577)}
                Dim output As TextWriter = Console.Out
                Dim written As New StringWriter
                Console.SetOut(written)
                Try
                    Using answers As New Modals(DialogResult.OK, "DialogForm", Sub(dialog) ChooseFiles(dialog, files))
                        ClickLink(library.AxWebBrowser1, "Upload to Videos")
                        Assert.Equal({"""upload-big.jpg"" is too large, max file size is 1024 Kb."}, answers.Texts)
                        Assert.True(WaitFor(Function() library.lblSyncFileName.Text = "Upload Complete" AndAlso library.lblUploadtoLibrary.Visible))
                        Assert.Single(answers.Texts)
                    End Using
                Finally
                    Console.SetOut(output)
                End Try
                For Each sent In files.Take(2)
                    Assert.Equal(File.ReadAllBytes(sent), File.ReadAllBytes(Path.Combine(LiveData, "library", Path.GetFileName(sent))))
                Next
                Assert.False(File.Exists(Path.Combine(LiveData, "library", "upload-big.jpg")))
                Assert.Contains("MediaBrowserRefresh();", written.ToString())
            End Sub)
    End Sub

    <Fact>
    Public Sub SongSelectImport_SendsChosenUsrFilesInTurnAndRefusesTooLargeOnes()
        Run(Sub()
                Dim window As frmCommand = Command()
                Dim files As String() = {TempFile("amazing.usr", 800), TempFile("holy.usr", 21000), TempFile("long.usr", 21001)}
                Using answers As New Modals(DialogResult.OK, "DialogForm", Sub(dialog) ChooseFiles(dialog, files))
                    window.CCLISongSelectSongToolStripMenuItem.PerformClick()
                    Assert.True(WaitFor(Function() answers.Texts.Contains("Import Complete.")))
                    Assert.Equal({"""long.usr"" is too large, max file size is 20.51 Kb.", "Import Complete."}, answers.Texts)
                End Using
                For Each sent In files.Take(2)
                    Assert.Equal(File.ReadAllBytes(sent), File.ReadAllBytes(Path.Combine(LiveData, "songselect", LocalMACAddress & "_" & Path.GetFileName(sent))))
                Next
            End Sub)
    End Sub

End Class
