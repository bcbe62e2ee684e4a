Imports System.Collections.Concurrent
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports MILETRO

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs every test on one UI thread, as the program runs on its own, so that the My.Forms default
' instances are the ones the program's own code reaches.
Friend Module Ui
    Private ReadOnly Work As New BlockingCollection(Of Action)
    Private UiThread As Thread
    Friend Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Public ReadOnly LiveData As String = Environment.GetEnvironmentVariable("LIVE_DATA")

    Function Forms() As MILETRO.My.MyProject.MyForms
        Return MILETRO.My.MyProject.Forms
    End Function

    Function Settings() As MILETRO.My.MySettings
        Return MILETRO.My.MySettings.Default
    End Function

    Sub Run(ByVal body As Action)
        SyncLock Work
            If UiThread Is Nothing Then
                UiThread = New Thread(Sub()
                                          For Each job In Work.GetConsumingEnumerable()
                                              job()
                                          Next
                                      End Sub) With {.IsBackground = True}
                UiThread.SetApartmentState(ApartmentState.STA)
                UiThread.Start()
            End If
        End SyncLock
        Dim failure As Exception = Nothing
        Using done As New ManualResetEventSlim
            Work.Add(Sub()
                         Try
                             body()
                         Catch ex As Exception
                             failure = ex
                         End Try
                         done.Set()
                     End Sub)
            ' A message box that the test did not expect would hold the UI thread for ever: close it and fail.
            While Not done.Wait(TimeSpan.FromSeconds(60))
                For Each box In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                    failure = New Exception("Unanswered message box: " & MessageText(box))
                    box.BeginInvoke(New Action(AddressOf box.Close))
                Next
            End While
        End Using
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub

    Function MessageText(ByVal box As Form) As String
        Return CStr(box.GetType().GetField("msgbox_text", Hidden).GetValue(box))
    End Function

    ' Lets the program's timers, invokes and threads go on until the condition holds.
    Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim until As Date = Now.AddSeconds(seconds)
        While Not condition()
            If Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        End While
        Return True
    End Function

    ' The command window, shown and connected as the program starts it, on the page named.
    Function Command(Optional ByVal page As String = "command.php") As frmCommand
        If SyncLocalPath Is Nothing Then SetSyncLibLocation()
        Dim form As frmCommand = Forms.frmCommand
        If Not form.Visible Then form.Show()
        Assert.True(WaitFor(Function() form.WebBrowser1.LocationURL <> ""))
        If Not form.WebBrowser1.LocationURL.EndsWith(page) Then form.WebBrowser1.Navigate(WELiveUrl & "/" & page)
        Return form
    End Function

    Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault()
    End Function

    ' Clicks a link of the browser stand-in's page, as a user would.
    Sub ClickLink(ByVal browser As AxSHDocVw.AxWebBrowser, ByVal text As String)
        Dim link As LinkLabel = browser.Controls(0).Controls.OfType(Of LinkLabel)().First(Function(l) l.Text = text)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Hidden).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})
    End Sub

    ' Raises the browser's NewWindow3 event, as the web app does when it opens a window.
    Function RaiseNewWindow3(ByVal browser As AxSHDocVw.AxWebBrowser, ByVal url As String) As AxSHDocVw.DWebBrowserEvents2_NewWindow3Event
        Dim e As New AxSHDocVw.DWebBrowserEvents2_NewWindow3Event With {.bstrUrl = url}
        CType(GetType(AxSHDocVw.AxWebBrowser).GetField("NewWindow3Event", Hidden).GetValue(browser), AxSHDocVw.DWebBrowserEvents2_NewWindow3EventHandler)(browser, e)
        Return e
    End Function

    ' Answers an open-file dialog with the files given, typed into it as a user would.
    Sub ChooseFiles(ByVal dialogForm As Form, ByVal files As String())
        Dim dialog As Object = dialogForm.GetType().GetField("owner", Hidden).GetValue(dialogForm)
        CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(dialog), ComboBox).Text = String.Join(" ", files.Select(Function(f) """" & f & """"))
        CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(dialog), Button).PerformClick()
    End Sub

    Function TempFile(ByVal name As String, ByVal size As Integer) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "miletro-tests")
        Directory.CreateDirectory(folder)
        Dim bytes(size - 1) As Byte
        Call New Random().NextBytes(bytes)
        File.WriteAllBytes(Path.Combine(folder, name), bytes)
        Return Path.Combine(folder, name)
    End Function
End Module

' Answers the modal windows the program opens while it is in use: message boxes get the answer
' given and their texts are kept; a dialog of the type named goes to the handler given.
Friend Class Modals
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly Answer As DialogResult
    Private ReadOnly DialogType As String
    Private ReadOnly OnDialog As Action(Of Form)
    Private ReadOnly Handled As New HashSet(Of Form)
    Private WithEvents Watch As New System.Windows.Forms.Timer With {.Interval = 50}

    Sub New(Optional ByVal answer As DialogResult = DialogResult.OK, Optional ByVal dialogType As String = Nothing, Optional ByVal onDialog As Action(Of Form) = Nothing)
        Me.Answer = answer
        Me.DialogType = dialogType
        Me.OnDialog = onDialog
        Watch.Start()
    End Sub

    Private Sub Watch_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Watch.Tick
        For Each form As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            If Handled.Contains(form) OrElse Not form.Visible Then Continue For
            If form.GetType().Name = "MessageBoxForm" Then
                Handled.Add(form)
                Texts.Add(MessageText(form))
                form.BeginInvoke(New Action(Sub() form.DialogResult = Answer))
            ElseIf form.GetType().Name = DialogType Then
                Handled.Add(form)
                OnDialog(form)
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Watch.Dispose()
    End Sub
End Class
