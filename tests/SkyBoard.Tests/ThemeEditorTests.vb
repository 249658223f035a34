Imports Newtonsoft.Json
Imports SkyBoard.My

Public Class ThemeEditorTests
    Inherits FormsTest

    ''' <summary>
    ''' Returns the buttons in the same order as Colors lists the palette's fields, header fill to
    ''' footer text; Find with True searches nested containers too.
    ''' </summary>
    Private Function ColorButtons(editor As Form) As Button()
        Return {"hdrBGbtn", "hdrFGbtn", "oBGbtn", "oFGbtn", "eBGbtn", "eFGbtn", "ftrBGbtn", "ftrFGbtn"}.
            Select(Function(n) CType(editor.Controls.Find(n, True)(0), Button)).ToArray()
    End Function

    Private Shared Function Colors(p As Palette) As Color()
        Return {p.headerBG, p.headerFG, p.oddBG, p.oddFG, p.evenBG, p.evenFG, p.footerBG, p.footerFG}
    End Function

    <Test>
    Public Sub ApplySavesEditedThemesAndTheDefaultThatNamesTheSameTheme()
        ' Filled inside the editor's step and checked once the modal editor has closed and
        ' setColorsButton's click has returned.
        Dim afterDelete As Object() = Nothing
        UI.WhenShown("SkyBoard Themes",
            Sub(editor)
                Dim list As ListBox = CType(editor.Controls("ListBox1"), ListBox)
                ' Index 3 (Dark) becomes the default, is renamed Night and is copied as Mine; the
                ' colour buttons then recolour that copy.
                list.SelectedIndex = 3
                UI.Click(editor, "Set Default")
                UI.AnswerInput("Rename Theme", "Night")
                UI.Click(editor, "Rename")
                UI.AnswerInput("Copy Theme", "Mine")
                UI.Click(editor, "Copy")
                For Each b As Button In ColorButtons(editor)
                    ' Every button gets the same base colour 5, so all eight colours of the copy
                    ' end up equal.
                    UI.AnswerColor(5)
                    b.PerformClick()
                Next
                list.SelectedIndex = 0
                UI.AnswerMessage(DialogResult.Yes)
                ' Deleting index 0 shifts the rest up one, so the default, Night, moves from 3 to
                ' 2.
                UI.Click(editor, "Delete")
                afterDelete = {list.SelectedItem, editor.Controls.Find("hdrSample", True)(0).BackColor.ToArgb()}
                ' Mine, now at index 4, is selected when Apply runs, yet the saved default stays
                ' on Night.
                list.SelectedIndex = 4
                UI.Click(editor, "Apply")
            End Sub)
        launch.setColorsButton.PerformClick()
        ' The theme that followed the deleted first one is selected and shown.
        Assert.AreEqual({"Blue/Gold", Color.DarkBlue.ToArgb()}, afterDelete)

        Dim saved As List(Of Theme) = JsonConvert.DeserializeObject(Of List(Of Theme))(MySettings.Default.themes)
        Assert.AreEqual({"Blue/Gold", "Black/White", "Night", "White/Black", "Mine"}, saved.Select(Function(t) t.name).ToArray())
        ' Index 2 is Night in the saved list, so the default follows the theme rather than its old
        ' place.
        Assert.AreEqual(2, MySettings.Default.defaultThemeIndex)
        ' Every colour button recoloured the copy alone; the theme it was copied from kept its own.
        Dim white As Color = saved(4).palette.headerBG
        Assert.That(Colors(saved(4).palette), Has.All.EqualTo(white))
        Assert.AreEqual(Color.Black, saved(2).palette.headerBG)
        ' The launch window's samples take the theme selected at Apply, here Mine.
        Assert.AreEqual(white, launch.ftrSample.ForeColor)
    End Sub

    <Test>
    Public Sub CancelChangesNothingAndApplyKeepsTheSavedDefault()
        ' Set before a new Form1 is made, so that launch window starts with default 3.
        MySettings.Default.defaultThemeIndex = 3
        launch.Close()
        launch = New Form1
        launch.Show()
        Dim before As Color() = Colors(AppState.appThemes(0).palette)
        Dim lastLeft As Object = Nothing

        UI.WhenShown("SkyBoard Themes",
            Sub(editor)
                Dim list As ListBox = CType(editor.Controls("ListBox1"), ListBox)
                list.SelectedIndex = 0
                UI.AnswerColor(5)
                ' Recolours theme 0's header fill, which Cancel must undo.
                ColorButtons(editor)(0).PerformClick()
                ' Deleting the first theme until one is left, the last time the first of two.
                For i As Integer = 1 To 4
                    list.SelectedIndex = 0
                    UI.AnswerMessage(DialogResult.Yes)
                    UI.Click(editor, "Delete")
                Next
                lastLeft = list.SelectedItem
                UI.Click(editor, "Cancel")
            End Sub)
        launch.setColorsButton.PerformClick()
        Assert.AreEqual("White/Black", lastLeft)
        Assert.AreEqual(5, AppState.appThemes.Count)
        ' Cancel leaves the five themes, their colours and the blank themes setting as they were.
        Assert.AreEqual(before, Colors(AppState.appThemes(0).palette))
        Assert.AreEqual("", MySettings.Default.themes)

        ' Apply without Set Default keeps the default that was saved.
        UI.WhenShown("SkyBoard Themes", Sub(editor) UI.Click(editor, "Apply"))
        launch.setColorsButton.PerformClick()
        Assert.AreEqual(3, MySettings.Default.defaultThemeIndex)

        ' Deleting the default when it is last makes the theme before it the default.
        UI.WhenShown("SkyBoard Themes",
            Sub(editor)
                ' White/Black, last at index 4, becomes the default and is deleted: four themes
                ' remain and the default moves back to 3.
                CType(editor.Controls("ListBox1"), ListBox).SelectedIndex = 4
                UI.Click(editor, "Set Default")
                UI.AnswerMessage(DialogResult.Yes)
                UI.Click(editor, "Delete")
                UI.Click(editor, "Apply")
            End Sub)
        launch.setColorsButton.PerformClick()
        Assert.AreEqual({4, 3}, {AppState.appThemes.Count, MySettings.Default.defaultThemeIndex})
    End Sub
End Class
