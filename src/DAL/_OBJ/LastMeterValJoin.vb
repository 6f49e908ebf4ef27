' Holds the most recent meter readings for one gaming machine and maps them to the LastMeterVals
' table. Every counter starts at -1 and both timestamps at 1/1/1900, so a counter that was never
' assigned reads -1 rather than 0. GMID reads the electronic id through the EGM_Parent reference.
' Persistence goes through the shared LastMeterValJoinSv instance, which saves the whole object, a
' single property, or a chosen list of properties named by strings from the shared lProp instance.
Option Strict On


Namespace OBJ
Public Class LastMeterValJoin
    Inherits SQLLib.SqlObject

    ''' <summary>
    ''' Built lazily on the first Prop read, then shared by every instance and caller.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property
    Public Sub New()

    End Sub

    ''' <summary>
    ''' The 1/1/1900 default gives both date properties a fixed starting value instead of the Date
    ''' type's own default.
    ''' </summary>
    Public Property LastTimeReceived As Date = #1/1/1900#

    Public Property WasResetVal As Boolean

    Public Property UpdateTime As Date = #1/1/1900#

    ''' <summary>
    ''' Every meter counter below follows this pattern: a Long field defaulting to -1 and an
    ''' overridable accessor with no checks, so any value, negative included, passes straight
    ''' through.
    ''' </summary>
    Protected _GamesPlayedCount As Long = -1
    Public Overridable Property GamesPlayedCount() As Long
        Get
            Return _GamesPlayedCount
        End Get
        Set(ByVal Value As Long)
            _GamesPlayedCount = Value
        End Set
    End Property
    Protected _NonElectronic As Long = -1
    Public Overridable Property NonElectronic() As Long
        Get
            Return _NonElectronic
        End Get
        Set(ByVal Value As Long)
            _NonElectronic = Value
        End Set
    End Property
    Protected _Electronic As Long = -1
    Public Overridable Property Electronic() As Long
        Get
            Return _Electronic
        End Get
        Set(ByVal Value As Long)
            _Electronic = Value
        End Set
    End Property
    Protected _HandpayAndVoucher As Long = -1
    Public Overridable Property HandpayAndVoucher() As Long
        Get
            Return _HandpayAndVoucher
        End Get
        Set(ByVal Value As Long)
            _HandpayAndVoucher = Value
        End Set
    End Property
    Protected _Credit_Cash As Long = -1
    Public Overridable Property Credit_Cash() As Long
        Get
            Return _Credit_Cash
        End Get
        Set(ByVal Value As Long)
            _Credit_Cash = Value
        End Set
    End Property
    Protected _Credit_Electronic As Long = -1
    Public Overridable Property Credit_Electronic() As Long
        Get
            Return _Credit_Electronic
        End Get
        Set(ByVal Value As Long)
            _Credit_Electronic = Value
        End Set
    End Property
    Protected _Turnover As Long = -1
    Public Overridable Property Turnover() As Long
        Get
            Return _Turnover
        End Get
        Set(ByVal Value As Long)
            _Turnover = Value
        End Set
    End Property
    Protected _GameAndSAPWon As Long = -1
    Public Overridable Property GameAndSAPWon() As Long
        Get
            Return _GameAndSAPWon
        End Get
        Set(ByVal Value As Long)
            _GameAndSAPWon = Value
        End Set
    End Property
    Protected _Cashable As Long = -1
    Public Overridable Property Cashable() As Long
        Get
            Return _Cashable
        End Get
        Set(ByVal Value As Long)
            _Cashable = Value
        End Set
    End Property
    Protected _EGM_Parent As EGM
    Public Overridable Property EGM_Parent() As EGM
        Get
            Return _EGM_Parent
        End Get
        Set(ByVal Value As EGM)
            _EGM_Parent = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the parent's egmElectronicId, or an empty string when no parent is attached, instead
    ''' of failing on a missing parent.
    ''' </summary>
    Public ReadOnly Property GMID() As String
        Get
            If _EGM_Parent IsNot Nothing Then
                Return _EGM_Parent.egmElectronicId
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' These overrides give the SqlObject base its table LastMeterVals and its key column
    ''' LastMeterVal_ID.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "LastMeterVals"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "LastMeterVal_ID"
        End Get
    End Property

    ''' <summary>
    ''' Because this property is named Serv, it hides the Serv namespace inside the class, which is
    ''' why the service type is written with its full DAL.Serv path.
    ''' </summary>
    Public Shared ReadOnly Property Serv As DAL.Serv.LastMeterValJoinSv
        Get
            Return DAL.Serv.LastMeterValJoinSv.Inst
        End Get
    End Property

    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub

    Public Sub SaveProperty(ByVal sprop As String)
        Serv.SaveObjectOneProperty(Me, sprop)
    End Sub

    ''' <summary>
    ''' Saves only the properties whose names are in lst. For example, passing {Prop.Turnover,
    ''' Prop.UpdateTime} hands just those two names to SaveObjectWithPropertyList.
    ''' </summary>
    Public Sub SaveMeWithProps(ByVal lst As IEnumerable(Of String))
        Serv.SaveObjectWithPropertyList(Me, lst)
    End Sub


    ''' <summary>
    ''' Field values equal the matching property names, including UpdateTime, WasResetVal and
    ''' LastTimeReceived, so SaveProperty and SaveMeWithProps can take Prop fields instead of
    ''' literals.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase

        Public GamesPlayedCount As String = "GamesPlayedCount"
        Public NonElectronic As String = "NonElectronic"
        Public Electronic As String = "Electronic"
        Public HandpayAndVoucher As String = "HandpayAndVoucher"
        Public Credit_Cash As String = "Credit_Cash"
        Public Credit_Electronic As String = "Credit_Electronic"
        Public Turnover As String = "Turnover"
        Public GameAndSAPWon As String = "GameAndSAPWon"
        Public Cashable As String = "Cashable"
        Public EGM_Parent As String = "EGM_Parent"
        Public UpdateTime As String = "UpdateTime"

        Public WasResetVal As String = "WasResetVal"

        Public LastTimeReceived As String = "LastTimeReceived"

    End Class

End Class

End Namespace
