' Declares the splitter modes and the settings a splitter exposes: start and end marker text, a
' minimum message length, and the single marker bytes.
Namespace Splitters
    Public Enum SplitterTypes
        End_Character = 1
        End_String = 2
        Start_and_End_String = 3
        End_And_StartChar = 4
    End Enum
    Public Interface ISplitter
        Property EndChars As String
        Property MinLength As Integer

        Property StartChars As String
        Property SplitterType As SplitterTypes
        ReadOnly Property EndCharacterByte As Byte
        ReadOnly Property StartingCharacterByte As Byte
    End Interface
End Namespace
