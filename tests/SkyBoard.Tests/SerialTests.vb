Imports System.IO
Imports System.IO.Ports
Imports System.Text

''' <summary>
''' The console and display are the serial stand-in's ends (stubs/serial/setup), linked to SkyBoard's
''' console port /dev/ttyUSB0 and display port /dev/ttyUSB1.
''' </summary>
Public Class SerialTests
    Inherits FormsTest

    Private Const ends As String = "/tmp/skyboard-serial/"
    Private console, display As SerialPort

    <SetUp>
    Public Sub OpenEnds()
        ' Bytes left from an earlier test are dropped on both sides of each link.
        For Each port As String In {"/dev/ttyUSB0", "/dev/ttyUSB1"}
            ' Opening each SkyBoard-side port briefly lets its input buffer be emptied of bytes an
            ' earlier test left unread.
            Using p As New SerialPort(port)
                p.Open()
                p.DiscardInBuffer()
            End Using
        Next
        console = New SerialPort(ends & "console", 19200, Parity.None, 8)
        display = New SerialPort(ends & "display", 19200, Parity.None, 8)
        console.Open()
        display.Open()
        ' The test's own ends are emptied the same way, so Receive counts only bytes sent during
        ' this test.
        console.DiscardInBuffer()
        display.DiscardInBuffer()
    End Sub

    <TearDown>
    Public Sub CloseEnds()
        console.Close()
        display.Close()
    End Sub

    ''' <summary>
    ''' Builds an ASCII frame of byte 1, the fixed "004010", the code, byte 2, the text and byte 4;
    ''' Frame("0000", "12.3") is 1+6+4+1+4+1 = 17 bytes.
    ''' </summary>
    Private Shared Function Frame(code As String, text As String) As Byte()
        Return Encoding.ASCII.GetBytes(ChrW(1) & "004010" & code & ChrW(2) & text & ChrW(4))
    End Function

    Private Shared Sub Send(port As SerialPort, bytes As Byte())
        port.Write(bytes, 0, bytes.Length)
    End Sub

    ''' <summary>
    ''' Waits, up to WaitFor's ten seconds, until count bytes are buffered, then takes them in one
    ''' Read.
    ''' </summary>
    Private Shared Function Receive(port As SerialPort, count As Integer) As Byte()
        UI.WaitFor(Function() port.BytesToRead >= count)
        Dim bytes(count - 1) As Byte
        port.Read(bytes, 0, count)
        Return bytes
    End Function

    Private Function LaunchOnConsolePort() As Form2
        ' Selecting only the console port, with pass-through off as on a first run, starts the
        ' board on live console input.
        launch.ListBox1.SelectedItem = "/dev/ttyUSB0"
        launch.LaunchButton.PerformClick()
        Return UI.OpenForm(Of Form2)()
    End Function

    <Test>
    Public Sub PortListShowsTheUsablePortsAndPassThroughNeedsMoreThanOne()
        Assert.That(launch.ListBox1.Items, Has.Member("/dev/ttyUSB0").And.Member("/dev/ttyUSB1"))
        Assert.AreEqual(-1, launch.ListBox1.SelectedIndex)
        Assert.IsTrue(launch.passthroughCheckBox.Enabled)
        launch.passthroughCheckBox.Checked = True
        ' Checking pass-through fills the output list with the same ports as the input list;
        ' sorting both makes the comparison ignore order.
        Assert.AreEqual(launch.ListBox1.Items.Cast(Of String)().OrderBy(Function(p) p), launch.ListBox2.Items.Cast(Of String)().OrderBy(Function(p) p))

        ' Moving the device node away makes the port vanish for Refresh List; Finally moves it
        ' back so later tests still find it.
        File.Move("/dev/ttyUSB1", "/dev/skyboard-hidden")
        Try
            UI.Click(launch, "Refresh List")
            Assert.That(launch.ListBox1.Items, Has.Member("/dev/ttyUSB0").And.No.Member("/dev/ttyUSB1"))
        Finally
            File.Move("/dev/skyboard-hidden", "/dev/ttyUSB1")
        End Try
    End Sub

    <Test>
    Public Sub LiveConsoleJoinedMidMessageShowsWhatTheConsoleSends()
        Dim board As Form2 = LaunchOnConsolePort()
        ' Answers the communication error's message, should one come, so the test fails and does
        ' not wait on it.
        UI.AnswerMessage(DialogResult.OK)

        ' The console was already running: the first bytes read are the end of a message.
        Send(console, Encoding.ASCII.GetBytes("e 50 Free" & ChrW(4)))
        ' A message split across two reads.
        Dim heat As Byte() = Frame("0099", "  3  2 ")
        ' The first six of the frame's 20 bytes go out first, and the pause lets SkyBoard read
        ' them before the other 14 arrive.
        console.Write(heat, 0, 6)
        UI.Pump(0.3)
        console.Write(heat, 6, heat.Length - 6)
        ' The official name follows the event into the header's name label; lane 1's unofficial
        ' time comes with no text part and stays blank.
        For Each message As Byte() In {Frame("0009", "Girls 50 Free"), Frame("0103", "Girls 50 Yard Freestyle"), Frame("0000", "28.1"),
                                       Frame("0330", "Dunn, Maya     SCE   4  1    28.14"), Frame("1127", "28.14"),
                                       Encoding.ASCII.GetBytes(ChrW(1) & "0040101100" & ChrW(4)),
                                       Frame("0968", "      13      14      14      15")}
            Send(console, message)
        Next

        ' The footer's fourth split comes from the last frame sent, so waiting on it waits for all
        ' the frames before it.
        UI.WaitFor(Function() UI.BoardText(board, "f", "s4") = "15")
        Assert.AreEqual({"3", "2", "Girls 50 Yard Freestyle", "28.1"}, {"e", "h", "f", "t"}.Select(Function(l) UI.BoardText(board, "h", l)).ToArray())
        Assert.AreEqual("", UI.BoardText(board, "l1", "u"))
        ' The swimmer's name shows with the first name cut to its initial.
        Assert.AreEqual({"Dunn, M", "SCE", "4", "1", "28.14", "28.14"}, {"s", "m", "l", "p", "t", "u"}.Select(Function(l) UI.BoardText(board, "l4", l)).ToArray())
        Assert.AreEqual({"13", "14", "14"}, {"s1", "s2", "s3"}.Select(Function(l) UI.BoardText(board, "f", l)).ToArray())
        ' No message starting with Unexpected was answered and recorded.
        Assert.IsEmpty(UI.messages.Where(Function(m) m.StartsWith("Unexpected")))
        ' The AnswerMessage step is still queued, which shows that no message box came up at all.
        Assert.IsFalse(UI.AllAnswered())
    End Sub

    <Test>
    Public Sub PassThroughCarriesBytesBothWaysBetweenTwoDifferentPorts()
        launch.ListBox1.SelectedItem = "/dev/ttyUSB0"
        launch.passthroughCheckBox.Checked = True
        launch.ListBox2.SelectedItem = "/dev/ttyUSB0"
        ' Pass-through with the same port chosen for input and output is refused before any board
        ' opens.
        Assert.AreEqual("You must select different COM ports for console input and RTD/Display output", LaunchRefused())

        launch.ListBox2.SelectedItem = "/dev/ttyUSB1"
        launch.LaunchButton.PerformClick()
        Assert.IsNotNull(UI.OpenForm(Of Form2)())
        Dim clock As Byte() = Frame("0000", "12.3")
        Send(console, clock)
        Assert.AreEqual(clock, Receive(display, clock.Length))
        ' The reply holds 0 and 255, the ends of the byte range, and must reach the console end
        ' unchanged.
        Dim reply As Byte() = {6, 0, 255, 13, 10}
        Send(display, reply)
        Assert.AreEqual(reply, Receive(console, reply.Length))
    End Sub

    <Test>
    Public Sub LogDataWrapsEachPortsBytesWhenPassingThrough()
        ' A fresh, empty folder, so Single finds exactly the log this test writes.
        AppState.logPath = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(AppState.logPath)
        UI.WhenShown("Browse For Folder", Sub(f) UI.Click(f, "OK"))
        launch.logCheckBox.Checked = True
        launch.ListBox1.SelectedItem = "/dev/ttyUSB0"
        launch.passthroughCheckBox.Checked = True
        launch.ListBox2.SelectedItem = "/dev/ttyUSB1"
        launch.LaunchButton.PerformClick()

        Dim clock As Byte() = Frame("0000", "12.3")
        Send(console, clock)
        ' Each Receive waits for the bytes to pass through before the next send, so the log holds
        ' the console's bytes before the display's.
        Receive(display, clock.Length)
        Send(display, {6})
        Receive(console, 1)
        UI.OpenForm(Of Form2)().Close()

        ' Exactly one SkyBoard-*.dat file must be written, holding the console bytes wrapped in C
        ' tags and then the display's wrapped in D tags.
        Dim log As String = File.ReadAllText(Directory.GetFiles(AppState.logPath, "SkyBoard-*.dat").Single(), Encoding.ASCII)
        Assert.AreEqual("<C>" & Encoding.ASCII.GetString(clock) & "</C><D>" & ChrW(6) & "</D>", log)
    End Sub

    <Test>
    Public Sub ReplayPlaysALogBackOneClockMessagePerTick()
        ' The log is ten clock frames, 0.0 to 0.9, then one frame with a name text, written back
        ' to back.
        Dim logFile As String = Path.GetTempFileName()
        Using s As New MemoryStream
            For tenth As Integer = 0 To 9
                Dim message As Byte() = Frame("0000", "0." & tenth)
                s.Write(message, 0, message.Length)
            Next
            Dim last As Byte() = Frame("0009", "Girls 50 Free")
            s.Write(last, 0, last.Length)
            File.WriteAllBytes(logFile, s.ToArray())
        End Using
        UI.WhenShown("Open", Sub(f)
                                 ' The file name box is taken as the first combo box with DropDown
                                 ' style in the Open dialog.
                                 f.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = logFile
                                 UI.Click(f, "Open")
                             End Sub)
        launch.replayCheckBox.Checked = True
        launch.LaunchButton.PerformClick()
        Dim board As Form2 = UI.OpenForm(Of Form2)()

        UI.WaitFor(Function() UI.BoardText(board, "h", "t") = "0.0")
        ' Timing starts once 0.0 shows; nine more ticks would be 855 ms, and the check of 8 × 95 =
        ' 760 ms leaves one tick of slack.
        Dim started As DateTime = DateTime.UtcNow
        ' The name frame comes last, so once the name shows, the clock already holds the last
        ' value, 0.9.
        UI.WaitFor(Function() UI.BoardText(board, "h", "f") <> "")
        Assert.AreEqual("0.9", UI.BoardText(board, "h", "t"))
        ' Nine more clock messages take nine more ticks of 95 ms.
        Assert.GreaterOrEqual((DateTime.UtcNow - started).TotalMilliseconds, 8 * 95)
    End Sub
End Class
