''' <summary>
''' Plain string holder for the printer name, paper source, rotation flags and shift percentages
''' that clsPrintTiff parses.
''' </summary>
Public Class clsPrinterSetting

    Public PrintName As String
    Public PrintSource As String

    Public Rotate_A3 As String
    Public Rotate_A4 As String
    Public Rotate_B4 As String
    Public Rotate_B5 As String

    Public Move_X As String
    Public Move_Y As String

End Class
