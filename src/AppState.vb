''' <summary>
''' Keeps program-wide shared settings in module fields: a theme list with default and active
''' indexes, error-log options, two COM port names and a file name.
''' </summary>
Public Module AppState
    ''' <summary>
    ''' Stays Nothing until assigned, so the indexes below mean nothing before the list is filled.
    ''' </summary>
    Public appThemes As List(Of Theme)
    Public defaultThemeIndex As Integer
    Public activeThemeIndex As Integer
    Public logPath As String = "C:\temp"
    Public errorLogging As Boolean = True
    ''' <summary>
    ''' Starts with a backslash, so appending it directly to logPath gives
    ''' C:\temp\SkyBoard_Error_Log.txt.
    ''' </summary>
    Public errorLogFile As String = "\SkyBoard_Error_Log.txt"
    Public consoleComPortName As String
    Public displayComPortName As String
    Public fileName As String
End Module
