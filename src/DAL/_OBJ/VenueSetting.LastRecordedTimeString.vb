Option Strict On
Imports SQLLib

Imports SQLLib.ObjectBased

Imports SQLLib.ObjectBased.bpobject

Imports DAL.Serv

Imports DAL.OBJ

Namespace OBJ
Partial Public Class VenueSetting
    Inherits BPDRObject

    ''' <summary>
    ''' Day-first, 24-hour format: the 1900 default renders as 01/01/1900 00:00:00. The "/" and ":"
    ''' characters follow the current culture's separators.
    ''' </summary>
    Public ReadOnly Property LastRecordedTimeString As String
        Get
            Return LastRecordedTime.ToString("dd/MM/yyyy HH:mm:ss")
        End Get
    End Property


End Class
End Namespace
