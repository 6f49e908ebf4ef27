Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Serv
Imports CR.Connections
Imports SQLLib

Namespace Serv
''' <summary>
'''Holds all static reference to database functions, and provides a method to retrieve a connection.
''' </summary>
''' <remarks></remarks>
Public Class BPArchService
    Inherits BPSqlService

    Private Shared _inst As BPArchService
    Public Shared ReadOnly Property Inst() As BPArchService
        Get
            If _inst Is Nothing Then _inst = New BPArchService
            Return _inst
        End Get
    End Property
    ''' <summary>
    ''' Archive store: the settings are read again on every call, so changes to the archive settings
    ''' are picked up.
    ''' </summary>
    Public Overrides Function FindCondata() As IConnectionData
        Dim data As New NMPApp.ArchiveSettings
        data.ReadAll()
        Return data
    End Function


End Class
End Namespace
