Imports System.IO.Ports
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json

''' <summary>
''' Launch form: collects port, lane, theme, logging, replay, demo and broadcast choices in
''' form-level flags, then passes them all to a new Form2. The flags are kept in step by the
''' checkbox handlers below, so demo, logging and replay exclude one another.
''' </summary>
Public Class Form1
    Dim numLines As Integer
    Dim testPattern As Boolean = False
    Dim demo As Boolean = False
    Dim logging As Boolean = False
    Dim readFile As Boolean = False
    Dim passthrough As Boolean = False
    Dim broadcast As Boolean = False


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'AppState variables are values that apply to whole application instance
        'Initialize app themes
        AppState.appThemes = New List(Of Theme)
        ' Themes must be loaded before the index lookups below. The saved defaultThemeIndex has to
        ' fall within the loaded list, or the palette lookup throws.
        createThemes()
        AppState.defaultThemeIndex = My.Settings.defaultThemeIndex
        AppState.activeThemeIndex = AppState.defaultThemeIndex


        'Apply default theme to form items
        updateFormColors(AppState.appThemes(AppState.activeThemeIndex).palette)

        ChannelTextBox.Text = My.Settings.channel
        RequestorTextBox.Text = My.Settings.requestor

        If My.Settings.lines > 0 Then
            ' Assigning Value raises ValueChanged, which is what sets numLines. The saved count
            ' must lie within the control's range of 6 to 10.
            NumericUpDown1.Value = My.Settings.lines
        End If

        logPathLabel.Text = AppState.logPath
        ' The replay label starts out showing the log folder until a replay file is picked.
        replayFileLabel.Text = AppState.logPath


        refreshPortListBox()


        'Required to set focus so enter button doesn't automatically click
        LaunchButton.Select()

    End Sub

    Private Sub Form1_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed

        ' Stores the lane count last set through the control.
        My.Settings.lines = numLines


    End Sub

    ''' <summary>
    ''' An empty themes setting means nothing has been saved yet, so five built-in themes (indexes 0
    ''' to 4) are used.
    ''' </summary>
    Private Sub createThemes()
        'Check to see if preferences have previously been saved (if not, will receive empty string)
        If My.Settings.themes = "" Then
            'If first run, application will not have previously saved themes, so use defaults
            AppState.appThemes.Add(New Theme("Red/White", Color.White, Color.Firebrick, Color.Maroon, Color.White, Color.Firebrick, Color.White, Color.White, Color.Maroon))
            AppState.appThemes.Add(New Theme("Blue/Gold", Color.DarkBlue, Color.Gold, Color.DarkBlue, Color.Gold, Color.DarkBlue, Color.Gold, Color.White, Color.DarkBlue))
            AppState.appThemes.Add(New Theme("Black/White", Color.Black, Color.White, Color.Black, Color.White, Color.Black, Color.White, Color.Black, Color.White))
            AppState.appThemes.Add(New Theme("Dark", Color.Black, Color.White, Color.FromArgb(255, 50, 50, 50), Color.White, Color.Black, Color.White, Color.FromArgb(255, 50, 50, 50), Color.White))
            AppState.appThemes.Add(New Theme("White/Black", Color.White, Color.Black, Color.White, Color.Black, Color.White, Color.Black, Color.White, Color.Black))
        Else
            'If any previous themes have been saved, use those
            AppState.appThemes = JsonConvert.DeserializeObject(Of List(Of Theme))(My.Settings.themes)
        End If
    End Sub

    Private Sub LaunchButton_Click(sender As Object, e As EventArgs) Handles LaunchButton.Click
        ' Port checks run only when no other data source is chosen. Accepting the no-port prompt
        ' sets testPattern, and it stays set across launches until a port is selected, or demo or
        ' replay is turned on.
        If (demo = False) Then
            If (testPattern = False) Then
                If (readFile = False) Then
                    If (ListBox1.SelectedIndex = -1) Then
                        If MsgBox("No COM port selected." + Environment.NewLine + "Hit OK to show test pattern or Cancel to go back.", MsgBoxStyle.OkCancel) = vbCancel Then
                            Exit Sub
                        Else
                            testPattern = True
                        End If
                    Else
                        AppState.consoleComPortName = ListBox1.SelectedItem.ToString

                        If passthrough = True Then
                            If ListBox2.SelectedIndex = -1 Then
                                MsgBox("You must select a valid COM port to output to RTD/Display", MsgBoxStyle.OkOnly)
                                Exit Sub
                            Else
                                AppState.displayComPortName = ListBox2.SelectedItem.ToString

                                ' One port cannot serve as both console input and display output.
                                If AppState.displayComPortName = AppState.consoleComPortName Then
                                    MsgBox("You must select different COM ports for console input and RTD/Display output", MsgBoxStyle.OkOnly)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        'Validate channel names to ensure standardization
        If (broadcast = True) Then

            ' The trimmed text is written back so that the checks, the saved settings and Form2
            ' all see the same values.
            ChannelTextBox.Text = ChannelTextBox.Text.Trim
            DescriptionTextBox.Text = DescriptionTextBox.Text.Trim
            RequestorTextBox.Text = RequestorTextBox.Text.Trim

            Dim m As Regex

            ' At least four characters from A-Z, 0-9, underscore or hyphen. ChannelTextBox forces
            ' upper case as the user types. For example "AB-1" passes, while "AB1" and "AB 12"
            ' fail.
            m = New Regex("^[A-Z0-9_\-]{4,}$")

            If Not m.IsMatch(ChannelTextBox.Text) Then
                MsgBox("You must provide a unique team abbreviation/channel name for your broadcast.  This must contain at least four uppercase characters or numbers and may include underscores and hyphens but no other special characters.", MsgBoxStyle.OkOnly)
                ChannelTextBox.Select()
                Exit Sub
            End If

            ' This comparison is case-sensitive, and the requester box is not upper-cased. So
            ' "abcd" against the channel "ABCD" is accepted.
            If (RequestorTextBox.Text.Length < 3) Or (ChannelTextBox.Text = RequestorTextBox.Text) Then
                MsgBox("You must provide a unique name identifying who is making this broadcast.  It must be different from the team abbreviation/channel and must contain at least three characters.", MsgBoxStyle.OkOnly)
                RequestorTextBox.Select()
                Exit Sub
            End If

        End If

        ' These values are stored on every launch, even when broadcast is off.
        My.Settings.channel = ChannelTextBox.Text
        My.Settings.requestor = RequestorTextBox.Text

        ' Instantiate a Form2 object.
        Dim Form2 As New Form2(testPattern, demo, logging, readFile, passthrough, broadcast, ChannelTextBox.Text, DescriptionTextBox.Text, RequestorTextBox.Text, numLines, AppState.appThemes(AppState.activeThemeIndex).palette)


        ' Show a modeless version of the form.
        Form2.Show()
    End Sub

    Private Sub demoCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles demoCheckBox.CheckedChanged
        If demoCheckBox.Checked Then
            demo = True
            ' Clearing these boxes re-enters their handlers, which reset logging and readFile.
            logCheckBox.Checked = False
            replayCheckBox.Checked = False
            testPattern = False
            ListBox1.ClearSelected()
        Else
            demo = False
        End If
    End Sub
    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        'If an actual COM port is selected, cancel out of test pattern
        If ListBox1.SelectedIndex > -1 Then
            testPattern = False
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        numLines = Convert.ToInt32(NumericUpDown1.Value)
    End Sub


    Private Sub passthroughCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles passthroughCheckBox.CheckedChanged


        If passthroughCheckBox.Checked Then
            For Each sp As String In My.Computer.Ports.SerialPortNames
                Try
                    ' Opening and closing each port tests that it is usable. Ports that throw, for
                    ' example because they are in use, are left out. The list may still include
                    ' the console port, which is rejected at launch.
                    My.Computer.Ports.OpenSerialPort(sp).Close()
                    ListBox2.Items.Add(sp)

                Catch
                End Try
            Next

            RTDLabel.Enabled = True
            ListBox2.Enabled = True

            passthrough = True

        Else
            RTDLabel.Enabled = False
            ListBox2.Enabled = False
            ' Cleared so that the next check does not add the ports a second time.
            ListBox2.Items.Clear()

            passthrough = False
        End If
    End Sub

    Private Sub logCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles logCheckBox.CheckedChanged

        Dim FolderBrowserDialog1 As New FolderBrowserDialog


        If logCheckBox.Checked Then

            FolderBrowserDialog1.SelectedPath = AppState.logPath

            If FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                AppState.logPath = FolderBrowserDialog1.SelectedPath
                logPathLabel.Text = AppState.logPath
                logging = True
                demoCheckBox.Checked = False
                replayCheckBox.Checked = False

            Else
                'If unsuccessful in selecting file, restore checkbox to unchecked
                logging = False
                ' This re-enters the handler through the Else branch.
                logCheckBox.Checked = False
            End If
        Else
            logging = False
        End If
    End Sub

    Private Sub replayCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles replayCheckBox.CheckedChanged
        Dim FileDialog1 As New OpenFileDialog

        If replayCheckBox.Checked Then


            If FileDialog1.ShowDialog() = DialogResult.OK Then
                AppState.fileName = FileDialog1.FileName
                replayFileLabel.Text = AppState.fileName
                readFile = True
                logCheckBox.Checked = False
                demoCheckBox.Checked = False
                testPattern = False
                ' Replay reads from a file, so any port choice and the test pattern are dropped.
                ListBox1.ClearSelected()


            Else
                'If unsuccessful in selecting file, restore checkbox to unchecked
                readFile = False
                replayCheckBox.Checked = False
            End If
        Else
            readFile = False

        End If
    End Sub

    Private Sub refreshPortListBox()
        'If serial port is unavailable and program tries to open it, it throws an exception that crashes the program.  Adding Try/Catch code to test before adding
        ListBox1.Items.Clear()

        Dim sp As String
        For Each sp In My.Computer.Ports.SerialPortNames
            Try
                My.Computer.Ports.OpenSerialPort(sp).Close()
                ListBox1.Items.Add(sp)

            Catch ex As Exception
            End Try
        Next

        'If RTD pass-through is enabled but Console is disconnected, lists go out of sync and RTD software doesn't lose connection.
        'Workaround will be to disable functionality if only one port is available.  This reduces flexibility.
        If ListBox1.Items.Count > 1 Then
            passthroughCheckBox.Enabled = True
        Else
            passthroughCheckBox.Enabled = False
            ' Unchecking fires the passthrough handler, which empties ListBox2 and clears
            ' passthrough.
            passthroughCheckBox.Checked = False
        End If

        'If only one port is available, preemptively select it so that lazy users don't need to click it (and this makes program look for
        'COM port on startup on fresh installs)
        If ListBox1.Items.Count = 1 Then
            ' This raises SelectedIndexChanged, which clears testPattern.
            ListBox1.SelectedIndex = 0
        End If
    End Sub
    Private Sub RefreshButton_Click(sender As Object, e As EventArgs) Handles RefreshButton.Click
        refreshPortListBox()
    End Sub

    Private Sub setColorsButton_Click(sender As Object, e As EventArgs) Handles setColorsButton.Click
        Dim form3 As New Form3
        form3.ShowDialog()

        ' Only OK commits the changes. Cancel leaves the themes and settings untouched.
        If (form3.DialogResult = DialogResult.OK) Then
            'Copy themes from form to app state variable
            AppState.appThemes.Clear()

            Dim iTheme As Integer

            For iTheme = 0 To form3.formThemes.Count - 1
                AppState.appThemes.Add(New Theme(form3.formThemes(iTheme)))
            Next

            ' This index must be valid for the list just rebuilt.
            AppState.activeThemeIndex = form3.formThemeIndex

            updateFormColors(AppState.appThemes(AppState.activeThemeIndex).palette)


            AppState.defaultThemeIndex = form3.defaultThemeIndex

            'Save current theme to config (whether or not the default theme changed)
            My.Settings.defaultThemeIndex = AppState.defaultThemeIndex

            'Serialize and save themes
            My.Settings.themes = JsonConvert.SerializeObject(AppState.appThemes)

            'Save settings
            My.Settings.Save()

        End If
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        form3.Dispose()
    End Sub

    Private Sub broadcastCheckBox_CheckedChanged(sender As Object, e As EventArgs) Handles broadcastCheckBox.CheckedChanged

        If broadcastCheckBox.Checked Then

            broadcast = True

            ChannelTextBox.Enabled = True
            ChannelLabel.Enabled = True
            DescriptionTextBox.Enabled = True
            DescriptionLabel.Enabled = True
            RequestorTextBox.Enabled = True
            RequestorLabel.Enabled = True

            ChannelTextBox.Select()

        Else
            broadcast = False

            ChannelTextBox.Enabled = False
            ChannelLabel.Enabled = False
            DescriptionTextBox.Enabled = False
            DescriptionLabel.Enabled = False
            RequestorTextBox.Enabled = False
            RequestorLabel.Enabled = False

        End If
    End Sub
    Private Sub updateFormColors(p As Palette)
        hdrSample.BackColor = p.headerBG
        hdrSample.ForeColor = p.headerFG
        oddSample.BackColor = p.oddBG
        oddSample.ForeColor = p.oddFG
        evenSample.BackColor = p.evenBG
        evenSample.ForeColor = p.evenFG
        ftrSample.BackColor = p.footerBG
        ftrSample.ForeColor = p.footerFG
    End Sub

    Private Sub TestButton_Click(sender As Object, e As EventArgs) Handles TestButton.Click
        'Strictly a validation method.  This represents initial connection to the server and is required to ensure that the server configuration files are valid.
        If PostData.postTest = True Then
            MsgBox("Connection to remote server was successful.")
        End If



    End Sub
End Class
