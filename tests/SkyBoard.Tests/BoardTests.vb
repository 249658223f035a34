Public Class BoardTests
    Inherits FormsTest

    <Test>
    Public Sub TestPatternShowsInTheLanesAndThemeChosen()
        launch.NumericUpDown1.Value = 10
        launch.ListBox1.ClearSelected()
        UI.AnswerMessage(DialogResult.Cancel)
        launch.LaunchButton.PerformClick()
        Assert.IsNull(UI.OpenForm(Of Form2)())

        UI.AnswerMessage(DialogResult.OK)
        launch.LaunchButton.PerformClick()
        Dim board As Form2 = UI.OpenForm(Of Form2)()
        UI.WaitFor(Function() UI.BoardText(board, "f", "s4") = "999")
        Assert.AreEqual("Bbbb Ssssss 999 Mmmmmm Rrrrrry", UI.BoardText(board, "h", "f"))
        Assert.AreEqual({"Abcdefghi, Z", "TEA10", "10", "10", "00:00.00", "0:00.00"},
                        {"s", "m", "l", "p", "t", "u"}.Select(Function(l) UI.BoardText(board, "l10", l)).ToArray())
        Assert.AreEqual("TEAM9", UI.BoardText(board, "l9", "m"))
        Assert.AreEqual(Color.Firebrick, board.Controls("l10").BackColor)
        Assert.AreEqual(Color.Maroon, board.Controls("l9").BackColor)

        ' The theme editor's Test Pattern button shows six lanes in the theme selected there.
        UI.WhenShown("SkyBoard Themes",
            Sub(editor)
                CType(editor.Controls("ListBox1"), ListBox).SelectedIndex = 1
                UI.Click(editor, "Test Pattern")
                UI.Click(editor, "Cancel")
            End Sub)
        launch.setColorsButton.PerformClick()
        board = UI.OpenForm(Of Form2)()
        UI.WaitFor(Function() UI.BoardText(board, "l6", "l") = "6")
        Assert.IsNull(board.Controls("l7"))
        Assert.AreEqual(Color.DarkBlue, board.Controls("l1").BackColor)
        Assert.AreEqual(Color.Gold, board.Controls("l1").ForeColor)
    End Sub

    <Test>
    Public Sub DemoRunsTheClockAndFillsTheScriptedHeat()
        launch.NumericUpDown1.Value = 10
        launch.demoCheckBox.Checked = True
        launch.LaunchButton.PerformClick()
        Dim board As Form2 = UI.OpenForm(Of Form2)()

        UI.Pump(3.5)
        Assert.AreEqual("", UI.BoardText(board, "h", "t"))
        UI.WaitFor(Function() UI.BoardText(board, "l10", "s") <> "", 2)
        Assert.AreEqual({"7", "1", "Boys 100 Free Junior Varsity"}, {"e", "h", "f"}.Select(Function(l) UI.BoardText(board, "h", l)).ToArray())
        Assert.AreEqual({"Castillo, D", "NN", "10", "", ""}, {"s", "m", "l", "p", "t"}.Select(Function(l) UI.BoardText(board, "l10", l)).ToArray())

        UI.WaitFor(Function() UI.BoardText(board, "l2", "p") = "2", 25)
        Assert.AreEqual({"1", "21.23"}, {"p", "t"}.Select(Function(l) UI.BoardText(board, "l1", l)).ToArray())
        Assert.AreEqual("21.59", UI.BoardText(board, "l2", "t"))
        Assert.AreEqual(21.2, Double.Parse(UI.BoardText(board, "h", "t")), 0.3)
    End Sub

    <Test>
    Public Sub BoardLosesItsBorderWhenMaximisedAndLaysOutAgainWhenResized()
        launch.ListBox1.ClearSelected()
        UI.AnswerMessage(DialogResult.OK)
        launch.LaunchButton.PerformClick()
        Dim board As Form2 = UI.OpenForm(Of Form2)()

        ' 64-bit Mono reads, and rewrites, _NET_WM_STATE as 32-bit values: it sees a maximised
        ' window only when the window manager lists a third state after the two maximised ones (on
        ' top, here), and the border change then ends the maximised state again. So the border is
        ' checked as each size change leaves it, and Esc (only for a maximised board) is not pressed.
        Dim borders As New List(Of FormBorderStyle)
        AddHandler board.SizeChanged, Sub() borders.Add(board.FormBorderStyle)
        board.TopMost = True
        board.WindowState = FormWindowState.Maximized
        UI.WaitFor(Function() borders.Contains(FormBorderStyle.None))
        UI.WaitFor(Function() board.FormBorderStyle = FormBorderStyle.Sizable)

        Dim rowHeight As Integer = board.Controls("l1").Height
        board.ClientSize = New Size(800, 400)
        UI.WaitFor(Function() board.Controls("l1").Height < rowHeight)
        Assert.AreEqual(Math.Ceiling(board.ClientSize.Height / 8.2), board.Controls("l1").Height)
        Assert.AreEqual(board.ClientSize.Width, board.Controls("l6").Width)
        ' Mono draws a label's text only where one line of its font fits: the clock's too.
        Dim clock As Control = board.Controls("h").Controls("t")
        Assert.Less(clock.Font.Height, clock.Height)
    End Sub
End Class
