Imports System.Reflection

''' <summary>
''' Drives the forms as a user would without blocking a test: waits pump the message loop, and
''' modal windows (message boxes, input boxes, the theme editor, colour dialogs) are answered from a
''' forms timer that ticks inside their modal loop.
''' </summary>
Friend Module UI
    Private ReadOnly steps As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    Private WithEvents answerTimer As New Timer With {.Interval = 50}
    ''' <summary>The text of every message box answered so far.</summary>
    Friend ReadOnly messages As New List(Of String)
    ''' <summary>What the program threw while a step ran.</summary>
    Friend ReadOnly thrown As New List(Of Exception)

    ''' <summary>Pumps messages until the condition holds, or fails the test.</summary>
    Friend Sub WaitFor(condition As Func(Of Boolean), Optional seconds As Double = 10)
        Dim deadline As DateTime = DateTime.UtcNow.AddSeconds(seconds)
        Do Until condition()
            If DateTime.UtcNow > deadline Then Assert.Fail("Timed out after " & seconds & " s")
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    Friend Sub Pump(seconds As Double)
        Dim deadline As DateTime = DateTime.UtcNow.AddSeconds(seconds)
        WaitFor(Function() DateTime.UtcNow > deadline, seconds + 5)
    End Sub

    ''' <summary>
    ''' Once a window whose title, or type name, is the key is shown, runs the action on it. Steps
    ''' run in the order given.
    ''' </summary>
    Friend Sub WhenShown(key As String, act As Action(Of Form))
        steps.Enqueue(New KeyValuePair(Of String, Action(Of Form))(key, act))
        answerTimer.Start()
    End Sub

    ''' <summary>Answers the next message box with the result given, and records its text.</summary>
    Friend Sub AnswerMessage(result As DialogResult)
        WhenShown("MessageBoxForm", Sub(f)
                                        messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
                                        f.DialogResult = result
                                    End Sub)
    End Sub

    ''' <summary>Types the text into the next input box with that title and clicks OK.</summary>
    Friend Sub AnswerInput(title As String, text As String)
        WhenShown(title, Sub(f)
                             f.Controls.OfType(Of TextBox)().First().Text = text
                             Click(f, "OK")
                         End Sub)
    End Sub

    ''' <summary>Picks base colour number i in the next colour dialog and clicks OK.</summary>
    Friend Sub AnswerColor(i As Integer)
        WhenShown("Color", Sub(f)
                               Dim swatch As Control = f.Controls.Cast(Of Control)().First(Function(c) c.GetType().Name = "BaseColorControl").Controls(i)
                               swatch.GetType().GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(swatch, {EventArgs.Empty})
                               Click(f, "OK")
                           End Sub)
    End Sub

    Friend Function AllAnswered() As Boolean
        Return steps.Count = 0
    End Function

    Friend Sub ForgetSteps()
        steps.Clear()
    End Sub

    Friend Sub Click(parent As Control, text As String)
        Dim button As Control = FindButton(parent, text)
        If button Is Nothing Then Assert.Fail("No button " & text)
        CType(button, Button).PerformClick()
    End Sub

    Private Function FindButton(parent As Control, text As String) As Control
        For Each c As Control In parent.Controls
            If TypeOf c Is Button AndAlso c.Text = text Then Return c
            Dim found As Control = FindButton(c, text)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    Friend Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().LastOrDefault()
    End Function

    ''' <summary>The text of label lbl in board container cc, e.g. ("l3", "s").</summary>
    Friend Function BoardText(board As Form, cc As String, lbl As String) As String
        Return board.Controls(cc).Controls(lbl).Text
    End Function

    Private Sub answerTimer_Tick(sender As Object, e As EventArgs) Handles answerTimer.Tick
        If steps.Count = 0 Then
            answerTimer.Stop()
            Return
        End If
        Dim forms(Application.OpenForms.Count - 1) As Form
        CType(Application.OpenForms, ICollection).CopyTo(forms, 0)
        For Each f As Form In forms
            If f.Visible AndAlso (f.Text = steps.Peek().Key OrElse f.GetType().Name = steps.Peek().Key) Then
                ' Run outside the tick, so that a modal window the action opens gets a loop that
                ' this timer can tick in. A step that throws closes its window, so the test goes on.
                Dim act As Action(Of Form) = steps.Dequeue().Value
                f.BeginInvoke(New Action(Sub()
                                             Try
                                                 act(f)
                                             Catch ex As Exception
                                                 thrown.Add(ex)
                                                 f.Close()
                                             End Try
                                         End Sub))
                Return
            End If
        Next
    End Sub
End Module

''' <summary>
''' Each test starts from the launch window as on a first run, and leaves no window or answer behind.
''' </summary>
Public MustInherit Class FormsTest
    Protected launch As Form1

    <SetUp>
    Public Sub FirstRunLaunchWindow()
        ' Mono's Reset reloads the values saved before, so each is set back by hand.
        With Global.SkyBoard.My.MySettings.Default
            .themes = ""
            .defaultThemeIndex = 0
            .lines = 0
            .channel = ""
            .requestor = ""
        End With
        launch = New Form1
        launch.Show()
    End Sub

    ''' <summary>Clicks Launch, answers the message that refuses it, and returns its text.</summary>
    Protected Function LaunchRefused() As String
        UI.AnswerMessage(DialogResult.OK)
        launch.LaunchButton.PerformClick()
        Assert.IsNull(UI.OpenForm(Of Form2)())
        Return UI.messages.Last()
    End Function

    <TearDown>
    Public Sub CloseWindows()
        UI.ForgetSteps()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Close()
        Next
        Dim errors As String() = UI.thrown.Select(Function(ex) ex.ToString()).ToArray()
        UI.thrown.Clear()
        Assert.IsEmpty(errors, "Thrown while a step ran")
    End Sub
End Class
