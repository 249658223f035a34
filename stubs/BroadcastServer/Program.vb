' Stand-in for SkyBoard's broadcast web server, which is not to be had. It listens on the address
' of SkyBoard's broadcastServer setting (read from src/app.config, or the config file named as the
' argument) and does the work of what PostData sends, printing one line a request:
'   POST test    answers, so that Test Server Connection succeeds;
'   POST layout  keeps a channel's board: lane count, meet name, requester and colours;
'   POST state   applies a snapshot of labels to that channel's board, and prints the action with
'                the labels that changed; a channel with no layout is refused.
Imports System.IO
Imports System.Net
Imports System.Xml.Linq
Imports Newtonsoft.Json.Linq

Module Program
    ReadOnly boards As New Dictionary(Of String, Dictionary(Of String, String))

    Sub Main(args As String())
        Dim config As String = If(args.Length > 0, args(0), "src/app.config")
        Dim address As String = XDocument.Load(config).Descendants("setting").First(Function(s) s.@name = "broadcastServer").Element("value").Value
        Dim listener As New HttpListener
        listener.Prefixes.Add(address)
        listener.Start()
        Console.WriteLine("Broadcast server stand-in listening on " & address)
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Try
                Using reader As New StreamReader(context.Request.InputStream)
                    context.Response.StatusCode = Answer(context.Request.Url.AbsolutePath.Substring(1), JToken.Parse(reader.ReadToEnd()))
                End Using
            Catch ex As Exception
                Console.WriteLine(context.Request.Url.AbsolutePath & ": refused, " & ex.Message)
                context.Response.StatusCode = 400
            End Try
            context.Response.Close()
        Loop
    End Sub

    Function Answer(path As String, body As JToken) As Integer
        Select Case path
            Case "test"
                Console.WriteLine("test: answered")
                Return 200
            Case "layout"
                Dim channel As String = body.Value(Of String)("channel")
                boards(channel) = New Dictionary(Of String, String)
                Dim colours As IEnumerable(Of String) = body("palette").Children(Of JProperty)().Select(Function(c) c.Name & "=" & c.Value.ToString())
                Console.WriteLine($"layout {channel}: {body("lines")} lanes, meet ""{body("description")}"", requester {body("requestor")}, {String.Join(" ", colours)}")
                Return 200
            Case "state"
                Dim channel As String = body.Value(Of String)("channel")
                Dim board As Dictionary(Of String, String) = Nothing
                If Not boards.TryGetValue(channel, board) Then
                    Console.WriteLine($"state {channel}: refused, the channel has no layout")
                    Return 409
                End If
                Dim action As String = ""
                Dim changed As New List(Of String)
                For Each label As JProperty In body("state").Children(Of JProperty)()
                    Dim text As String = label.Value.ToString()
                    Dim before As String = Nothing
                    If label.Name = "action" Then
                        action = text
                    ElseIf Not board.TryGetValue(label.Name, before) OrElse before <> text Then
                        board(label.Name) = text
                        changed.Add($"{label.Name}=""{text}""")
                    End If
                Next
                Console.WriteLine($"state {channel} {action}: {String.Join(", ", changed)}")
                Return 200
        End Select
        Console.WriteLine(path & ": refused, no such request")
        Return 404
    End Function
End Module
