Imports System.IO
Imports MILETRO

' Uploads through the upload library: database import, media upload and SongSelect import.
Public Class ImportTests

    ''' <summary>
    ''' The database is uploaded, the server stores it under the client's MAC address and import
    ''' type, and then an empty location is refused.
    ''' </summary>
    <Fact>
    Public Sub DatabaseImport_UploadsTheDatabaseAndTheServerKeepsIt()
        Run(Sub()
                Command()
                ' Random bytes make the content unique, so the stored copy can be found by
                ' comparing bytes.
                Dim database As String = TempFile("wetDB.mdb", 3000)
                Dim dialog As frmDBConvert = Forms.frmDBConvert
                dialog.Show()
                ' Calling UploadDatabase directly skips the file picker and passes the import type
                ' "WE2".
                dialog.UploadDatabase(database, "WE2")
                Assert.Equal("Upload Complete!  Please allow 5-15 mins for your database to import.", dialog.lblUploadStatus.Text)
                ' Single fails unless exactly one stored file named MAC_WE2_* has the same bytes
                ' as the upload.
                Dim kept As String = Directory.GetFiles(Path.Combine(LiveData, "databases"), LocalMACAddress & "_WE2_*").Single(Function(f) File.ReadAllBytes(f).SequenceEqual(File.ReadAllBytes(database)))
                ' The database is not world-readable where it is stored, and the server hears of it over HTTPS.
                Dim stored As String = "https://uploads.example/" & Path.GetFileName(kept).Substring(LocalMACAddress.Length + 5)
                ' A direct download of the stored file must fail with 403.
                Assert.Equal(Net.HttpStatusCode.Forbidden, CType(Assert.Throws(Of Net.WebException)(Function() New Net.WebClient().DownloadData(stored)).Response, Net.HttpWebResponse).StatusCode)
                Assert.Contains("GET https://upload.live.example/client_win_dbconvert.php?session=" & LocalMACAddress & "&", File.ReadAllText(Path.Combine(LiveData, "..", "server.log")))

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
                ' Only the last file, at 1048577 bytes, is over the 1048576-byte limit, so it is
                ' the one refused.
                Dim files As String() = {TempFile("upload-one.mp4", 5000), TempFile("upload-two.mp4", 70000), TempFile("upload-three.mp4", 3000), TempFile("upload-big.jpg", 1048577)}
                Dim output As TextWriter = Console.Out
                Dim written As New StringWriter
                ' Standard output is captured here and restored in Finally, since the program
                ' writes the library refresh script call to the console.
                Console.SetOut(written)
                Try
                    ' The open-file dialog is answered by typing all four quoted paths into it.
                    Using answers As New Modals(DialogResult.OK, "DialogForm", Sub(dialog) ChooseFiles(dialog, files))
                        ClickLink(library.AxWebBrowser1, "Upload to Videos")
                        Assert.Equal({"""upload-big.jpg"" is too large, max file size is 1024 Kb."}, answers.Texts)
                        Assert.True(WaitFor(Function() library.lblSyncFileName.Text = "Upload Complete" AndAlso library.lblUploadtoLibrary.Visible))
                        ' Checked again after the uploads finish, so no other message box appeared
                        ' while they ran.
                        Assert.Single(answers.Texts)
                    End Using
                Finally
                    Console.SetOut(output)
                End Try
                ' Take(3) skips the refused file, which must not reach the library (checked
                ' below).
                For Each sent In files.Take(3)
                    Assert.Equal(File.ReadAllBytes(sent), File.ReadAllBytes(Path.Combine(LiveData, "library", Path.GetFileName(sent))))
                    ' Each is stored under a key of its own, not overwritten by the next one sent in the same second.
                    Assert.Contains(Directory.GetFiles(Path.Combine(LiveData, "stored", "media-uploads.example")), Function(kept) File.ReadAllBytes(kept).SequenceEqual(File.ReadAllBytes(sent)))
                Next
                Assert.False(File.Exists(Path.Combine(LiveData, "library", "upload-big.jpg")))
                Assert.Contains("MediaBrowserRefresh();", written.ToString())

                ' A file gone before its upload starts: the user is told, and the queue ends.
                Dim gone As String = TempFile("upload-gone.jpg", 100)
                ' The chosen file is deleted only after the link is clicked, so it is gone by the
                ' time its upload would start.
                Using answers As New Modals(DialogResult.OK, "DialogForm", Sub(dialog) ChooseFiles(dialog, {gone}))
                    ClickLink(library.AxWebBrowser1, "Upload to Images")
                    File.Delete(gone)
                    ' The status reads "Upload Error" and no message box is expected, which Single
                    ' confirms below.
                    Assert.True(WaitFor(Function() library.lblSyncFileName.Text = "Upload Error" AndAlso library.lblUploadtoLibrary.Visible))
                    Assert.Single(answers.Texts)
                End Using
            End Sub)
    End Sub

    <Fact>
    Public Sub SongSelectImport_SendsChosenUsrFilesInTurnAndRefusesTooLargeOnes()
        Run(Sub()
                Dim window As frmCommand = Command()
                ' 21000 bytes is accepted and 21001 refused; 21000 / 1024 = 20.508, which is shown
                ' as 20.51 Kb.
                Dim files As String() = {TempFile("amazing.usr", 800), TempFile("holy.usr", 21000), TempFile("long.usr", 21001)}
                Using answers As New Modals(DialogResult.OK, "DialogForm", Sub(dialog) ChooseFiles(dialog, files))
                    window.CCLISongSelectSongToolStripMenuItem.PerformClick()
                    Assert.True(WaitFor(Function() answers.Texts.Contains("Import Complete.")))
                    ' The refusal comes before "Import Complete.", and the two accepted files are
                    ' still sent.
                    Assert.Equal({"""long.usr"" is too large, max file size is 20.51 Kb.", "Import Complete."}, answers.Texts)
                End Using
                For Each sent In files.Take(2)
                    ' Each imported file is stored under the MAC address followed by an underscore
                    ' and the file name.
                    Assert.Equal(File.ReadAllBytes(sent), File.ReadAllBytes(Path.Combine(LiveData, "songselect", LocalMACAddress & "_" & Path.GetFileName(sent))))
                Next
            End Sub)
    End Sub

End Class
