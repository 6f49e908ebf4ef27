' Provides a shared ServiceBase instance whose connection settings come from a new
' NMPApp.AmRegistry.DataBaseSettings object on each GetCondata call.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR
Imports CR.Connections


Namespace Serv

    Public Class teggSv
        Inherits SQLLib.Serv.ServiceBase

        ''' <summary>
        ''' Each call returns a new settings object; nothing is cached.
        ''' </summary>
        Public Overrides Function GetCondata() As IConnectionData
            Return New NMPApp.AmRegistry.DataBaseSettings
        End Function


        Shared _inst As teggSv
        Public Shared ReadOnly Property Inst() As teggSv
            Get
                If _inst Is Nothing Then
                    _inst = New teggSv
                End If
                Return _inst
            End Get
        End Property
        Private Sub New()
            MyBase.New()
        End Sub

        Private prop As DAL.OBJ.tgg.lProp = DAL.OBJ.tgg.Prop

    End Class
End Namespace
