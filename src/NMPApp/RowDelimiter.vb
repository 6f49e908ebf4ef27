''' <summary>
''' Each delimiter holds its ASCII code, except CrLf: it is a two-character pair, so it takes 1.
''' </summary>
Public Enum ColumnDelimiters
    Comma = 44
    Tab = 9
    Space = 32
    Colon = 58
    Pipe = 124
End Enum
Public Enum RowDelimiters
    Line_Feed = 10
    Carriage_Return = 13
    CrLf = 1
End Enum
