''' <summary>
''' Holds one thumbnail's state: index, file name, multi-sheet flag, page number, file-type code and
''' a list of string values.
''' </summary>
Public Class clsThumbnailImage
    Public Index As Integer
    Public strFileName As String
    Public bolMulti As Boolean '表紙からの次の表紙の前の用紙True
    Public intPageNo As Integer '空白の場合決定
    Public FileType As numFileType
    Public lstValue As List(Of String)
    Public Enum numFileType
        None = 0
        Tif = 1
        Pdf = 2
        NextTiff = 3
    End Enum
End Class
