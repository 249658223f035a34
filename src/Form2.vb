' Runs a full-window scoreboard that shows event, heat, per-lane and footer data decoded from
' console messages framed by SOH, STX and EOT bytes. Load picks one input source: a recorded file,
' the console COM port (optionally relayed to and from a second display port), a scripted demo or
' a static test pattern. A 95 ms timer then reads that source, and bytes pass through processBytes
' into processUpdate, which maps the last four digits of each control code to a named label inside
' a container built by initializeLayout. With broadcast on, each label change is also written into
' a shared concurrent dictionary that a PostData object posts every second from a thread-pool
' timer, and the action key there is set to sync or stop depending on whether the race clock label
' is still changing. Closing blanks that state, stops the timers and releases the ports and log
' writer.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading


Public Class Form2
    ''' <summary>
    ''' Tick periods in milliseconds: the main polling tick, the once-a-minute F15 keystroke, the
    ''' sync heartbeat and the clock-stall check; broadcastInterval is the period of the thread-pool
    ''' post timer.
    ''' </summary>
    Const myMainTimerInterval As Integer = 95
    Const myKeyboardTimerInterval As Integer = 60000
    Const myHeartbeatTimerInterval As Integer = 10000
    Const myClockCheckTimerInterval As Integer = 150
    Const broadcastInterval As Integer = 1000
    ''' <summary>
    ''' Last window state seen by SizeChanged, used to tell a maximize or restore apart from a plain
    ''' resize.
    ''' </summary>
    Dim wLastFormState As FormWindowState
    ''' <summary>
    ''' Set once initializeLayout has created every container and label; resizeLayout does nothing
    ''' before then, since the named controls would not yet exist.
    ''' </summary>
    Dim form2Built As Boolean = False
    WithEvents myMainTimer As New System.Windows.Forms.Timer
    WithEvents myKeyboardTimer As New System.Windows.Forms.Timer
    WithEvents myHeartbeatTimer As New System.Windows.Forms.Timer
    WithEvents myClockCheckTimer As New System.Windows.Forms.Timer
    ' Empty, not Nothing, so that an EOT that comes before any SOH or STX, as when a running
    ' console is joined mid-message, is ignored by processUpdate.
    Dim messageControl As String = ""
    Dim messageText As String = ""
    ''' <summary>
    ''' Framing state kept across calls to processBytes, so a message split between two serial reads
    ''' or two ticks is still joined.
    ''' </summary>
    Dim inControl As Boolean = False
    Dim inText As Boolean = False
    Dim writer As BinaryWriter
    ''' <summary>
    ''' Read position in fileBytes; it persists across ticks so file playback resumes where the
    ''' previous tick stopped.
    ''' </summary>
    Dim byteCount As ULong
    Dim loggingStream As String = ""
    Dim consoleComPort, displayComPort As SerialPort
    Dim startTime, lastSyncTime As DateTime
    Dim fileBytes() As Byte
    ''' <summary>
    ''' Set by processUpdate when a clock message is decoded during file playback; it ends the
    ''' current tick's byte loop.
    ''' </summary>
    Dim fileClockTicked As Boolean = False
    Dim testpattern As Boolean = False
    Dim numLines As Integer
    Dim demo, logging, readFile, passthrough, broadcast As Boolean
    Dim broadcastChannel, broadcastDescription, broadcastRequestor As String
    ''' <summary>
    ''' True only when the console COM port is the input; timerUpdates polls the ports only then.
    ''' </summary>
    Dim RTD As Boolean = False
    Dim formPalette As Palette
    Dim postTimer As Threading.Timer
    ''' <summary>
    ''' Label values and the action key shared with PostData, whose postState runs on a thread-pool
    ''' thread, hence the concurrent dictionary. Keys are a container name and a label name joined
    ''' by a dot, such as l3.s.
    ''' </summary>
    Dim state As New Concurrent.ConcurrentDictionary(Of String, String)
    ''' <summary>
    ''' Time of the last change of the header clock label; ClockCheckTimerTick compares against it
    ''' to detect a stalled clock.
    ''' </summary>
    Dim lastClockUpdate As DateTime
    Dim clockRunning As Boolean = False
    ''' <summary>
    ''' Set only at the end of a Load that got through every step, so Closed skips all cleanup after
    ''' an early exit.
    ''' </summary>
    Dim initialized As Boolean = False
    ''' <summary>
    ''' SOH starts the control part of a message, STX starts its text part and EOT ends it.
    ''' </summary>
    Const SOH As Byte = 1
    Const STX As Byte = 2
    Const EOT As Byte = 4

    ''' <summary>
    ''' Only stores the options; nothing opens or starts until Load, which reads these fields to
    ''' choose the input source.
    ''' </summary>
    Public Sub New(testFlag As Boolean, demoFlag As Boolean, loggingFlag As Boolean, readFileFlag As Boolean, passthroughFlag As Boolean, broadcastFlag As Boolean, _
                   bChannel As String, bDesc As String, bRequestor As String, lines As Integer, p As Palette)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        testpattern = testFlag
        demo = demoFlag
        logging = loggingFlag
        readFile = readFileFlag
        passthrough = passthroughFlag
        broadcast = broadcastFlag
        broadcastChannel = bChannel
        broadcastDescription = bDesc
        broadcastRequestor = bRequestor
        numLines = lines
        formPalette = p

    End Sub
    ''' <summary>
    ''' Picks the input source with readFile first, then the console port unless demo or test
    ''' pattern is set; demo and test pattern need no setup here because timerUpdates runs them on
    ''' each tick. Once the source is ready it builds the layout, starts the timers and, for
    ''' broadcast, posts the layout before starting the posting timer.
    ''' </summary>
    Private Sub Form2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        RTD = False                             'Usually, data from an RTD (Real Time Display)
        ' computer will be passed into the program through a COM port
        initialized = False

        If readFile Then                        'But can also program reads data from an input file
            Try
                fileBytes = My.Computer.FileSystem.ReadAllBytes(AppState.fileName)
            Catch ex As Exception
                MessageBox.Show("Cannot read file from disk. " & ex.Message)
                ' Leaving here keeps initialized False and starts no timers, so the form stays
                ' open but idle and Closed does no cleanup.
                Exit Sub
            End Try
        ElseIf Not demo And Not testpattern Then
            RTD = True
            Try
                ' Console and display ports are both opened at 19200 baud, no parity, 8 data bits.
                consoleComPort = My.Computer.Ports.OpenSerialPort(AppState.consoleComPortName, 19200, Parity.None, 8)
            Catch ex As Exception
                MsgBox("Error opening input Console COM port. " & ex.Message)
                Me.Close()
                Exit Sub
            End Try
            If passthrough Then
                Try
                    displayComPort = My.Computer.Ports.OpenSerialPort(AppState.displayComPortName, 19200, Parity.None, 8)
                Catch ex As Exception
                    MsgBox("Error opening output RTD/Display COM port. " & ex.Message)
                    ' Closed skips its cleanup after an early exit, so the console port is closed here.
                    consoleComPort.Close()
                    Me.Close()
                    Exit Sub
                End Try
            End If
        End If

        If logging Then
            ' The log name holds the local date and time to the second, in the logPath folder;
            ' CreateNew makes Open throw rather than overwrite an existing file.
            loggingStream = AppState.logPath & "\SkyBoard-" & Now.ToString("ddMMyhhmmss") & ".dat"
            writer = New BinaryWriter(File.Open(loggingStream, FileMode.CreateNew))
        End If

        initializeLayout()

        ' Start of the run, used by runDemoScript as the zero of its scripted clock.
        startTime = DateTime.UtcNow

        myMainTimer.Interval = myMainTimerInterval
        myMainTimer.Start()
        myKeyboardTimer.Interval = myKeyboardTimerInterval
        myKeyboardTimer.Start()

        If broadcast Then
            Dim p As New PostData(broadcastChannel, broadcastDescription, broadcastRequestor, state)
            ' If the layout cannot be posted, broadcast is switched off for the whole session, so
            ' updateLabel, stopTimers and Closed all skip their broadcast steps.
            If Not p.postLayout(numLines, formPalette) Then
                broadcast = False
            Else
                ' The post timer first fires one interval after this call and then once per
                ' interval on a thread-pool thread, reading state while the UI thread keeps
                ' writing it.
                postTimer = New Threading.Timer(AddressOf p.postState, p, broadcastInterval, broadcastInterval)
                myHeartbeatTimer.Interval = myHeartbeatTimerInterval
                myHeartbeatTimer.Start()
                myClockCheckTimer.Interval = myClockCheckTimerInterval
                myClockCheckTimer.Start()
            End If
        End If
        initialized = True
    End Sub

    ''' <summary>
    ''' Heartbeat and clock-check timers are stopped only when broadcast is on, because only then
    ''' were they started.
    ''' </summary>
    Private Sub stopTimers()
        myMainTimer.Stop()
        myKeyboardTimer.Stop()
        If broadcast Then
            myHeartbeatTimer.Stop()
            myClockCheckTimer.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Blanks every broadcast value and sets action to stop before anything is released, so the
    ''' last post carries an empty board; it then stops the timers and closes the log and ports.
    ''' </summary>
    Private Sub Form2_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        Dim j, cnt As Integer

        If Not initialized Then Exit Sub

        If broadcast Then
            j = 0
            cnt = state.Count
            ' Keys are copied first so the blanking loop works on a fixed list while updateState
            ' removes and re-adds the same entries.
            Dim keys(cnt) As String
            Dim k As String
            For Each k In state.Keys
                keys(j) = k
                j += 1
            Next
            For j = 0 To cnt - 1
                Call updateState(keys(j), "")
            Next
            Call updateState("action", "stop")
        End If

        stopTimers()

        If logging Then
            ' Closing the writer flushes and closes the log file opened in Load.
            writer.Close()
        End If
        If readFile Then
            fileBytes = Nothing
        End If
        If consoleComPort IsNot Nothing Then
            consoleComPort.Close()
            consoleComPort = Nothing
        End If
        If displayComPort IsNot Nothing Then
            displayComPort.Close()
            displayComPort = Nothing
        End If
        testpattern = False

        If broadcast Then
            ' Wait for broadcast to close with a "stop" value
            While state.ContainsKey("action")
                ' Polls every 100 ms on the UI thread; this form never removes the action key
                ' after setting it to stop above, so the loop ends only when the PostData side
                ' sharing the dictionary removes it.
                Thread.Sleep(100)
            End While
            ' Disposed only after the wait, so the timer can still run postState while the loop
            ' polls.
            postTimer.Dispose()
        End If

    End Sub

    Private Sub Form2_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Escape or F11 leaves full screen; SizeChanged then restores the border.
        If (e.KeyCode = Keys.Escape Or e.KeyCode = Keys.F11) AndAlso Me.WindowState = FormWindowState.Maximized Then Me.WindowState = FormWindowState.Normal
    End Sub

    ''' <summary>
    ''' Runs every 95 ms on the UI thread. It refreshes the wall-clock footer, then feeds one input
    ''' source into processBytes, checked in the order RTD, file, demo, test pattern.
    ''' </summary>
    Private Sub timerUpdates() Handles myMainTimer.Tick
        ' bytes holds 4097 entries because VB array bounds are inclusive, and each read asks for
        ' at most 4096. keys holds the log markers <C>, </C>, <D> and </D> at offsets 0, 3, 7 and
        ' 10.
        Static Dim bytes(4096) As Byte
        Static Dim keys() As Char = {"<"c, "C"c, ">"c, "<"c, "/"c, "C"c, ">"c, "<"c, "D"c, ">"c, "<"c, "/"c, "D"c, ">"c}
        Static dataExist As Boolean
        Static numBytes, numToRead As Integer
        Static timeString, lastTimeString As String

        timeString = Now.ToString("h:mm tt")
        ' The footer time label, and in broadcast mode its state entry, is set only when the
        ' minute text changes, for example from 3:41 PM to 3:42 PM.
        If timeString = lastTimeString Then
        Else
            Call updateLabel("f", "t", timeString)
            lastTimeString = timeString
        End If

        If RTD Then
            Try
                If consoleComPort.BytesToRead > 0 Then
                    dataExist = True
                Else
                    dataExist = False
                End If
                ' When both ports are in use, the log wraps console-side bytes in <C>...</C> and
                ' display-side bytes in <D>...</D> so the two directions can be told apart;
                ' without passthrough the log holds console bytes untagged.
                If passthrough AndAlso logging AndAlso dataExist Then
                    writer.Write(keys, 0, 3)
                End If
                ' Drains everything queued this tick; each chunk is relayed to the display first,
                ' then decoded and logged.
                Do While consoleComPort.BytesToRead > 0
                    numToRead = consoleComPort.BytesToRead
                    numBytes = consoleComPort.Read(bytes, 0, Math.Min(4096, numToRead))
                    If passthrough Then displayComPort.Write(bytes, 0, numBytes)
                    processBytes(bytes, numBytes)
                    If logging Then writer.Write(bytes, 0, numBytes)
                Loop
                If passthrough AndAlso logging AndAlso dataExist Then
                    writer.Write(keys, 3, 4)
                End If
            Catch ex As Exception
                RTD_error_handler(ex)
            End Try
            If passthrough Then
                Try
                    If displayComPort.BytesToRead > 0 Then
                        dataExist = True
                    Else
                        dataExist = False
                    End If
                    If logging AndAlso dataExist Then
                        writer.Write(keys, 7, 3)
                    End If
                    Do While displayComPort.BytesToRead > 0
                        numToRead = displayComPort.BytesToRead
                        numBytes = displayComPort.Read(bytes, 0, Math.Min(4096, numToRead))
                        ' Bytes from the display port are sent back to the console unchanged and
                        ' are not decoded.
                        consoleComPort.Write(bytes, 0, numBytes)
                        If logging Then writer.Write(bytes, 0, numBytes)
                    Loop
                    If logging AndAlso dataExist Then
                        writer.Write(keys, 10, 4)
                    End If
                Catch ex As Exception
                    RTD_error_handler(ex)
                End Try
            End If
        ElseIf readFile Then
            fileClockTicked = False
            ' Feeds the file one byte at a time until it ends or a clock message sets
            ' fileClockTicked, so each tick replays the bytes up to and including the next clock
            ' message.
            Do While byteCount < fileBytes.Length And Not fileClockTicked
                bytes(0) = fileBytes(byteCount)
                processBytes(bytes, 1)
                byteCount += 1
            Loop
        ElseIf demo Then
            runDemoScript()
        ElseIf testpattern Then
            runTestPattern()
        End If
    End Sub

    ''' <summary>
    ''' Stops every timer first, so a failing port is reported once rather than on every tick while
    ''' the message box is open; the timers stay stopped afterwards, so the board stops updating.
    ''' </summary>
    Private Sub RTD_error_handler(ByVal ex As Exception)
        Dim wMsg As String
        stopTimers()
        wMsg = "Unexpected communication error." & Environment.NewLine & ex.Source & " says " & ex.Message & Environment.NewLine & ex.StackTrace
        If AppState.errorLogging = True Then
            ' A failure writing the error log is ignored so the message box still appears.
            Try
                Using sw As StreamWriter = New StreamWriter(AppState.logPath & AppState.errorLogFile, True)
                    sw.WriteLine(DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss ") & wMsg)
                End Using
            Catch ex2 As Exception
            End Try
        End If
        MsgBox(wMsg)
    End Sub

    Private Sub KbTimerTick() Handles myKeyboardTimer.Tick
        ' Sends an F15 keystroke to the active window once a minute; it does not change the board.
        SendKeys.Send("{F15}")
    End Sub

    Private Sub HeartbeatTimerTick() Handles myHeartbeatTimer.Tick
        ' Sends sync only while the clock is running and no sync has gone out in the last 10 s. It
        ' is also the only path that turns a stop back into sync once the clock moves again, since
        ' updateLabel skips sync while action is stop.
        If (DateTime.UtcNow - lastSyncTime).TotalMilliseconds > myHeartbeatTimerInterval AndAlso clockRunning Then
            Call updateState("action", "sync")
            lastSyncTime = DateTime.UtcNow
        End If
    End Sub

    Private Sub ClockCheckTimerTick() Handles myClockCheckTimer.Tick
        ' Checked every 150 ms, a clock label unchanged for more than 200 ms, about two main
        ' ticks, is treated as stopped and action becomes stop.
        If (DateTime.UtcNow - lastClockUpdate).TotalMilliseconds > 200 Then
            Call updateState("action", "stop")
            clockRunning = False
        End If
    End Sub

    ''' <summary>
    ''' Splits the stream into control and text parts by SOH, STX and EOT and hands each complete
    ''' message to processUpdate. For example SOH, 0000, STX, 12:34, EOT yields
    ''' processUpdate("0000", "12:34"). Other bytes are kept only while inside a part.
    ''' </summary>
    Private Sub processBytes(buffer As Byte(), bufferLength As Integer)
        Dim i As Integer

        For i = 0 To bufferLength - 1
            Select Case buffer(i)
                Case SOH
                    inControl = True
                    messageControl = ""
                    ' A message with no text part carries an empty text, not the last message's.
                    messageText = ""
                Case STX
                    inControl = False
                    inText = True
                    messageText = ""
                Case EOT
                    processUpdate(messageControl, messageText)
                    ' After EOT, bytes go nowhere until the next SOH or STX, unless no STX came
                    ' since the SOH, in which case they keep adding to the control part.
                    inText = False
                Case Else
                    If inControl Then
                        ' Convert.ToChar maps each byte to the character with the same code, so
                        ' byte 0x30 becomes the digit 0.
                        messageControl &= Convert.ToChar(buffer(i))
                    ElseIf inText Then
                        messageText &= Convert.ToChar(buffer(i))
                    Else
                    End If
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Creates the header container h, one container per line named l1 to lN, and the footer f,
    ''' each holding named labels that processUpdate and resizeLayout look up by the same names.
    ''' Lines alternate the odd and even palette colours, starting with odd on l1. Controls are
    ''' added with no size; resizeLayout sets their positions.
    ''' </summary>
    Private Sub initializeLayout()
        Dim i As Integer

        addContainer("h", formPalette.headerBG, formPalette.headerFG)
        addLabel("h", "eventLabel", "EVENT")
        addLabel("h", "heatLabel", "HEAT")
        addLabel("h", "e", "")   ' event
        addLabel("h", "h", "")   ' heat
        addLabel("h", "f", "")   ' offical name
        addLabel("h", "t", "")   ' time

        For i = 1 To numLines
            If i Mod 2 = 1 Then
                addContainer("l" & i.ToString, formPalette.oddBG, formPalette.oddFG)
            Else
                addContainer("l" & i.ToString, formPalette.evenBG, formPalette.evenFG)
            End If
            addLabel("l" & i.ToString, "l", "")   ' lane
            addLabel("l" & i.ToString, "s", "")   ' swimmer, school, etc
            addLabel("l" & i.ToString, "m", "")   ' mark
            addLabel("l" & i.ToString, "u", "")   ' unofficial times
            addLabel("l" & i.ToString, "t", "")   ' official time
            addLabel("l" & i.ToString, "p", "")   ' place
        Next

        addContainer("f", formPalette.footerBG, formPalette.footerFG)
        addLabel("f", "s1", "")   ' split 1
        addLabel("f", "s2", "")   ' split 2
        addLabel("f", "s3", "")   ' split 3
        addLabel("f", "s4", "")   ' split 4
        addLabel("f", "t", "")   ' footer time

        ' form2Built must be set before resizeLayout, which does nothing until then.
        form2Built = True
        resizeLayout()
    End Sub

    Private Sub resizeLayout()
        Dim i As Integer

        If form2Built Then
            Dim client_Width As Integer = Me.ClientRectangle.Width
            Dim client_height As Integer = Me.ClientRectangle.Height
            Dim ht As Double = numLines + 2.2
            Dim lineHeight As Double = Math.Ceiling(client_height / ht)
            resizeContainer("h", New Point(0, 0), New Size(client_Width, Math.Ceiling(1.5 * lineHeight)))
            ' Positions and sizes are fractions of the client width and of lineHeight, and each
            ' Double becomes whole pixels by implicit conversion; the last argument scales the
            ' font to the label height.
            resizeLabel("h", "eventLabel", New Point(0 * client_Width, 0.1 * lineHeight), New Size(0.11 * client_Width, 0.3 * lineHeight), ContentAlignment.MiddleCenter, 0.85)
            resizeLabel("h", "heatLabel", New Point(0.11 * client_Width, 0.1 * lineHeight), New Size(0.08 * client_Width, 0.3 * lineHeight), ContentAlignment.MiddleCenter, 0.85)
            resizeLabel("h", "f", New Point(0.22 * client_Width, 0.1 * lineHeight), New Size(0.77 * client_Width, 0.6 * lineHeight), ContentAlignment.MiddleLeft, 0.85)
            resizeLabel("h", "e", New Point(0 * client_Width, 0.4 * lineHeight), New Size(0.11 * client_Width, 0.5 * lineHeight), ContentAlignment.MiddleCenter, 0.9)
            resizeLabel("h", "h", New Point(0.11 * client_Width, 0.4 * lineHeight), New Size(0.08 * client_Width, 0.5 * lineHeight), ContentAlignment.MiddleCenter, 0.9)
            resizeLabel("h", "t", New Point(0.75 * client_Width, 0.7 * lineHeight), New Size(0.2 * client_Width, 0.55 * lineHeight), ContentAlignment.MiddleRight, 1.0)

            For i = 1 To numLines
                resizeContainer("l" & i.ToString, New Point(0, Math.Ceiling((0.5 + i) * lineHeight)), New Size(client_Width, lineHeight))
                ' The lane-row widths 0.06, 0.36, 0.17, 0.165, 0.185 and 0.06 add up to the full
                ' width, and each label starts where the previous one ends.
                resizeLabel("l" & i.ToString, "l", New Point(0, 0.2 * lineHeight), New Size(0.06 * client_Width, 0.6 * lineHeight), ContentAlignment.MiddleCenter, 0.85)
                resizeLabel("l" & i.ToString, "s", New Point(0.06 * client_Width, 0.2 * lineHeight), New Size(0.36 * client_Width, 0.6 * lineHeight), ContentAlignment.MiddleLeft, 0.85)
                resizeLabel("l" & i.ToString, "m", New Point(0.42 * client_Width, 0.2 * lineHeight), New Size(0.17 * client_Width, 0.6 * lineHeight), ContentAlignment.MiddleCenter, 0.85)
                resizeLabel("l" & i.ToString, "u", New Point(0.59 * client_Width, 0.2 * lineHeight), New Size(0.165 * client_Width, 0.6 * lineHeight), ContentAlignment.MiddleRight, 0.85)
                resizeLabel("l" & i.ToString, "t", New Point(0.755 * client_Width, 0.2 * lineHeight), New Size(0.185 * client_Width, 0.6 * lineHeight), ContentAlignment.MiddleRight, 0.85)
                resizeLabel("l" & i.ToString, "p", New Point(0.94 * client_Width, 0.2 * lineHeight), New Size(0.06 * client_Width, 0.6 * lineHeight), ContentAlignment.MiddleCenter, 0.85)
            Next

            resizeContainer("f", New Point(0, Math.Ceiling((numLines + 1.5) * lineHeight)), New Size(client_Width, Math.Ceiling(0.7 * lineHeight)))
            resizeLabel("f", "s1", New Point(0.08 * client_Width, 0), New Size(0.08 * client_Width, 0.65 * lineHeight), ContentAlignment.MiddleLeft, 0.7)
            resizeLabel("f", "s2", New Point(0.16 * client_Width, 0), New Size(0.08 * client_Width, 0.65 * lineHeight), ContentAlignment.MiddleLeft, 0.7)
            resizeLabel("f", "s3", New Point(0.24 * client_Width, 0), New Size(0.08 * client_Width, 0.65 * lineHeight), ContentAlignment.MiddleLeft, 0.7)
            resizeLabel("f", "s4", New Point(0.32 * client_Width, 0), New Size(0.08 * client_Width, 0.65 * lineHeight), ContentAlignment.MiddleLeft, 0.7)
            resizeLabel("f", "t", New Point(0.6 * client_Width, 0), New Size(0.38 * client_Width, 0.65 * lineHeight), ContentAlignment.MiddleRight, 0.7)
        End If

    End Sub

    ''' <summary>
    ''' Only the last four characters of the control part choose the target, so a prefix such as
    ''' 004010 in 0040100222 is ignored. Controls shorter than four characters are dropped, and
    ''' unknown codes match no case.
    ''' </summary>
    Private Sub processUpdate(ByVal control As String, ByVal message As String)
        If control.Length < 4 Then
            Return
        End If

        Dim c As String = control.Substring(control.Length - 4)
        Dim n As UInteger
        Dim r As Integer

        Select Case c
            ' 0000 carries the running clock; in file playback it also ends the current tick's
            ' byte loop.
            Case "0000"
                updateLabel("h", "t", message.Trim)
                If readFile Then fileClockTicked = True
            Case "0009"   ' event
                updateLabel("h", "f", message.Trim)
            Case "0099"   ' heat
                ' The heat text holds the event number in characters 0 to 3 and the heat in 4 to
                ' 5; for example "  7  1 " shows event 7 and heat 1.
                If message.Length > 3 Then
                    updateLabel("h", "e", message.Substring(0, 4).Trim)
                    If message.Length > 5 Then updateLabel("h", "h", message.Substring(4, 2).Trim)
                Else
                    updateLabel("h", "e", message.Trim)
                End If
            Case "0103"   ' official name
                updateLabel("h", "f", message.Trim)
            ' Lane-row codes are 36 apart. The line number is (code + 1 - 187) / 36, so 0222 gives
            ' (223 - 187) / 36 = 1 and 0546 gives 10. Lines beyond numLines are ignored.
            Case "0222", "0258", "0294", "0330", "0366", "0402", "0438", "0474", "0510", "0546"
                n = CType(c, UInteger) + 1
                n = CType((n - 187) / 36, UInteger)
                If numLines < n Then Exit Sub

                ' Fixed columns: 0-14 go to s, 15-19 to m, 20-21 to l, 22-24 to p and 25-33 to t,
                ' each shown only if the message is long enough. A name with ", " is cut to the
                ' surname, comma, space and first initial, so "Whitmore, ChrisSCE..." gives
                ' "Whitmore, C".
                If message.Length > 15 Then
                    r = message.IndexOf(", ")
                    If r > 0 Then
                        updateLabel("l" & n.ToString, "s", message.Substring(0, r + 3).Trim)
                    Else
                        updateLabel("l" & n.ToString, "s", message.Substring(0, 15).Trim)
                    End If
                    If message.Length > 19 Then updateLabel("l" & n.ToString, "m", message.Substring(15, 5).Trim)
                    If message.Length > 21 Then updateLabel("l" & n.ToString, "l", message.Substring(20, 2).Trim)
                    If message.Length > 24 Then updateLabel("l" & n.ToString, "p", message.Substring(22, 3).Trim)
                    If message.Length > 33 Then updateLabel("l" & n.ToString, "t", message.Substring(25, 9).Trim)
                Else
                    ' Shorter messages fill only the s label; the other labels of the row keep
                    ' their values.
                    r = message.IndexOf(", ")
                    If r > 0 Then
                        updateLabel("l" & n.ToString, "s", message.Substring(0, r + 3).Trim)
                    Else
                        updateLabel("l" & n.ToString, "s", message.Trim)
                    End If
                End If

            ' Same 36-code stride, offset by 15 from the row code: 0237 gives (238 - 202) / 36 =
            ' 1.
            Case "0237", "0273", "0309", "0345", "0381", "0417", "0453", "0489", "0525", "0561"
                n = CType(c, UInteger) + 1
                n = CType((n - 202) / 36, UInteger)
                If numLines < n Then Exit Sub
                updateLabel("l" & n.ToString, "m", message.Trim)

            ' Offset by 20 from the row code: 0242 gives (243 - 207) / 36 = 1.
            Case "0242", "0278", "0314", "0350", "0386", "0422", "0458", "0494", "0530", "0566"
                n = CType(c, UInteger) + 1
                n = CType((n - 207) / 36, UInteger)
                If numLines < n Then Exit Sub
                updateLabel("l" & n.ToString, "l", message.Trim)

            ' Offset by 22 from the row code: 0244 gives (245 - 209) / 36 = 1.
            Case "0244", "0280", "0316", "0352", "0388", "0424", "0460", "0496", "0532", "0568"
                n = CType(c, UInteger) + 1
                n = CType((n - 209) / 36, UInteger)
                If numLines < n Then Exit Sub
                updateLabel("l" & n.ToString, "p", message.Trim)

            ' Offset by 25 from the row code: 0247 gives (248 - 212) / 36 = 1.
            Case "0247", "0283", "0319", "0355", "0391", "0427", "0463", "0499", "0535", "0571"
                n = CType(c, UInteger) + 1
                n = CType((n - 212) / 36, UInteger)
                If numLines < n Then Exit Sub
                updateLabel("l" & n.ToString, "t", message.Trim)

            ' Unofficial times use a stride of 9: 1100 gives (1101 - 1092) / 9 = 1 and 1181 gives
            ' 10.
            Case "1100", "1109", "1118", "1127", "1136", "1145", "1154", "1163", "1172", "1181"
                n = CType(c, UInteger) + 1
                n = CType((n - 1092) / 9, UInteger)
                If numLines < n Then Exit Sub
                updateLabel("l" & n.ToString, "u", message.Trim)  ' Unofficial times

            Case "0968" ' footer
                ' The footer splits sit in 3-character fields at offsets 5, 13, 21 and 29; "
                ' 67      54" shows 67 in s1 and 54 in s2.
                If message.Length > 7 Then updateLabel("f", "s1", message.Substring(5, 3).Trim)
                If message.Length > 15 Then updateLabel("f", "s2", message.Substring(13, 3).Trim)
                If message.Length > 23 Then updateLabel("f", "s3", message.Substring(21, 3).Trim)
                If message.Length > 31 Then updateLabel("f", "s4", message.Substring(29, 3).Trim)

        End Select
    End Sub

    ''' <summary>
    ''' A change of window state only swaps the border style, borderless when maximized;
    ''' resizeLayout runs on SizeChanged events in which the state is unchanged.
    ''' </summary>
    Private Sub Form2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        If wLastFormState <> Me.WindowState Then
            wLastFormState = Me.WindowState
            If Me.WindowState = FormWindowState.Maximized Then
                Me.FormBorderStyle = FormBorderStyle.None
            Else
                Me.FormBorderStyle = FormBorderStyle.Sizable
            End If
        Else
            resizeLayout()
        End If
    End Sub

    ''' <summary>
    ''' Containers are found later by name through Me.Controls, so their names must be unique on the
    ''' form; labels need unique names only within their container, which is why l and t recur.
    ''' </summary>
    Private Sub addContainer(ByVal nm As String, ByVal bgclr As Color, ByVal fgclr As Color)
        Dim cc As New System.Windows.Forms.ContainerControl
        cc.Name = nm
        cc.BackColor = bgclr
        cc.ForeColor = fgclr
        Me.Controls.Add(cc)
    End Sub

    Private Sub addLabel(ByVal cc As String, ByVal nm As String, ByVal txt As String)
        Dim c As ContainerControl = CType(Me.Controls(cc), ContainerControl)
        Dim lbl As New System.Windows.Forms.Label
        lbl.Name = nm
        lbl.Text = txt
        c.Controls.Add(lbl)
    End Sub

    Private Sub resizeContainer(ByVal cc As String, ByVal lcn As Point, ByVal sz As Size)
        Dim c As ContainerControl = CType(Me.Controls(cc), ContainerControl)
        c.Location = lcn
        c.Size = sz
        ' The container font height is 90% of the container's height in pixels; labels get their
        ' own font in resizeLabel.
        c.Font = New Font(c.Font.Name, 0.9 * sz.Height, c.Font.Style, GraphicsUnit.Pixel)
    End Sub


    ''' <summary>
    ''' Font size is fontScale times the label height in pixels; for example, 0.85 of a 35-pixel
    ''' label gives 29.75 pixels.
    ''' </summary>
    Private Sub resizeLabel(ByVal cc As String, ByVal lbl As String, ByVal lcn As Point, ByVal sz As Size, ByVal al As ContentAlignment, ByVal fontScale As Double)
        Dim lc As Label = CType(CType(Me.Controls(cc), ContainerControl).Controls(lbl), Label)
        lc.Location = lcn
        lc.Size = sz
        lc.Font = New Font(lc.Font.Name, fontScale * sz.Height, lc.Font.Style, GraphicsUnit.Pixel)
        ' Mono draws no text in a label that is not taller than one line of its font, as with the
        ' clock's scale of 1.0, so such a font is scaled down until a line fits.
        If lc.Font.Height >= sz.Height Then lc.Font = New Font(lc.Font.Name, lc.Font.Size * (sz.Height - 1) / lc.Font.Height, lc.Font.Style, GraphicsUnit.Pixel)
        lc.TextAlign = al
        ' AutoSize is turned off so the label keeps the computed size, and long text ends in an
        ' ellipsis instead of spilling over the next label.
        lc.AutoSize = False
        lc.AutoEllipsis = True
    End Sub

    ''' <summary>
    ''' Sets the label text and, in broadcast mode, mirrors it into state under container.label,
    ''' such as l3.s. Any change other than the two clock labels sets action to sync unless action
    ''' is already stop.
    ''' </summary>
    Private Sub updateLabel(ByVal cc As String, ByVal lbl As String, ByVal txt As String)
        ' lastTime keeps the previous header clock text across calls.
        Static Dim lastTime As String = ""

        CType(CType(Me.Controls(cc), ContainerControl).Controls(lbl), Label).Text = txt
        If broadcast Then
            updateState(cc & "." & lbl, txt)
            If (cc = "h" And lbl = "t") OrElse (cc = "f" And lbl = "t") Then
            ElseIf state.ContainsKey("action") AndAlso state("action") = "stop" Then
            Else
                updateState("action", "sync")
                lastSyncTime = DateTime.UtcNow
            End If
            If cc = "h" And lbl = "t" Then
                ' A repeated clock value means the race clock is not moving, so action becomes
                ' stop; a new value marks it running and feeds ClockCheckTimerTick.
                If txt = lastTime Then
                    updateState("action", "stop")
                    clockRunning = False
                Else
                    lastClockUpdate = DateTime.UtcNow
                    clockRunning = True
                End If
                lastTime = txt
            End If
        End If
        End Sub

    ''' <summary>
    ''' Replaces any existing value by removing and then adding the key. With an empty value the key
    ''' stays present with an empty string, which is how Closed blanks the board.
    ''' </summary>
    Private Sub updateState(ByVal key As String, ByVal value As String)
        Dim removedValue As String = ""
        If state.ContainsKey(key) Then state.TryRemove(key, removedValue)
        state.TryAdd(key, value)
    End Sub

    ''' <summary>
    ''' Replays a scripted race against the time since Load, shifted by 4 s so the board sits idle
    ''' first; from then on the header clock shows the elapsed seconds, such as 12.3. Each step has
    ''' a 0.3 s window, so at 95 ms per tick it runs about three times, which only sets the same
    ''' labels again.
    ''' </summary>
    Private Sub runDemoScript()
        Dim temp As Double = (DateTime.UtcNow - startTime).TotalMilliseconds / 1000 - 4.0

        If temp > 0 Then
            updateLabel("h", "t", Math.Round(temp, 1).ToString("0.0"))
        End If

        If temp > 0.1 And temp < 0.3 Then
            processUpdate("0040100099", "  7  1 ")
            processUpdate("0040100009", "Boys 100 Free Junior Varsity")
            processUpdate("0040100222", "Whitmore, ChrisSCE   1              ")
            processUpdate("0040100258", "Delgado, MarcusGBWSC 2              ")
            processUpdate("0040100294", "Brenner, Tom   HC    3              ")
            processUpdate("0040100330", "Lawson, Eric   NT    4              ")
            processUpdate("0040100366", "Okafor, Ben    LTHS  5              ")
            processUpdate("0040100402", "Lin, Max       HC    6              ")
            processUpdate("0040100438", "Porter, Jack   MV    7              ")
            processUpdate("0040100474", "Harlan, Luke   SCN   8              ")
            processUpdate("0040100510", "Nguyen, Oliver NVHS  9              ")
            processUpdate("0040100546", "Castillo, DiegoNN   10              ")
            ' Empty texts clear the unofficial-time labels of all ten lines.
            processUpdate("0040101100", "")
            processUpdate("0040101109", "")
            processUpdate("0040101118", "")
            processUpdate("0040101127", "")
            processUpdate("0040101136", "")
            processUpdate("0040101145", "")
            processUpdate("0040101154", "")
            processUpdate("0040101163", "")
            processUpdate("0040101172", "")
            processUpdate("0040101181", "")
        End If
        If temp > 21.2 And temp < 21.5 Then
            processUpdate("0040100222", "Whitmore, ChrisSCE   1  1   21.23   ")
            processUpdate("0040100258", "Delgado, MarcusGBWSC 2  2   21.59   ")
        End If
        If temp > 22.0 And temp < 22.3 Then
            processUpdate("0040100294", "Brenner, Tom   HC    3  3   22.01   ")
            processUpdate("0040100330", "Lawson, Eric   NT    4  4   22.12   ")
        End If
        If temp > 22.8 And temp < 23.1 Then
            processUpdate("0040100366", "Okafor, Ben    LTHS  5  5   22.85   ")
            processUpdate("0040100402", "Lin, Max       HC    6  6   23.00   ")
        End If
        If temp > 23.3 And temp < 23.6 Then
            processUpdate("0040100438", "Porter, Jack   MV    7  7   23.12   ")
            processUpdate("0040100474", "Harlan, Luke   SCN   8  8   23.25   ")
        End If
        If temp > 23.5 And temp < 23.8 Then
            processUpdate("0040100510", "Nguyen, Oliver NVHS  9  9   23.51   ")
            processUpdate("0040100546", "Castillo, DiegoNN   10 10   23.60   ")
        End If
        If temp > 36.0 And temp < 36.3 Then
            processUpdate("0040100222", "Whitmore, ChrisSCE   1              ")
            processUpdate("0040100258", "Delgado, MarcusGBWSC 2              ")
        End If
        If temp > 37.0 And temp < 37.3 Then
            processUpdate("0040100294", "Brenner, Tom   HC    3              ")
            processUpdate("0040100330", "Lawson, Eric   NT    4              ")
        End If
        If temp > 37.8 And temp < 38.1 Then
            processUpdate("0040100366", "Okafor, Ben    LTHS  5              ")
            processUpdate("0040100402", "Lin, Max       HC    6              ")
        End If
        If temp > 38.3 And temp < 38.6 Then
            processUpdate("0040100438", "Porter, Jack   MV    7              ")
            processUpdate("0040100474", "Harlan, Luke   SCN   8              ")
        End If
        If temp > 38.5 And temp < 38.8 Then
            processUpdate("0040100510", "Nguyen, Oliver NVHS  9              ")
            processUpdate("0040100546", "Castillo, DiegoNN   10              ")
        End If
        If temp > 50.2 And temp < 50.5 Then
            processUpdate("0040100222", "Whitmore, ChrisSCE   1  1   50.26   ")
            processUpdate("0040101100", "29.03")
        End If
        If temp > 50.7 And temp < 51.0 Then
            processUpdate("0040100258", "Delgado, MarcusGBWSC 2  2   50.76   ")
            processUpdate("0040101109", "29.17")
        End If
        If temp > 50.9 And temp < 51.2 Then
            processUpdate("0040100294", "Brenner, Tom   HC    3  3   50.78   ")
            processUpdate("0040101118", "28.66")
        End If
        If temp > 51.8 And temp < 52.1 Then
            processUpdate("0040100330", "Lawson, Eric   NT    4  4   51.80   ")
            processUpdate("0040101127", "29.79")
        End If
        If temp > 52.0 And temp < 52.3 Then
            processUpdate("0040100366", "Okafor, Ben    LTHS  5  5   52.01   ")
            processUpdate("0040101136", "29.01")
        End If
        If temp > 52.5 And temp < 52.8 Then
            processUpdate("0040100402", "Lin, Max       HC    6  6   52.54   ")
            processUpdate("0040101145", "29.69")
        End If
        If temp > 52.7 And temp < 53.0 Then
            processUpdate("0040100438", "Porter, Jack   MV    7  7   52.74   ")
            processUpdate("0040101154", "29.61")
        End If
        If temp > 52.8 And temp < 53.1 Then
            processUpdate("0040100474", "Harlan, Luke   SCN   8  8   52.78   ")
            processUpdate("0040101163", "29.52")
        End If
        If temp > 53.5 And temp < 53.8 Then
            processUpdate("0040100510", "Nguyen, Oliver NVHS  9  9   53.52   ")
            processUpdate("0040101172", "30.01")
        End If
        If temp > 54.0 And temp < 54.3 Then
            processUpdate("0040100546", "Castillo, DiegoNN   10 10   53.90   ")
            processUpdate("0040101181", "30.30")
        End If
        ' At 59.5 s the footer is filled, action is set to stop and every timer halts, so the demo
        ' runs once and its clock freezes.
        If temp > 59.5 Then
            processUpdate("0040100968", "      67      54                ")
            Call updateState("action", "stop")
            stopTimers()
        End If
    End Sub

    ''' <summary>
    ''' Fills every field with placeholder text once: the timers are stopped first, so this tick is
    ''' the last.
    ''' </summary>
    Private Sub runTestPattern()
        Dim temp As Integer

        stopTimers()
        processUpdate("0040100099", "999A99")
        processUpdate("0040100009", "Bbbb Ssssss 999 Mmmmmm Rrrrrry")
        processUpdate("0040100000", "00:00.0")

        ' Each row keeps the fixed columns, so the mark stays five characters: TEAM1 to TEAM9, TEA10.
        For temp = 1 To numLines
            processUpdate("0040100" & (186 + temp * 36).ToString("000"), "Abcdefghi, Zyxw" & "TEAM".Substring(0, 5 - temp.ToString.Length) & temp.ToString & temp.ToString.PadLeft(2) & temp.ToString.PadLeft(3) & " 00:00.00")
            processUpdate("004010" & (1091 + temp * 9).ToString("0000"), "0:00.00")
        Next

        processUpdate("0040100968", "     999     999     999     999")
    End Sub


End Class
