''' <summary>
''' Edits a working list of themes: the user picks a theme, renames, copies or deletes it, marks a
''' default, and changes its eight header, odd-row, even-row and footer colours. On load each entry
''' of appThemes becomes a new Theme in formThemeList, and the form starts from activeThemeIndex and
''' the saved default. The three read-only properties expose the list, the selected index and the
''' default index. ListBox1's items match formThemeList index for index, and formTheme follows the
''' selected row. suspendEvents stops the selection handler while list edits briefly put the two out
''' of step.
''' </summary>
Public Class Form3
    ''' <summary>
    ''' Holds the eight palette colours as BGR integers, the form ColorDialog.CustomColors takes.
    ''' Only setCustomColors fills it, on load and on selection change, so a colour picked in a
    ''' dialog shows among the custom colours only after the theme is selected again.
    ''' </summary>
    Private myColors(0 To 7) As Integer
    Private formThemeList As List(Of Theme)
    ''' <summary>
    ''' Index into formThemeList of the theme being edited. Every colour handler writes through it,
    ''' so it must match ListBox1.SelectedIndex whenever events are not suspended.
    ''' </summary>
    Private formTheme As Integer
    ''' <summary>
    ''' Index of the default theme within formThemeList. Delete keeps it in step with the list.
    ''' </summary>
    Private defaultIndex As Integer
    ''' <summary>
    ''' While True, SelectedIndexChanged ignores selection changes made by the Rename, Copy and
    ''' Delete handlers.
    ''' </summary>
    Private suspendEvents As Boolean = False
    Public ReadOnly Property formThemes() As List(Of Theme)
        Get
            Return formThemeList
        End Get
    End Property
    Public ReadOnly Property formThemeIndex() As Integer
        Get
            Return formTheme
        End Get
    End Property
    Public ReadOnly Property defaultThemeIndex() As Integer
        Get
            Return defaultIndex
        End Get
    End Property
    Private Sub Form3_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        'Load a List of themes, deep copy form appThemes for our own use
        formThemeList = New List(Of Theme)
        ' The item for theme i is added in the same pass, which sets up the index match that every
        ' handler relies on.
        For i As Integer = 0 To appThemes.Count - 1
            formThemeList.Add(New Theme(appThemes(i)))
            ListBox1.Items.Add(appThemes(i).name)
        Next
        'Get Active Theme
        formTheme = activeThemeIndex
        ' The property defaultThemeIndex hides AppState's field of the same name here.
        defaultIndex = AppState.defaultThemeIndex
        updateFormColors(formThemeList(formTheme).palette)
        setCustomColors(formThemeList(formTheme).palette)
        ' Setting the index can raise SelectedIndexChanged, which repeats the two updates above
        ' for the same theme.
        ListBox1.SelectedIndex = formTheme
        ListBox1.Select()
    End Sub
    Private Sub testPatternButton_Click(sender As Object, e As EventArgs) Handles testPatternButton.Click
        ' Form2 opens without blocking and gets the palette from formThemeList, so it shows
        ' colours edited here.
        Dim f2 As New Form2(True, False, False, False, False, False, "", "", "", 6, formThemeList(formTheme).palette)
        f2.Show()

    End Sub
    ''' <summary>
    ''' Each colour button shows its colour as its own BackColor. The colour handlers later read
    ''' that back as the dialog's starting colour.
    ''' </summary>
    Private Sub updateFormColors(p As Palette)
        hdrBGbtn.BackColor = p.headerBG
        hdrFGbtn.BackColor = p.headerFG
        oBGbtn.BackColor = p.oddBG
        oFGbtn.BackColor = p.oddFG
        eBGbtn.BackColor = p.evenBG
        eFGbtn.BackColor = p.evenFG
        ftrBGbtn.BackColor = p.footerBG
        ftrFGbtn.BackColor = p.footerFG

        hdrSample.BackColor = p.headerBG
        hdrSample.ForeColor = p.headerFG
        oddSample.BackColor = p.oddBG
        oddSample.ForeColor = p.oddFG
        evenSample.BackColor = p.evenBG
        evenSample.ForeColor = p.evenFG
        ftrSample.BackColor = p.footerBG
        ftrSample.ForeColor = p.footerFG
    End Sub
    Private Sub setCustomColors(p As Palette)
        ' Slots 0 to 7 follow the same order as the buttons: header, odd, even, footer, background
        ' before foreground.
        myColors(0) = Palette.ColorToBGR(p.headerBG)
        myColors(1) = Palette.ColorToBGR(p.headerFG)
        myColors(2) = Palette.ColorToBGR(p.oddBG)
        myColors(3) = Palette.ColorToBGR(p.oddFG)
        myColors(4) = Palette.ColorToBGR(p.evenBG)
        myColors(5) = Palette.ColorToBGR(p.evenFG)
        myColors(6) = Palette.ColorToBGR(p.footerBG)
        myColors(7) = Palette.ColorToBGR(p.footerFG)
    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListBox1.SelectedIndexChanged
        If Not suspendEvents Then
            ' Any selection change made while events are live becomes the theme being edited, and
            ' the buttons, samples and custom colours are reloaded from it.
            formTheme = ListBox1.SelectedIndex
            updateFormColors(formThemeList(formTheme).palette)
            setCustomColors(formThemeList(formTheme).palette)
            'Update evenything
        End If
    End Sub

    Private Sub RenameButton_Click(sender As Object, e As EventArgs) Handles RenameButton.Click
        Dim selectedIndex As Integer = ListBox1.SelectedIndex
        ' InputBox returns an empty string on Cancel, so cancelling and entering nothing both
        ' leave the theme unchanged.
        Dim s As String = InputBox("Enter a new name for this theme:", "Rename Theme", ListBox1.SelectedItem)
        If s <> "" Then
            suspendEvents = True
            ' Names are cut to 30 characters. The Copy handler applies the same limit.
            If s.Length > 30 Then
                s = s.Substring(0, 30)
            End If
            ' Removing the selected item can clear the selection to -1. Without suspendEvents the
            ' handler would then index formThemeList with -1.
            ListBox1.Items.RemoveAt(selectedIndex)
            ListBox1.Items.Insert(selectedIndex, s)
            ListBox1.SelectedIndex = selectedIndex
            ' The list item and the theme's name are both set, so the two stay equal.
            formThemeList(selectedIndex).name = s
            suspendEvents = False
        End If

    End Sub

    Private Sub CopyButton_Click(sender As Object, e As EventArgs) Handles CopyButton.Click
        Dim selectedIndex As Integer = ListBox1.SelectedIndex
        Dim s As String = InputBox("Enter a name for this new theme:", "Copy Theme", "")
        If s <> "" Then
            suspendEvents = True
            If s.Length > 30 Then
                s = s.Substring(0, 30)
            End If

            ListBox1.Items.Add(s)
            ' The new theme takes the selected theme's palette and is appended, which matches the
            ' item added above.
            formThemeList.Add(New Theme(s, formThemeList(selectedIndex).palette))
            ' Events are suspended here, so formTheme is set by hand. The colours on screen are
            ' already the source theme's palette, so nothing needs redrawing.
            ListBox1.SelectedIndex = ListBox1.Items.Count - 1
            formTheme = ListBox1.SelectedIndex
            suspendEvents = False
        End If
    End Sub

    Private Sub DeleteButton_Click(sender As Object, e As EventArgs) Handles DeleteButton.Click
        Dim selectedIndex As Integer = ListBox1.SelectedIndex
        ' The last remaining theme can't be deleted, so formTheme always has a theme to point to.
        If ListBox1.Items.Count > 1 Then
            If MessageBox.Show("Are you sure you want to delete theme """ + ListBox1.SelectedItem + """", "Delete Theme", MessageBoxButtons.YesNo) = DialogResult.Yes Then
                ' The selection moves to a neighbour before removal so the preview shows a theme
                ' that survives. The removal may move or clear the selection, so events are
                ' suspended and the neighbour is selected again by its new index: deleting item 0
                ' of 3 selects 1, and after RemoveAt that item is index 0.
                If selectedIndex = 0 Then
                    ListBox1.SelectedIndex = selectedIndex + 1
                Else
                    ListBox1.SelectedIndex = selectedIndex - 1
                End If
                suspendEvents = True
                ListBox1.Items.RemoveAt(selectedIndex)
                ' Math.Max covers both cases of the neighbour. Deleting item 2 of 3 selects 1,
                ' which stays index 1 after removal, and Max(1, 0) gives 1.
                ListBox1.SelectedIndex = Math.Max(selectedIndex - 1, 0)
                suspendEvents = False
                ' The theme is removed only after the list item, and at the same index, so the two
                ' stay aligned before formTheme is read back.
                formThemeList.RemoveAt(selectedIndex)
                formTheme = ListBox1.SelectedIndex
                ' The default keeps naming its theme; when that theme is the one deleted, the
                ' neighbour now selected becomes the default.
                If defaultIndex > selectedIndex Then
                    defaultIndex -= 1
                ElseIf defaultIndex = selectedIndex Then
                    defaultIndex = formTheme
                End If
            End If
        Else
            MsgBox("You must have at least one theme")
        End If


    End Sub

    Private Sub setDefaultButton_Click(sender As Object, e As EventArgs) Handles setDefaultButton.Click
        ' defaultIndex starts from the saved default, and Delete moves it with the list.
        defaultIndex = ListBox1.SelectedIndex
    End Sub

    Private Sub hdrBGbtn_Click(sender As Object, e As EventArgs) Handles hdrBGbtn.Click

        Dim MyDialog As New ColorDialog
        ' Seeds the dialog with the current theme's colours and starts it at this button's colour.
        ' Cancel leaves everything as it was.
        MyDialog.CustomColors = myColors
        MyDialog.Color = hdrBGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            hdrBGbtn.BackColor = MyDialog.Color
            ' The pick is written into the selected theme's palette, then into the matching sample
            ' label.
            formThemeList(formTheme).palette.headerBG = MyDialog.Color
            hdrSample.BackColor = MyDialog.Color
        End If
    End Sub

    Private Sub hdrFGbtn_Click(sender As Object, e As EventArgs) Handles hdrFGbtn.Click
        Dim MyDialog As New ColorDialog
        MyDialog.CustomColors = myColors
        MyDialog.Color = hdrFGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            hdrFGbtn.BackColor = MyDialog.Color
            ' The header foreground updates the header sample's text colour.
            formThemeList(formTheme).palette.headerFG = MyDialog.Color
            hdrSample.ForeColor = MyDialog.Color
        End If
    End Sub
    Private Sub oBGbtn_Click(sender As Object, e As EventArgs) Handles oBGbtn.Click

        Dim MyDialog As New ColorDialog
        MyDialog.CustomColors = myColors
        MyDialog.Color = oBGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            oBGbtn.BackColor = MyDialog.Color
            ' Only the odd-row palette entry and its sample change. The other seven colours stay
            ' the same.
            formThemeList(formTheme).palette.oddBG = MyDialog.Color
            oddSample.BackColor = MyDialog.Color
        End If
    End Sub

    Private Sub oFGbtn_Click(sender As Object, e As EventArgs) Handles oFGbtn.Click
        Dim MyDialog As New ColorDialog
        MyDialog.CustomColors = myColors
        MyDialog.Color = oFGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            oFGbtn.BackColor = MyDialog.Color
            ' The odd-row foreground colour becomes the odd sample's ForeColor.
            formThemeList(formTheme).palette.oddFG = MyDialog.Color
            oddSample.ForeColor = MyDialog.Color
        End If
    End Sub
    Private Sub eBGbtn_Click(sender As Object, e As EventArgs) Handles eBGbtn.Click

        Dim MyDialog As New ColorDialog
        MyDialog.CustomColors = myColors
        MyDialog.Color = eBGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            eBGbtn.BackColor = MyDialog.Color
            ' The even-row background goes to the palette and to the even sample.
            formThemeList(formTheme).palette.evenBG = MyDialog.Color
            evenSample.BackColor = MyDialog.Color
        End If
    End Sub

    Private Sub eFGbtn_Click(sender As Object, e As EventArgs) Handles eFGbtn.Click
        Dim MyDialog As New ColorDialog
        MyDialog.CustomColors = myColors
        MyDialog.Color = eFGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            eFGbtn.BackColor = MyDialog.Color
            ' The even-row foreground goes to the palette and to the even sample's text.
            formThemeList(formTheme).palette.evenFG = MyDialog.Color
            evenSample.ForeColor = MyDialog.Color
        End If
    End Sub
    Private Sub ftrBGbtn_Click(sender As Object, e As EventArgs) Handles ftrBGbtn.Click

        Dim MyDialog As New ColorDialog
        MyDialog.CustomColors = myColors
        MyDialog.Color = ftrBGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            ftrBGbtn.BackColor = MyDialog.Color
            ' The footer background goes to the palette and to the footer sample.
            formThemeList(formTheme).palette.footerBG = MyDialog.Color
            ftrSample.BackColor = MyDialog.Color
        End If
    End Sub

    Private Sub ftrFGbtn_Click(sender As Object, e As EventArgs) Handles ftrFGbtn.Click
        Dim MyDialog As New ColorDialog
        MyDialog.CustomColors = myColors
        MyDialog.Color = ftrFGbtn.BackColor
        If MyDialog.ShowDialog() = DialogResult.OK Then
            ftrFGbtn.BackColor = MyDialog.Color
            ' The footer foreground is the last of the eight colours, slot 7 in myColors.
            formThemeList(formTheme).palette.footerFG = MyDialog.Color
            ftrSample.ForeColor = MyDialog.Color
        End If
    End Sub
End Class
