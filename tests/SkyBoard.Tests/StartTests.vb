Imports Newtonsoft.Json
Imports SkyBoard.My

Public Class StartTests
    Inherits FormsTest

    <Test>
    Public Sub FirstRunShowsBuiltInThemesAndSavedChoicesComeBack()
        ' The themes setting is blank on a first run, so the five built-in themes are loaded.
        Assert.AreEqual({"Red/White", "Blue/Gold", "Black/White", "Dark", "White/Black"}, AppState.appThemes.Select(Function(t) t.name).ToArray())
        ' Default index 0 puts the first theme, Red/White, on the launch window's samples.
        Assert.AreEqual(Color.White, launch.hdrSample.BackColor)
        Assert.AreEqual(Color.Firebrick, launch.hdrSample.ForeColor)

        ' A saved list of themes with its default, as the theme editor's Apply leaves them.
        AppState.appThemes(3).name = "Night"
        ' The renamed list goes into settings as JSON, with Night as the default.
        MySettings.Default.themes = JsonConvert.SerializeObject(AppState.appThemes)
        MySettings.Default.defaultThemeIndex = 3
        launch.NumericUpDown1.Value = 9
        launch.ChannelTextBox.Text = "TEAM-1"
        launch.RequestorTextBox.Text = "Coach"
        launch.demoCheckBox.Checked = True
        launch.LaunchButton.PerformClick()
        launch.Close()
        ' Saving and then reloading makes the next Form1 read the stored values rather than ones
        ' left in memory.
        MySettings.Default.Save()
        MySettings.Default.Reload()

        Dim nextStart As New Form1
        nextStart.Show()
        Assert.AreEqual("Night", AppState.appThemes(3).name)
        ' Night keeps the colours of the theme it was renamed from, so its odd-lane fill is RGB
        ' 50, 50, 50.
        Assert.AreEqual(Color.FromArgb(255, 50, 50, 50), nextStart.oddSample.BackColor)
        Assert.AreEqual(9, nextStart.NumericUpDown1.Value)
        Assert.AreEqual("TEAM-1", nextStart.ChannelTextBox.Text)
        Assert.AreEqual("Coach", nextStart.RequestorTextBox.Text)
    End Sub
End Class
