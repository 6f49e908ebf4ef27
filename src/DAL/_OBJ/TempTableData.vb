' Holds one record of bookkeeping timestamps and the last session id, stored in TempTableDatas,
' and saves itself through the shared TempTableDataSv instance. The constructor sets every date to
' 1/1/1900, which SavelastwgdCreation treats as unset. The save methods differ only in how much of
' the object they hand to the service.
Namespace OBJ
Public Class TempTableData
    Inherits SQLLib.SqlObject
#Region "Properties"
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    Public Class lProp
        Inherits SQLLib.PropListBase

        Public TimeLastDelete As String = "TimeLastDelete"
        Public LastMemberReadTime As String = "LastMemberReadTime"
        Public LastSession_ID As String = "LastSession_ID"
        Public LastWGDUpdateTime As String = "LastWGDUpdateTime"
        Public LastWGDCreationUpdateTime As String = "LastWGDCreationUpdateTime"
    End Class
#End Region
#Region "class Propreties"
    ''' <summary>
    ''' 1/1/1900 stands for "never set" instead of Date's default minimum. LastSession_ID is left at
    ''' 0.
    ''' </summary>
    Public Sub New()
        LastWGDCreationUpdateTime = #1/1/1900#
        LastWGDUpdateTime = #1/1/1900#
        LastMemberReadTime = #1/1/1900#
        _TimeLastDelete = #1/1/1900#
    End Sub
#End Region

    Public Property LastWGDCreationUpdateTime As Date
    Public Property LastWGDUpdateTime As Date
    Public Property LastSession_ID As Long
    Public Property LastMemberReadTime As Date

    Protected _TimeLastDelete As Date
    Public Overridable Property TimeLastDelete As Date
        Get
            Return _TimeLastDelete
        End Get
        Set(value As Date)
            _TimeLastDelete = value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TempTableDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "TempTableData_ID"
        End Get
    End Property

    ''' <summary>
    ''' Returns the service's Inst on every read; this class keeps no reference of its own.
    ''' </summary>
    Public Shared ReadOnly Property Srv As DAL.Serv.TempTableDataSv
        Get
            Return DAL.Serv.TempTableDataSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        srv.SaveObject(Me)
    End Sub
    Public Sub SaveObjectProps(lst As IEnumerable(Of String))
        Srv.SaveObjectprops(Me, lst, "")
    End Sub
    Public Sub SaveObjectOneprop(prop As String)
        srv.SaveObjectOneProperty(Me, prop)
    End Sub
    ''' <summary>
    ''' Copies LastWGDUpdateTime into the creation time, then writes only that one column. If the
    ''' update time is still 1/1/1900, the copy happens in memory but nothing is saved. For example,
    ''' a freshly constructed object, with both dates at 1/1/1900, saves nothing.
    ''' </summary>
    Public Sub SavelastwgdCreation()
        Me.LastWGDCreationUpdateTime = LastWGDUpdateTime
        If Me.LastWGDCreationUpdateTime <> #1/1/1900# Then
            srv.SaveObjectOneProperty(Me, Prop.LastWGDCreationUpdateTime)
        End If
    End Sub

End Class
End Namespace
