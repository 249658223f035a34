<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LaunchButton = New System.Windows.Forms.Button()
        Me.logCheckBox = New System.Windows.Forms.CheckBox()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.replayCheckBox = New System.Windows.Forms.CheckBox()
        Me.passthroughCheckBox = New System.Windows.Forms.CheckBox()
        Me.ListBox2 = New System.Windows.Forms.ListBox()
        Me.RTDLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.hdrSample = New System.Windows.Forms.Label()
        Me.oddSample = New System.Windows.Forms.Label()
        Me.evenSample = New System.Windows.Forms.Label()
        Me.ftrSample = New System.Windows.Forms.Label()
        Me.setColorsButton = New System.Windows.Forms.Button()
        Me.logPathLabel = New System.Windows.Forms.Label()
        Me.replayFileLabel = New System.Windows.Forms.Label()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.RefreshButton = New System.Windows.Forms.Button()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.demoCheckBox = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.DescriptionTextBox = New System.Windows.Forms.TextBox()
        Me.TestButton = New System.Windows.Forms.Button()
        Me.RequestorLabel = New System.Windows.Forms.Label()
        Me.RequestorTextBox = New System.Windows.Forms.TextBox()
        Me.ChannelLabel = New System.Windows.Forms.Label()
        Me.ChannelTextBox = New System.Windows.Forms.TextBox()
        Me.broadcastCheckBox = New System.Windows.Forms.CheckBox()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(26, 40)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(92, 134)
        Me.ListBox1.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(23, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Console Port:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LaunchButton
        '
        Me.LaunchButton.Location = New System.Drawing.Point(151, 312)
        Me.LaunchButton.Name = "LaunchButton"
        Me.LaunchButton.Size = New System.Drawing.Size(75, 23)
        Me.LaunchButton.TabIndex = 3
        Me.LaunchButton.Text = "Launch>>"
        Me.LaunchButton.UseVisualStyleBackColor = True
        '
        'logCheckBox
        '
        Me.logCheckBox.AutoSize = True
        Me.logCheckBox.Location = New System.Drawing.Point(24, 111)
        Me.logCheckBox.Name = "logCheckBox"
        Me.logCheckBox.Size = New System.Drawing.Size(68, 17)
        Me.logCheckBox.TabIndex = 6
        Me.logCheckBox.Text = "Log data"
        Me.logCheckBox.UseVisualStyleBackColor = True
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(24, 32)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {6, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(100, 20)
        Me.NumericUpDown1.TabIndex = 4
        Me.NumericUpDown1.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(21, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(81, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Lanes:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'replayCheckBox
        '
        Me.replayCheckBox.AutoSize = True
        Me.replayCheckBox.Location = New System.Drawing.Point(24, 159)
        Me.replayCheckBox.Name = "replayCheckBox"
        Me.replayCheckBox.Size = New System.Drawing.Size(92, 17)
        Me.replayCheckBox.TabIndex = 7
        Me.replayCheckBox.Text = "Replay log file"
        Me.replayCheckBox.UseVisualStyleBackColor = True
        '
        'passthroughCheckBox
        '
        Me.passthroughCheckBox.AutoSize = True
        Me.passthroughCheckBox.Enabled = False
        Me.passthroughCheckBox.Location = New System.Drawing.Point(185, 32)
        Me.passthroughCheckBox.Name = "passthroughCheckBox"
        Me.passthroughCheckBox.Size = New System.Drawing.Size(114, 17)
        Me.passthroughCheckBox.TabIndex = 8
        Me.passthroughCheckBox.Text = "Pass-through RTD"
        Me.passthroughCheckBox.UseVisualStyleBackColor = True
        '
        'ListBox2
        '
        Me.ListBox2.Enabled = False
        Me.ListBox2.FormattingEnabled = True
        Me.ListBox2.Location = New System.Drawing.Point(185, 72)
        Me.ListBox2.Name = "ListBox2"
        Me.ListBox2.Size = New System.Drawing.Size(92, 69)
        Me.ListBox2.TabIndex = 9
        '
        'RTDLabel
        '
        Me.RTDLabel.Enabled = False
        Me.RTDLabel.Location = New System.Drawing.Point(182, 52)
        Me.RTDLabel.Name = "RTDLabel"
        Me.RTDLabel.Size = New System.Drawing.Size(115, 17)
        Me.RTDLabel.TabIndex = 18
        Me.RTDLabel.Text = "Display Port:"
        Me.RTDLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(172, 27)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Theme:"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.hdrSample, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.oddSample, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.evenSample, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.ftrSample, 0, 3)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(175, 46)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 4
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(134, 128)
        Me.TableLayoutPanel1.TabIndex = 15
        '
        'hdrSample
        '
        Me.hdrSample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.hdrSample.AutoSize = True
        Me.hdrSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hdrSample.Location = New System.Drawing.Point(3, 0)
        Me.hdrSample.Name = "hdrSample"
        Me.hdrSample.Size = New System.Drawing.Size(128, 32)
        Me.hdrSample.TabIndex = 6
        Me.hdrSample.Text = "Header"
        Me.hdrSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'oddSample
        '
        Me.oddSample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.oddSample.AutoSize = True
        Me.oddSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oddSample.Location = New System.Drawing.Point(3, 32)
        Me.oddSample.Name = "oddSample"
        Me.oddSample.Size = New System.Drawing.Size(128, 32)
        Me.oddSample.TabIndex = 11
        Me.oddSample.Text = "Odd Lane"
        Me.oddSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'evenSample
        '
        Me.evenSample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.evenSample.AutoSize = True
        Me.evenSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.evenSample.Location = New System.Drawing.Point(3, 64)
        Me.evenSample.Name = "evenSample"
        Me.evenSample.Size = New System.Drawing.Size(128, 32)
        Me.evenSample.TabIndex = 12
        Me.evenSample.Text = "Even Lane"
        Me.evenSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ftrSample
        '
        Me.ftrSample.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ftrSample.AutoSize = True
        Me.ftrSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ftrSample.Location = New System.Drawing.Point(3, 96)
        Me.ftrSample.Name = "ftrSample"
        Me.ftrSample.Size = New System.Drawing.Size(128, 32)
        Me.ftrSample.TabIndex = 13
        Me.ftrSample.Text = "Footer"
        Me.ftrSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'setColorsButton
        '
        Me.setColorsButton.Location = New System.Drawing.Point(202, 188)
        Me.setColorsButton.Name = "setColorsButton"
        Me.setColorsButton.Size = New System.Drawing.Size(80, 23)
        Me.setColorsButton.TabIndex = 2
        Me.setColorsButton.Text = "Change"
        Me.setColorsButton.UseVisualStyleBackColor = True
        '
        'logPathLabel
        '
        Me.logPathLabel.AutoSize = True
        Me.logPathLabel.Location = New System.Drawing.Point(21, 131)
        Me.logPathLabel.Name = "logPathLabel"
        Me.logPathLabel.Size = New System.Drawing.Size(39, 13)
        Me.logPathLabel.TabIndex = 13
        Me.logPathLabel.Text = "Label3"
        '
        'replayFileLabel
        '
        Me.replayFileLabel.AutoSize = True
        Me.replayFileLabel.Location = New System.Drawing.Point(21, 179)
        Me.replayFileLabel.Name = "replayFileLabel"
        Me.replayFileLabel.Size = New System.Drawing.Size(39, 13)
        Me.replayFileLabel.TabIndex = 14
        Me.replayFileLabel.Text = "Label4"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 12)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(347, 273)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.RefreshButton)
        Me.TabPage1.Controls.Add(Me.ListBox1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.Label4)
        Me.TabPage1.Controls.Add(Me.TableLayoutPanel1)
        Me.TabPage1.Controls.Add(Me.setColorsButton)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(339, 247)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Main Settings"
        '
        'RefreshButton
        '
        Me.RefreshButton.Location = New System.Drawing.Point(31, 188)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(80, 23)
        Me.RefreshButton.TabIndex = 1
        Me.RefreshButton.Text = "Refresh List"
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.replayFileLabel)
        Me.TabPage2.Controls.Add(Me.logPathLabel)
        Me.TabPage2.Controls.Add(Me.replayCheckBox)
        Me.TabPage2.Controls.Add(Me.demoCheckBox)
        Me.TabPage2.Controls.Add(Me.passthroughCheckBox)
        Me.TabPage2.Controls.Add(Me.logCheckBox)
        Me.TabPage2.Controls.Add(Me.NumericUpDown1)
        Me.TabPage2.Controls.Add(Me.ListBox2)
        Me.TabPage2.Controls.Add(Me.RTDLabel)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(339, 247)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Advanced Settings"
        '
        'demoCheckBox
        '
        Me.demoCheckBox.AutoSize = True
        Me.demoCheckBox.Location = New System.Drawing.Point(24, 72)
        Me.demoCheckBox.Name = "demoCheckBox"
        Me.demoCheckBox.Size = New System.Drawing.Size(75, 17)
        Me.demoCheckBox.TabIndex = 5
        Me.demoCheckBox.Text = "Run demo"
        Me.demoCheckBox.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.DescriptionLabel)
        Me.TabPage3.Controls.Add(Me.TestButton)
        Me.TabPage3.Controls.Add(Me.RequestorLabel)
        Me.TabPage3.Controls.Add(Me.RequestorTextBox)
        Me.TabPage3.Controls.Add(Me.ChannelLabel)
        Me.TabPage3.Controls.Add(Me.ChannelTextBox)
        Me.TabPage3.Controls.Add(Me.broadcastCheckBox)
        Me.TabPage3.Controls.Add(Me.DescriptionTextBox)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(339, 247)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Internet Broadcast"
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Enabled = False
        Me.DescriptionLabel.Location = New System.Drawing.Point(78, 124)
        Me.DescriptionLabel.Name = "DescriptionLabel"
        Me.DescriptionLabel.Size = New System.Drawing.Size(113, 13)
        Me.DescriptionLabel.TabIndex = 29
        Me.DescriptionLabel.Text = "Meet Name (Optional):"
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Enabled = False
        Me.DescriptionTextBox.Location = New System.Drawing.Point(81, 140)
        Me.DescriptionTextBox.MaxLength = 60
        Me.DescriptionTextBox.Name = "DescriptionTextBox"
        Me.DescriptionTextBox.Size = New System.Drawing.Size(177, 20)
        Me.DescriptionTextBox.TabIndex = 13
        '
        'TestButton
        '
        Me.TestButton.Location = New System.Drawing.Point(81, 177)
        Me.TestButton.Name = "TestButton"
        Me.TestButton.Size = New System.Drawing.Size(177, 23)
        Me.TestButton.TabIndex = 14
        Me.TestButton.Text = "Test Server Connection"
        Me.TestButton.UseVisualStyleBackColor = True
        '
        'RequestorLabel
        '
        Me.RequestorLabel.AutoSize = True
        Me.RequestorLabel.Enabled = False
        Me.RequestorLabel.Location = New System.Drawing.Point(78, 82)
        Me.RequestorLabel.Name = "RequestorLabel"
        Me.RequestorLabel.Size = New System.Drawing.Size(59, 13)
        Me.RequestorLabel.TabIndex = 26
        Me.RequestorLabel.Text = "Requester:"
        '
        'RequestorTextBox
        '
        Me.RequestorTextBox.Enabled = False
        Me.RequestorTextBox.Location = New System.Drawing.Point(81, 98)
        Me.RequestorTextBox.MaxLength = 20
        Me.RequestorTextBox.Name = "RequestorTextBox"
        Me.RequestorTextBox.Size = New System.Drawing.Size(177, 20)
        Me.RequestorTextBox.TabIndex = 12
        '
        'ChannelLabel
        '
        Me.ChannelLabel.AutoSize = True
        Me.ChannelLabel.Enabled = False
        Me.ChannelLabel.Location = New System.Drawing.Point(78, 40)
        Me.ChannelLabel.Name = "ChannelLabel"
        Me.ChannelLabel.Size = New System.Drawing.Size(49, 13)
        Me.ChannelLabel.TabIndex = 24
        Me.ChannelLabel.Text = "Channel:"
        '
        'ChannelTextBox
        '
        Me.ChannelTextBox.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.ChannelTextBox.Enabled = False
        Me.ChannelTextBox.Location = New System.Drawing.Point(81, 56)
        Me.ChannelTextBox.MaxLength = 20
        Me.ChannelTextBox.Name = "ChannelTextBox"
        Me.ChannelTextBox.Size = New System.Drawing.Size(177, 20)
        Me.ChannelTextBox.TabIndex = 11
        '
        'broadcastCheckBox
        '
        Me.broadcastCheckBox.AutoSize = True
        Me.broadcastCheckBox.Location = New System.Drawing.Point(81, 20)
        Me.broadcastCheckBox.Name = "broadcastCheckBox"
        Me.broadcastCheckBox.Size = New System.Drawing.Size(112, 17)
        Me.broadcastCheckBox.TabIndex = 10
        Me.broadcastCheckBox.Text = "Internet broadcast"
        Me.broadcastCheckBox.UseVisualStyleBackColor = True
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(376, 347)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.LaunchButton)
        Me.Name = "Form1"
        Me.Text = "SkyBoard Launch"
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents ListBox1 As ListBox
    Friend WithEvents Label1 As Label
    Friend WithEvents LaunchButton As Button
    Friend WithEvents logCheckBox As CheckBox
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label2 As Label
    Friend WithEvents replayCheckBox As CheckBox
    Friend WithEvents logPathLabel As Label
    Friend WithEvents replayFileLabel As Label
    Friend WithEvents setColorsButton As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents hdrSample As Label
    Friend WithEvents oddSample As Label
    Friend WithEvents evenSample As Label
    Friend WithEvents ftrSample As Label
    Friend WithEvents ListBox2 As System.Windows.Forms.ListBox
    Friend WithEvents RTDLabel As System.Windows.Forms.Label
    Friend WithEvents passthroughCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents demoCheckBox As CheckBox
    Friend WithEvents RefreshButton As Button
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents DescriptionLabel As Label
    Friend WithEvents DescriptionTextBox As TextBox
    Friend WithEvents TestButton As Button
    Friend WithEvents RequestorLabel As Label
    Friend WithEvents RequestorTextBox As TextBox
    Friend WithEvents ChannelLabel As Label
    Friend WithEvents ChannelTextBox As TextBox
    Friend WithEvents broadcastCheckBox As CheckBox
End Class
