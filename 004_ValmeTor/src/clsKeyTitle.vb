''' <summary>
''' Holds one input field's definition: title, data-type code, two lengths, a required flag, and
''' lists of input, preset and default preset strings. Enum members carry explicit integer values.
''' </summary>
Public Class clsKeyTitle
    Public strTitle As String
    Public intType As numDataType
    Public intLength1 As Integer
    Public intLength2 As Integer
    Public bolNecessary As Boolean
    Public lstInput As List(Of String)
    Public lstPreset As List(Of String)
    Public lstPresetDefault As List(Of String)

    Public Enum numDataType
        TYPE_DATE = 3
        TYPE_DATETIME = 4
        TYPE_NUMBER = 2
        TYPE_STRINGIMEOFF = 1
        TYPE_STRING = 0
        TYPE_YESNO = 5
        TYPE_LIST = 6
        TYPE_CHKBOX = 7
        TYPE_TODAY = 8
        TYPE_FILENAME = 9
        RadioButton = 10
        ProhibitedCHINESE = 11
        EXCEL_TIFF = 12
    End Enum

End Class
