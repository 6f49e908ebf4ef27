' Lists value format kinds; Number is an alias that shares Numeric's value of 1.
Namespace Columns
    Public Enum FormatType
        None = 0
        Numeric = 1
        Number = Numeric
        DateTime = 2
        Custom = 3
    End Enum
End Namespace
