''' <summary>
''' A named palette. Form3 edits its own copies, so every constructor that takes colours from
''' another theme or palette makes a new Palette.
''' </summary>
Public Class Theme
    Public name As String
    Public palette As Palette

    ''' <summary>
    ''' Used by JsonConvert when the saved themes are read back.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(name As String, headerBG As Color, headerFG As Color, oddBG As Color, oddFG As Color, evenBG As Color, evenFG As Color, footerBG As Color, footerFG As Color)
        Me.name = name
        palette = New Palette With {.headerBG = headerBG, .headerFG = headerFG, .oddBG = oddBG, .oddFG = oddFG,
                                    .evenBG = evenBG, .evenFG = evenFG, .footerBG = footerBG, .footerFG = footerFG}
    End Sub

    Public Sub New(name As String, p As Palette)
        Me.New(name, p.headerBG, p.headerFG, p.oddBG, p.oddFG, p.evenBG, p.evenFG, p.footerBG, p.footerFG)
    End Sub

    Public Sub New(other As Theme)
        Me.New(other.name, other.palette)
    End Sub
End Class
