Imports System.Runtime.InteropServices
Imports System.Diagnostics.Process
Imports System.IO

Module modPublic

    <Flags> _
  Public Enum SetWindowPosFlags As UInteger
        ''' <summary>
        ''' If the calling thread and the thread that owns the window are attached to different input queues, 
        ''' the system posts the request to the thread that owns the window. This prevents the calling thread from 
        ''' blocking its execution while other threads process the request.
        ''' </summary>
        SynchronousWindowPosition = &H4000
        ''' <summary>
        ''' Prevents generation of the WM_SYNCPAINT message.
        ''' </summary>
        DeferErase = &H2000
        ''' <summary>
        ''' Draws a frame (defined in the window's class description) around the window.
        ''' </summary>
        DrawFrame = &H20
        ''' <summary>
        ''' Applies new frame styles set using the SetWindowLong function. Sends a WM_NCCALCSIZE message to 
        ''' the window, even if the window's size is not being changed. If this flag is not specified, 
        ''' WM_NCCALCSIZE is sent only when the window's size is being changed.
        ''' </summary>
        FrameChanged = &H20
        ''' <summary>
        ''' Hides the window.
        ''' </summary>
        HideWindow = &H80
        ''' <summary>
        ''' Does not activate the window. If this flag is not set, the window is activated and moved to the 
        ''' top of either the topmost or non-topmost group (depending on the setting of the hWndInsertAfter 
        ''' parameter).
        ''' </summary>
        DoNotActivate = &H10
        ''' <summary>
        ''' Discards the entire contents of the client area. If this flag is not specified, the valid 
        ''' contents of the client area are saved and copied back into the client area after the window is 
        ''' sized or positioned.
        ''' </summary>
        DoNotCopyBits = &H100
        ''' <summary>
        ''' Retains the current position (ignores X and Y parameters).
        ''' </summary>
        IgnoreMove = &H2
        ''' <summary>
        ''' Does not change the owner window's position in the Z order.
        ''' </summary>
        DoNotChangeOwnerZOrder = &H200
        ''' <summary>
        ''' Does not redraw changes. If this flag is set, no repainting of any kind occurs. This applies to 
        ''' the client area, the nonclient area (including the title bar and scroll bars), and any part of 
        ''' the parent window uncovered as a result of the window being moved. When this flag is set, the 
        ''' application must explicitly invalidate or redraw any parts of the window and parent window that 
        ''' need redrawing.
        ''' </summary>
        DoNotRedraw = &H8
        ''' <summary>
        ''' Same as the SWP_NOOWNERZORDER flag.
        ''' </summary>
        DoNotReposition = &H200
        ''' <summary>
        ''' Prevents the window from receiving the WM_WINDOWPOSCHANGING message.
        ''' </summary>
        DoNotSendChangingEvent = &H400
        ''' <summary>
        ''' Retains the current size (ignores the cx and cy parameters).
        ''' </summary>
        IgnoreResize = &H1
        ''' <summary>
        ''' Retains the current Z order (ignores the hWndInsertAfter parameter).
        ''' </summary>
        IgnoreZOrder = &H4
        ''' <summary>
        ''' Displays the window.
        ''' </summary>
        ShowWindow = &H40
    End Enum

    'Declaring the public variables for the server info
    Public WELiveTitle As String
    Public WELiveVersion As String
    Public WELiveUrl As String
    Public WELiveServer As String
    Public WELiveUploadServer As String
    Public WELiveUploadMaxFileSize As Integer

    'Declaring the global variables
    Public LocalMACAddress
    Public DisplayZoom As Integer
    Public frmDisplay01State As Boolean
    Public blnShowingPowerPoint As Boolean
    Public Display1Top As Integer
    Public Display1Left As Integer
    Public Display1Width As Integer
    Public Display1Height As Integer
    Public PPview As New Process

    Public SyncLocalPath As String
    Public blnRestarting As Boolean

    Public UpdatesSilent As Boolean = True

    Public Sub SetSyncLibLocation()

        'If the setting is default...
        If My.Settings.SyncSetting = "default" Then
            SyncLocalPath = Environment.GetEnvironmentVariable("public") & "\WELiveLib\"
            'Checking that the directory exists.. if not create it
            If (Not System.IO.Directory.Exists(SyncLocalPath)) Then
                System.IO.Directory.CreateDirectory(SyncLocalPath)
                'Setting the folder attributes as hidden
                File.SetAttributes(SyncLocalPath, FileAttributes.Hidden)
            End If
            'If the setting is custom.....
        ElseIf My.Settings.SyncSetting = "custom" Then
            SyncLocalPath = My.Settings.SyncLocation & "\"
            'If the setting is off....
        ElseIf My.Settings.SyncSetting = "off" Then
            SyncLocalPath = ""
        End If

    End Sub


    'Declaring the function to obtain the mac address of the local NIC
    Friend Function GetMACAddress() As String
        Dim nics() As Net.NetworkInformation.NetworkInterface = Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
        Dim nic As Net.NetworkInformation.NetworkInterface
        For Each nic In nics
            If (nic.GetPhysicalAddress.ToString <> "") Then
                Return nic.GetPhysicalAddress.ToString
            End If
        Next
        Return ""
    End Function

    Public Function FormatFileSize(ByVal FileSizeBytes As Long) As String
        'create an array with the possible sizes
        Dim MySize() As String = {"b", "Kb", "Mb", "Gb"}
        'holds the converted number
        Dim NormalisedSize As Decimal
        Dim MyCount As Integer = 0

        NormalisedSize = FileSizeBytes

        Do While NormalisedSize > 1024

            NormalisedSize = Decimal.Round(NormalisedSize / 1024, 2)
            MyCount = MyCount + 1

            If MyCount >= MySize.Length - 1 Then
                'Avoid overflowing the Array 
                Exit Do
            End If
        Loop

        Return NormalisedSize.ToString & " " & MySize(MyCount)
    End Function

    Public Sub Delay(ByVal dblSecs As Double)

        Dim endTime As Date

        endTime = Now.AddSeconds(dblSecs)
        Do Until Now > endTime
            Application.DoEvents()
        Loop

    End Sub

    Public Function TimeToUnix(ByVal dteDate As DateTime) As String

        dteDate = dteDate.ToUniversalTime()

        Return DateDiff(DateInterval.Second, #1/1/1970#, dteDate, _
            FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
    End Function

End Module
