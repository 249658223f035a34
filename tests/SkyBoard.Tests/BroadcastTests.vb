Imports System.Collections.Concurrent
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json.Linq
Imports SkyBoard.My

''' <summary>
''' A listener at the broadcast server's address takes the server's place: it records each request
''' and answers success.
''' </summary>
Public Class BroadcastTests
    Inherits FormsTest

    ''' <summary>
    ''' Opened afresh for each test at the broadcastServer address, so every post PostData makes
    ''' during that test lands here.
    ''' </summary>
    Private listener As HttpListener
    ''' <summary>
    ''' Holds each request's path and JSON body in arrival order; Serve fills it on its own thread
    ''' while the test reads it on the UI thread.
    ''' </summary>
    Private received As ConcurrentQueue(Of KeyValuePair(Of String, JObject))
    <SetUp>
    Public Sub StartListener()
        ' A new queue for each test, so Single() sees only this test's requests.
        received = New ConcurrentQueue(Of KeyValuePair(Of String, JObject))
        listener = New HttpListener
        listener.Prefixes.Add(MySettings.Default.broadcastServer)
        listener.Start()
        ' GetContext blocks, so the loop needs its own thread; as a background thread it does not
        ' keep the test process alive.
        Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    ''' <summary>
    ''' Runs until Stop makes GetContext throw, which ends the loop silently. postTest's body
    ''' serializes to null, which is not a JObject, so a test request is recorded with a Nothing
    ''' value.
    ''' </summary>
    Private Sub Serve()
        Try
            Do
                Dim context As HttpListenerContext = listener.GetContext()
                Using reader As New StreamReader(context.Request.InputStream)
                    Dim body As JToken = JToken.Parse(reader.ReadToEnd())
                    received.Enqueue(New KeyValuePair(Of String, JObject)(context.Request.Url.AbsolutePath, TryCast(body, JObject)))
                End Using
                ' Closing with no status set answers 200, which WebClient takes as success.
                context.Response.Close()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    <TearDown>
    Public Sub StopListener()
        ' The connection test may already have stopped it.
        If listener.IsListening Then listener.Stop()
    End Sub

    <Test>
    Public Sub TestServerConnectionSaysWhetherTheServerAnswered()
        launch.TabControl1.SelectedTab = launch.TabPage3
        UI.AnswerMessage(DialogResult.OK)
        launch.TestButton.PerformClick()
        Assert.AreEqual("Connection to remote server was successful.", UI.messages.Last())
        Assert.AreEqual("/test", received.Single().Key)

        ' With nothing listening the upload throws, so postOrTell shows its refusal message
        ' instead.
        listener.Stop()
        UI.AnswerMessage(DialogResult.OK)
        launch.TestButton.PerformClick()
        StringAssert.StartsWith("The broadcast server at " & MySettings.Default.broadcastServer & " did not accept the request.", UI.messages.Last())
    End Sub

    <Test>
    Public Sub BroadcastSendsTheLayoutThenTheDemosChangesAndStopsWhenTheBoardCloses()
        launch.broadcastCheckBox.Checked = True
        launch.demoCheckBox.Checked = True
        launch.ChannelTextBox.Text = "AB1"
        launch.RequestorTextBox.Text = "Coach"
        StringAssert.StartsWith("You must provide a unique team abbreviation", LaunchRefused())
        launch.ChannelTextBox.Text = "TEAM-1"
        launch.RequestorTextBox.Text = "TEAM-1"
        StringAssert.StartsWith("You must provide a unique name identifying who", LaunchRefused())

        launch.RequestorTextBox.Text = "Coach"
        launch.DescriptionTextBox.Text = "City Meet"
        launch.LaunchButton.PerformClick()
        Dim board As Form2 = UI.OpenForm(Of Form2)()
        ' The layout is the only request so far, because postState sends nothing until an action
        ' is pending.
        Dim layout As JObject = received.Single().Value
        Assert.AreEqual({"TEAM-1", "City Meet", "Coach", "6", "White", "Maroon"},
                        {"channel", "description", "requestor", "lines", "palette.headerBG", "palette.footerFG"}.Select(Function(k) layout.SelectToken(k).ToString()).ToArray())

        ' The lane labels go out in a state post with whichever action is pending.
        UI.WaitFor(Function() received.Any(Function(r) r.Value("state")?("l1.s")?.ToString() = "Whitmore, C"), 25)
        Dim lanes As JObject = received.First(Function(r) r.Value("state")?("l1.s")?.ToString() = "Whitmore, C").Value
        ' The key h.e holds a dot, so the JSON path needs the bracket form for it.
        Assert.AreEqual({"TEAM-1", "7"}, {"channel", "state.['h.e']"}.Select(Function(k) lanes.SelectToken(k).ToString()).ToArray())

        board.Close()
        Assert.IsNull(UI.OpenForm(Of Form2)())
        ' Closing the board waits for the stop action to go out, so its state post is already the
        ' last one received.
        Dim closing As JToken = received.Last().Value("state")
        Assert.AreEqual("stop", closing("action").ToString())
        ' Every label other than the action must be blank: the distinct values of all of them are
        ' exactly one empty string.
        Assert.AreEqual({""}, closing.Children(Of JProperty)().Where(Function(p) p.Name <> "action").Select(Function(p) p.Value.ToString()).Distinct().ToArray())
    End Sub
End Class
