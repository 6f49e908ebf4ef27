' Named integer exit codes: Ok is zero, and each other outcome gets its own number from 1 to 8, so
' a caller can tell them apart.
Option Strict On

Public Module ExitCodes
    Public Const Ok As Integer = 0
    Public Const Failed As Integer = 1
    Public Const BadUsage As Integer = 2
    Public Const SqlUnreachable As Integer = 3
    Public Const WouldRepair As Integer = 4
    Public Const NewerThanServer As Integer = 5
    Public Const NoRelease As Integer = 6
    Public Const NewerLauncherOnServer As Integer = 7
    Public Const ProgramFolderNotFound As Integer = 8
End Module
