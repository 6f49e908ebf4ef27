Imports SQLLib
Namespace OBJ
''' <summary>
''' A player alert already sent for a non-member session; stored in table "PSNMAlertsSents" under
''' key "PSNMAlertsSent_ID".
''' </summary>
Public Class PSNMAlertsSent
    Inherits SqlObject

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            ' Built on first read and then kept, so every caller shares one column-name list.
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    Public Class lProp
        Inherits PropListBase
        ''' <summary>
        ''' Each value equals its field name; pass one of these to SaveProperty to name a column.
        ''' </summary>
        Public Session_ID As String = "Session_ID"
        Public PSAlertData_ID As String = "PSAlertData_ID"
        Public PSAlert_Parent As String = "PSAlert_Parent"
    End Class

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "PSNMAlertsSents"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "PSNMAlertsSent_ID"
        End Get
    End Property

    Public Property Session_ID As Long
    Public Property PSAlertData_ID As Long
    Public Property PSAlert_Parent As PSAlert

    Public Sub SaveMe()
        PSDAL.Serv.PSNMAlertsSentSv.Inst.SaveObject(Me)
    End Sub

    ''' <summary>
    ''' Writes only the column that sprop names, for example Prop.PSAlertData_ID, through
    ''' SaveObjectOneProperty; SaveMe hands over the whole object instead.
    ''' </summary>
    Public Sub SaveProperty(sprop As String)
        PSDAL.Serv.PSNMAlertsSentSv.Inst.SaveObjectOneProperty(Me, sprop)
    End Sub
End Class
End Namespace
