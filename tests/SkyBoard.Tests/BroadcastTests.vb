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

    Private listener As HttpListener
    Private received As ConcurrentQueue(Of KeyValuePair(Of String, JObject))
    <SetUp>
    Public Sub StartListener()
        received = New ConcurrentQueue(Of KeyValuePair(Of String, JObject))
        listener = New HttpListener
        listener.Prefixes.Add(MySettings.Default.broadcastServer)
        listener.Start()
        Dim t As New Threading.Thread(AddressOf Serve) With {.IsBackground = True}
        t.Start()
    End Sub

    Private Sub Serve()
        Try
            Do
                Dim context As HttpListenerContext = listener.GetContext()
                Using reader As New StreamReader(context.Request.InputStream)
                    Dim body As JToken = JToken.Parse(reader.ReadToEnd())
                    received.Enqueue(New KeyValuePair(Of String, JObject)(context.Request.Url.AbsolutePath, TryCast(body, JObject)))
                End Using
                context.Response.Close()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    <TearDown>
    Public Sub StopListener()
        If listener.IsListening Then listener.Stop()
    End Sub

    <Test>
    Public Sub TestServerConnectionSaysWhetherTheServerAnswered()
        launch.TabControl1.SelectedTab = launch.TabPage3
        UI.AnswerMessage(DialogResult.OK)
        launch.TestButton.PerformClick()
        Assert.AreEqual("Connection to remote server was successful.", UI.messages.Last())
        Assert.AreEqual("/test", received.Single().Key)

        listener.Stop()
        UI.AnswerMessage(DialogResult.OK)
        launch.TestButton.PerformClick()
        StringAssert.StartsWith("The broadcast server at " & MySettings.Default.broadcastServer & " did not accept the request.", UI.messages.Last())
    End Sub

    <Test>
    Public Sub BroadcastSendsTheLayoutThenTheDemosChangesAndStopsWhenTheBoardCloses()
        launch.broadcastCheckBox.Checked = True
        launch.demoCheckBox.Checked = True
        launch.RequestorTextBox.Text = "Coach"
        For Each channel As String In {"AB1", "TEAM-1"}
            launch.ChannelTextBox.Text = channel
            launch.DescriptionTextBox.Text = "City Meet"
            UI.AnswerMessage(DialogResult.OK)
            launch.RequestorTextBox.Text = channel
            launch.LaunchButton.PerformClick()
        Next
        launch.RequestorTextBox.Text = "Coach"
        launch.LaunchButton.PerformClick()
        Assert.That(UI.AllAnswered())
        StringAssert.StartsWith("You must provide a unique team abbreviation", UI.messages(UI.messages.Count - 2))
        StringAssert.StartsWith("You must provide a unique name identifying who", UI.messages.Last())

        Dim board As Form2 = UI.OpenForm(Of Form2)()
        Dim layout As JObject = received.Single().Value
        Assert.AreEqual({"TEAM-1", "City Meet", "Coach", "6", "White", "Maroon"},
                        {"channel", "description", "requestor", "lines", "palette.headerBG", "palette.footerFG"}.Select(Function(k) layout.SelectToken(k).ToString()).ToArray())

        ' The lanes fill while the lead-in's "stop" is pending; the heartbeat sends a sync once the
        ' clock runs.
        UI.WaitFor(Function() received.Any(Function(r) r.Value("state")?("action")?.ToString() = "sync"), 12)
        Dim sync As JObject = received.First(Function(r) r.Value("state")?("action")?.ToString() = "sync").Value
        Assert.AreEqual({"TEAM-1", "Whitmore, C", "7"}, {"channel", "state.['l1.s']", "state.['h.e']"}.Select(Function(k) sync.SelectToken(k).ToString()).ToArray())

        board.Close()
        Assert.IsNull(UI.OpenForm(Of Form2)())
        Dim closing As JToken = received.Last().Value("state")
        Assert.AreEqual("stop", closing("action").ToString())
        Assert.AreEqual({""}, closing.Children(Of JProperty)().Where(Function(p) p.Name <> "action").Select(Function(p) p.Value.ToString()).Distinct().ToArray())
    End Sub
End Class
