' Stand-in for Internet Explorer's ActiveX browser control (AxSHDocVw.AxWebBrowser and the SHDocVw
' enumerations), a renderer that can't be had here. It is plain: no HTML layout and no script engine.
' It loads a page over HTTP (through the proxy setting), shows the page's text and each <a href> as a
' clickable link, and raises the control's events the way the program's code expects them.
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Web
Imports System.Windows.Forms

Namespace SHDocVw

    ''' <summary>
    ''' Each enumeration here holds a single member, while the real SHDocVw enumerations define many
    ''' more.
    ''' </summary>
    Public Enum OLECMDID
        OLECMDID_OPTICAL_ZOOM = 63
    End Enum

    Public Enum OLECMDEXECOPT
        OLECMDEXECOPT_DONTPROMPTUSER = 2
    End Enum

End Namespace

Namespace AxSHDocVw

    Public Class DWebBrowserEvents2_NewWindow2Event
        Public ppDisp As Object
        Public cancel As Boolean
    End Class

    Public Class DWebBrowserEvents2_NewWindow3Event
        Public ppDisp As Object
        Public cancel As Boolean
        Public dwFlags As Integer
        Public bstrUrlContext As String
        Public bstrUrl As String
    End Class

    Public Class DWebBrowserEvents2_NavigateComplete2Event
        Public pDisp As Object
        Public uRL As Object
    End Class

    Public Class DWebBrowserEvents2_DocumentCompleteEvent
        Public pDisp As Object
        Public uRL As Object
    End Class

    Public Delegate Sub DWebBrowserEvents2_NewWindow2EventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NewWindow2Event)
    Public Delegate Sub DWebBrowserEvents2_NewWindow3EventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NewWindow3Event)
    Public Delegate Sub DWebBrowserEvents2_NavigateComplete2EventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_NavigateComplete2Event)
    Public Delegate Sub DWebBrowserEvents2_DocumentCompleteEventHandler(ByVal sender As Object, ByVal e As DWebBrowserEvents2_DocumentCompleteEvent)

    ' What Document.parentWindow.execScript reaches: there is no script engine, so the call is written out.
    Public Class ScriptWindow
        Public Sub execScript(ByVal code As String, ByVal language As String)
            Console.WriteLine("execScript (" & language & "): " & code)
        End Sub
    End Class

    Public Class PageDocument
        Public ReadOnly Property parentWindow() As ScriptWindow
            Get
                Return New ScriptWindow
            End Get
        End Property
    End Class

    Public Class AxWebBrowser
        Inherits Control
        Implements System.ComponentModel.ISupportInitialize

        Public Event NewWindow2 As DWebBrowserEvents2_NewWindow2EventHandler
        Public Event NewWindow3 As DWebBrowserEvents2_NewWindow3EventHandler
        Public Event NavigateComplete2 As DWebBrowserEvents2_NavigateComplete2EventHandler
        Public Event DocumentComplete As DWebBrowserEvents2_DocumentCompleteEventHandler

        Private ReadOnly Page As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .BackColor = System.Drawing.Color.White}
        Private PendingUrl As String
        Private strLocationURL As String = ""

        Public Property OcxState As AxHost.State
        Public Property OpticalZoom As Integer = 100

        Public Sub New()
            Controls.Add(Page)
        End Sub

        Public ReadOnly Property LocationURL() As String
            Get
                Return strLocationURL
            End Get
        End Property

        Public ReadOnly Property Application() As Object
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' Each read builds a new object that offers only parentWindow, whereas the real control
        ''' gives the loaded page's document object.
        ''' </summary>
        Public ReadOnly Property Document() As Object
            Get
                Return New PageDocument
            End Get
        End Property

        Public Sub Navigate2(ByVal URL As String)
            Navigate(URL)
        End Sub

        ''' <summary>
        ''' Unlike Internet Explorer's control, whose Navigate returns at once and raises
        ''' NavigateComplete2 and DocumentComplete later, this one downloads the page on the calling
        ''' thread, so the caller waits until it arrives, and both events are raised before Navigate
        ''' returns.
        ''' </summary>
        Public Sub Navigate(ByVal URL As String)
            If InvokeRequired Then
                Invoke(New Action(Of String)(AddressOf Navigate), URL)
                Return
            ElseIf Not IsHandleCreated Then
                PendingUrl = URL
                Return
            End If

            Dim html As String
            Try
                Dim client As New WebClient With {.Encoding = Encoding.UTF8}
                html = client.DownloadString(URL)
            Catch ex As Exception
                html = "<p>The page cannot be displayed: " & HttpUtility.HtmlEncode(ex.Message) & "</p>"
            End Try
            strLocationURL = URL
            ShowPage(html)

            Dim e1 As New DWebBrowserEvents2_NavigateComplete2Event With {.pDisp = Me, .uRL = URL}
            Raise(Sub() RaiseEvent NavigateComplete2(Me, e1))
            Dim e2 As New DWebBrowserEvents2_DocumentCompleteEvent With {.pDisp = Me, .uRL = URL}
            Raise(Sub() RaiseEvent DocumentComplete(Me, e2))
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            If PendingUrl IsNot Nothing Then
                BeginInvoke(New Action(Of String)(AddressOf Navigate), PendingUrl)
                PendingUrl = Nothing
            End If
        End Sub

        ''' <summary>
        ''' The zoom command is only recorded in OpticalZoom and the shown page keeps its size, and
        ''' every other command is ignored, whereas the real control carries these commands out.
        ''' </summary>
        Public Sub ExecWB(ByVal cmdID As SHDocVw.OLECMDID, ByVal cmdexecopt As SHDocVw.OLECMDEXECOPT, ByRef pvaIn As Object, ByRef pvaOut As Object)
            If cmdID = SHDocVw.OLECMDID.OLECMDID_OPTICAL_ZOOM Then OpticalZoom = CInt(pvaIn)
        End Sub

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub

        ' The page's text between links becomes labels; each <a href> becomes a link.
        Private Sub ShowPage(ByVal html As String)
            Page.Controls.Clear()
            html = Regex.Replace(html, "<(script|style|title)[^>]*>.*?</\1>", "", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
            Dim pos As Integer = 0
            For Each m As Match In Regex.Matches(html, "<a\s([^>]*)>(.*?)</a>", RegexOptions.Singleline Or RegexOptions.IgnoreCase)
                AddText(html.Substring(pos, m.Index - pos))
                pos = m.Index + m.Length
                Dim href As Match = Regex.Match(m.Groups(1).Value, "href\s*=\s*""([^""]*)""", RegexOptions.IgnoreCase)
                If Not href.Success Then Continue For
                Dim link As New LinkLabel With {.AutoSize = True, .Text = PlainText(m.Groups(2).Value)}
                Dim target As String = Resolve(HttpUtility.HtmlDecode(href.Groups(1).Value))
                Dim blank As Boolean = Regex.IsMatch(m.Groups(1).Value, "target\s*=\s*""_blank""", RegexOptions.IgnoreCase)
                AddHandler link.LinkClicked, Sub() FollowLink(target, blank)
                Page.Controls.Add(link)
            Next
            AddText(html.Substring(pos))
        End Sub

        Private Sub AddText(ByVal html As String)
            For Each line As String In Regex.Split(html, "<(?:br|/?p|/?h\d|/?div|/?li)[^>]*>", RegexOptions.IgnoreCase)
                Dim text As String = PlainText(line)
                If text <> "" Then Page.Controls.Add(New Label With {.AutoSize = True, .Text = text})
            Next
        End Sub

        Private Shared Function PlainText(ByVal html As String) As String
            Return Regex.Replace(HttpUtility.HtmlDecode(Regex.Replace(html, "<[^>]*>", "")), "\s+", " ").Trim()
        End Function

        ' Absolute links and mailto stay as the page wrote them; others are taken from the page's URL.
        Private Function Resolve(ByVal href As String) As String
            If href.Contains("://") OrElse href.StartsWith("mailto:") OrElse strLocationURL = "" Then Return href
            Return New Uri(New Uri(strLocationURL), href).ToString()
        End Function

        ' A plain link navigates this browser; target="_blank" is a request for a new window.
        Private Sub FollowLink(ByVal url As String, ByVal blank As Boolean)
            If Not blank Then
                Navigate(url)
                Return
            End If
            Dim e3 As New DWebBrowserEvents2_NewWindow3Event With {.bstrUrl = url, .bstrUrlContext = strLocationURL}
            Raise(Sub() RaiseEvent NewWindow3(Me, e3))
            If e3.cancel Then Return
            Dim e2 As New DWebBrowserEvents2_NewWindow2Event
            Raise(Sub() RaiseEvent NewWindow2(Me, e2))
            If Not e2.cancel AndAlso TypeOf e2.ppDisp Is AxWebBrowser Then
                CType(e2.ppDisp, AxWebBrowser).Navigate(url)
            End If
        End Sub

        ' As through COM, an exception thrown by a handler ends at the call and the control goes on.
        Private Shared Sub Raise(ByVal handler As Action)
            Try
                handler()
            Catch ex As Exception
                Console.Error.WriteLine(ex.ToString())
            End Try
        End Sub

    End Class

End Namespace
