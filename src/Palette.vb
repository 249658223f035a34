''' <summary>
''' The eight colours of a board: header, odd lanes, even lanes and footer, each a fill (BG) and a
''' text (FG) colour.
''' </summary>
Public Class Palette
    Public headerBG As Color
    Public headerFG As Color
    Public oddBG As Color
    Public oddFG As Color
    Public evenBG As Color
    Public evenFG As Color
    Public footerBG As Color
    Public footerFG As Color

    ''' <summary>
    ''' The &amp;H00BBGGRR integer that ColorDialog.CustomColors takes.
    ''' </summary>
    Public Shared Function ColorToBGR(c As Color) As Integer
        Return ColorTranslator.ToWin32(c)
    End Function
End Class
