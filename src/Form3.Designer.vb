<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.hdrBGbtn = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.hdrSample = New System.Windows.Forms.Label()
        Me.ftrFGbtn = New System.Windows.Forms.Button()
        Me.ftrBGbtn = New System.Windows.Forms.Button()
        Me.eFGbtn = New System.Windows.Forms.Button()
        Me.eBGbtn = New System.Windows.Forms.Button()
        Me.oFGbtn = New System.Windows.Forms.Button()
        Me.hdrFGbtn = New System.Windows.Forms.Button()
        Me.oBGbtn = New System.Windows.Forms.Button()
        Me.oddSample = New System.Windows.Forms.Label()
        Me.evenSample = New System.Windows.Forms.Label()
        Me.ftrSample = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cButton = New System.Windows.Forms.Button()
        Me.OkButton = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.setDefaultButton = New System.Windows.Forms.Button()
        Me.testPatternButton = New System.Windows.Forms.Button()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.DeleteButton = New System.Windows.Forms.Button()
        Me.RenameButton = New System.Windows.Forms.Button()
        Me.CopyButton = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'hdrBGbtn
        '
        Me.hdrBGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.hdrBGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.hdrBGbtn.Location = New System.Drawing.Point(125, 30)
        Me.hdrBGbtn.Name = "hdrBGbtn"
        Me.hdrBGbtn.Size = New System.Drawing.Size(15, 15)
        Me.hdrBGbtn.TabIndex = 0
        Me.hdrBGbtn.UseVisualStyleBackColor = True
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.ColumnCount = 3
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 110.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 45.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.hdrSample, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.ftrFGbtn, 2, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.ftrBGbtn, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.eFGbtn, 2, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.eBGbtn, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.oFGbtn, 2, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.hdrBGbtn, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.hdrFGbtn, 2, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.oBGbtn, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.oddSample, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.evenSample, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.ftrSample, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(231, 37)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 5
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 25.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(198, 128)
        Me.TableLayoutPanel1.TabIndex = 2
        '
        'hdrSample
        '
        Me.hdrSample.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hdrSample.AutoSize = True
        Me.hdrSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.hdrSample.Location = New System.Drawing.Point(3, 25)
        Me.hdrSample.Name = "hdrSample"
        Me.hdrSample.Size = New System.Drawing.Size(104, 25)
        Me.hdrSample.TabIndex = 6
        Me.hdrSample.Text = "Header"
        Me.hdrSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ftrFGbtn
        '
        Me.ftrFGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ftrFGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ftrFGbtn.Location = New System.Drawing.Point(170, 106)
        Me.ftrFGbtn.Name = "ftrFGbtn"
        Me.ftrFGbtn.Size = New System.Drawing.Size(15, 15)
        Me.ftrFGbtn.TabIndex = 10
        Me.ftrFGbtn.UseVisualStyleBackColor = True
        '
        'ftrBGbtn
        '
        Me.ftrBGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.ftrBGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.ftrBGbtn.Location = New System.Drawing.Point(125, 106)
        Me.ftrBGbtn.Name = "ftrBGbtn"
        Me.ftrBGbtn.Size = New System.Drawing.Size(15, 15)
        Me.ftrBGbtn.TabIndex = 9
        Me.ftrBGbtn.UseVisualStyleBackColor = True
        '
        'eFGbtn
        '
        Me.eFGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.eFGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.eFGbtn.Location = New System.Drawing.Point(170, 80)
        Me.eFGbtn.Name = "eFGbtn"
        Me.eFGbtn.Size = New System.Drawing.Size(15, 15)
        Me.eFGbtn.TabIndex = 9
        Me.eFGbtn.UseVisualStyleBackColor = True
        '
        'eBGbtn
        '
        Me.eBGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.eBGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.eBGbtn.Location = New System.Drawing.Point(125, 80)
        Me.eBGbtn.Name = "eBGbtn"
        Me.eBGbtn.Size = New System.Drawing.Size(15, 15)
        Me.eBGbtn.TabIndex = 8
        Me.eBGbtn.UseVisualStyleBackColor = True
        '
        'oFGbtn
        '
        Me.oFGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oFGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.oFGbtn.Location = New System.Drawing.Point(170, 55)
        Me.oFGbtn.Name = "oFGbtn"
        Me.oFGbtn.Size = New System.Drawing.Size(15, 15)
        Me.oFGbtn.TabIndex = 8
        Me.oFGbtn.UseVisualStyleBackColor = True
        '
        'hdrFGbtn
        '
        Me.hdrFGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.hdrFGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.hdrFGbtn.Location = New System.Drawing.Point(170, 30)
        Me.hdrFGbtn.Name = "hdrFGbtn"
        Me.hdrFGbtn.Size = New System.Drawing.Size(15, 15)
        Me.hdrFGbtn.TabIndex = 6
        Me.hdrFGbtn.UseVisualStyleBackColor = True
        '
        'oBGbtn
        '
        Me.oBGbtn.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oBGbtn.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.oBGbtn.Location = New System.Drawing.Point(125, 55)
        Me.oBGbtn.Name = "oBGbtn"
        Me.oBGbtn.Size = New System.Drawing.Size(15, 15)
        Me.oBGbtn.TabIndex = 7
        Me.oBGbtn.UseVisualStyleBackColor = True
        '
        'oddSample
        '
        Me.oddSample.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oddSample.AutoSize = True
        Me.oddSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oddSample.Location = New System.Drawing.Point(3, 50)
        Me.oddSample.Name = "oddSample"
        Me.oddSample.Size = New System.Drawing.Size(104, 25)
        Me.oddSample.TabIndex = 11
        Me.oddSample.Text = "Odd Lane"
        Me.oddSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'evenSample
        '
        Me.evenSample.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.evenSample.AutoSize = True
        Me.evenSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.evenSample.Location = New System.Drawing.Point(3, 75)
        Me.evenSample.Name = "evenSample"
        Me.evenSample.Size = New System.Drawing.Size(104, 25)
        Me.evenSample.TabIndex = 12
        Me.evenSample.Text = "Even Lane"
        Me.evenSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ftrSample
        '
        Me.ftrSample.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ftrSample.AutoSize = True
        Me.ftrSample.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ftrSample.Location = New System.Drawing.Point(3, 100)
        Me.ftrSample.Name = "ftrSample"
        Me.ftrSample.Size = New System.Drawing.Size(104, 28)
        Me.ftrSample.TabIndex = 13
        Me.ftrSample.Text = "Footer"
        Me.ftrSample.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(163, 6)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(28, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Text"
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(123, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(19, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Fill"
        '
        'cButton
        '
        Me.cButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cButton.Location = New System.Drawing.Point(227, 258)
        Me.cButton.Name = "cButton"
        Me.cButton.Size = New System.Drawing.Size(75, 23)
        Me.cButton.TabIndex = 3
        Me.cButton.Text = "Cancel"
        Me.cButton.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OkButton.Location = New System.Drawing.Point(146, 258)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(75, 23)
        Me.OkButton.TabIndex = 4
        Me.OkButton.Text = "Apply"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(26, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Themes:"
        '
        'setDefaultButton
        '
        Me.setDefaultButton.Location = New System.Drawing.Point(29, 219)
        Me.setDefaultButton.Name = "setDefaultButton"
        Me.setDefaultButton.Size = New System.Drawing.Size(75, 23)
        Me.setDefaultButton.TabIndex = 8
        Me.setDefaultButton.Text = "Set Default"
        Me.setDefaultButton.UseVisualStyleBackColor = True
        '
        'testPatternButton
        '
        Me.testPatternButton.Location = New System.Drawing.Point(288, 190)
        Me.testPatternButton.Name = "testPatternButton"
        Me.testPatternButton.Size = New System.Drawing.Size(85, 23)
        Me.testPatternButton.TabIndex = 15
        Me.testPatternButton.Text = "Test Pattern"
        Me.testPatternButton.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(29, 37)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.Size = New System.Drawing.Size(156, 147)
        Me.ListBox1.TabIndex = 16
        '
        'DeleteButton
        '
        Me.DeleteButton.Location = New System.Drawing.Point(110, 219)
        Me.DeleteButton.Name = "DeleteButton"
        Me.DeleteButton.Size = New System.Drawing.Size(75, 23)
        Me.DeleteButton.TabIndex = 17
        Me.DeleteButton.Text = "Delete"
        Me.DeleteButton.UseVisualStyleBackColor = True
        '
        'RenameButton
        '
        Me.RenameButton.Location = New System.Drawing.Point(29, 190)
        Me.RenameButton.Name = "RenameButton"
        Me.RenameButton.Size = New System.Drawing.Size(75, 23)
        Me.RenameButton.TabIndex = 18
        Me.RenameButton.Text = "Rename"
        Me.RenameButton.UseVisualStyleBackColor = True
        '
        'CopyButton
        '
        Me.CopyButton.Location = New System.Drawing.Point(110, 190)
        Me.CopyButton.Name = "CopyButton"
        Me.CopyButton.Size = New System.Drawing.Size(75, 23)
        Me.CopyButton.TabIndex = 19
        Me.CopyButton.Text = "Copy"
        Me.CopyButton.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(214, 21)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(230, 161)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Customize:"
        '
        'Form3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 298)
        Me.Controls.Add(Me.CopyButton)
        Me.Controls.Add(Me.RenameButton)
        Me.Controls.Add(Me.DeleteButton)
        Me.Controls.Add(Me.ListBox1)
        Me.Controls.Add(Me.testPatternButton)
        Me.Controls.Add(Me.setDefaultButton)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.cButton)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Form3"
        Me.Text = "SkyBoard Themes"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents hdrBGbtn As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ftrFGbtn As System.Windows.Forms.Button
    Friend WithEvents ftrBGbtn As System.Windows.Forms.Button
    Friend WithEvents eFGbtn As System.Windows.Forms.Button
    Friend WithEvents eBGbtn As System.Windows.Forms.Button
    Friend WithEvents oFGbtn As System.Windows.Forms.Button
    Friend WithEvents hdrFGbtn As System.Windows.Forms.Button
    Friend WithEvents oBGbtn As System.Windows.Forms.Button
    Friend WithEvents cButton As System.Windows.Forms.Button
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents oddSample As System.Windows.Forms.Label
    Friend WithEvents evenSample As System.Windows.Forms.Label
    Friend WithEvents ftrSample As System.Windows.Forms.Label
    Friend WithEvents hdrSample As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents setDefaultButton As System.Windows.Forms.Button
    Friend WithEvents testPatternButton As System.Windows.Forms.Button
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    Friend WithEvents DeleteButton As System.Windows.Forms.Button
    Friend WithEvents RenameButton As System.Windows.Forms.Button
    Friend WithEvents CopyButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
