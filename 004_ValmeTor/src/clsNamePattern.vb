''' <summary>
''' Describes one naming-pattern element, which is a property, a separator or an auto-number, as
''' selected by intType.
''' </summary>
Public Class clsNamePattern
    Public intType As numType
    Public strProperty As String
    Public strSeparater As String
    Public intNumberLength As Integer
    Public Enum numType
        SelectedProperty = 1
        Separater = 2
        AutoNumber = 3
    End Enum
End Class
