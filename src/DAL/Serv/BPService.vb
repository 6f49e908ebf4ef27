Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Serv
Imports CR.Connections
Imports SQLLib

Namespace Serv
    ''' <summary>
    '''Holds all static reference to database functions, and provides a method to retrieve a connection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Class BPService
        Inherits BPSqlService

        Private Shared _inst As BPService
        Public Shared ReadOnly Property Inst() As BPService
            Get
                If _inst Is Nothing Then _inst = New BPService
                Return _inst
            End Get
        End Property
        ''' <summary>
        ''' Live store: the connection comes from the DataBaseSettings under AmRegistry, not from
        ''' the archive settings used by BPArchService.
        ''' </summary>
        Public Overrides Function FindCondata() As IConnectionData
            Dim data As New NMPApp.AmRegistry.DataBaseSettings()
            data.ShouldWrite = True
            Return data
        End Function

    End Class
End Namespace
