Imports System.Collections.Concurrent
Imports System.Net
Imports Newtonsoft.Json

''' <summary>
''' Sends a board to the broadcast server that My.Settings.broadcastServer names: the layout once,
''' then the board's state from Form2's post timer. Every request is a JSON POST to a path under
''' that address: "test", "layout" or "state".
''' </summary>
Public Class PostData
    Dim channel, description, requestor As String
    Dim state As ConcurrentDictionary(Of String, String)

    Public Sub New(channel As String, description As String, requestor As String, state As ConcurrentDictionary(Of String, String))
        Me.channel = channel
        Me.description = description
        Me.requestor = requestor
        Me.state = state
    End Sub

    ''' <summary>
    ''' Throws when the server can't be reached or does not answer with success.
    ''' </summary>
    Private Shared Sub post(path As String, body As Object)
        Using client As New WebClient
            client.Headers(HttpRequestHeader.ContentType) = "application/json"
            client.UploadString(My.Settings.broadcastServer & path, JsonConvert.SerializeObject(body))
        End Using
    End Sub

    ''' <summary>
    ''' False, after telling the user why, when the server can't be reached or refuses the request.
    ''' </summary>
    Private Shared Function postOrTell(path As String, body As Object) As Boolean
        Try
            post(path, body)
            Return True
        Catch ex As Exception
            MsgBox("The broadcast server at " & My.Settings.broadcastServer & " did not accept the request." & Environment.NewLine & ex.Message)
            Return False
        End Try
    End Function

    Public Shared Function postTest() As Boolean
        Return postOrTell("test", Nothing)
    End Function

    Public Function postLayout(lines As Integer, p As Palette) As Boolean
        Return postOrTell("layout", New With {channel, description, requestor, lines, .palette = p})
    End Function

    ''' <summary>
    ''' The post timer's callback, on a thread-pool thread. A snapshot goes out only while an
    ''' "action" asks for one; afterwards that action is removed whether or not the server answered,
    ''' so Form2_Closed, which waits for it to go, never hangs. An action set since the snapshot stays
    ''' for the next tick.
    ''' </summary>
    Public Sub postState(o As Object)
        Dim snapshot As New Dictionary(Of String, String)(state)
        If Not snapshot.ContainsKey("action") Then Exit Sub
        Try
            post("state", New With {channel, .state = snapshot})
        Catch ex As Exception
        End Try
        CType(state, ICollection(Of KeyValuePair(Of String, String))).Remove(New KeyValuePair(Of String, String)("action", snapshot("action")))
    End Sub
End Class
