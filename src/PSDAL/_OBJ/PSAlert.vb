' Defines a player-safety alert record stored in the PSAlerts table, keyed by PSAlert_ID, that
' also serves the name/key, player-alert and described-alert interfaces. A few generic stored
' fields (MaxThreshold, MaxThreshold2, MaxIntThreshold, MaxLongThreshold, ReservedInt1) hold the
' settings, and typed alias properties read them differently depending on AlertType. SetDefaults
' fills unset thresholds for the chosen type. Description, Severity, Threshhold and CompareTo pick
' which field matters by the same type grouping. Saving always goes through the shared PSAlertSv
' service.
Imports SQLLib
Imports PSApp
Imports CR
Imports NMPApp.PlaySafe
Imports NMPApp.NotifyMe

Namespace OBJ
''' <summary>
''' Player Safe Alert
''' </summary>
Public Class PSAlert
    Inherits SqlObject
    Implements IComparable(Of PSAlert)
    Implements CR.INamePkObject
    Implements IPlayerAlert
    Implements NMPApp.NotifyMe.IAlertWithDescription
#Region " PROPERTIES "
    ''' <summary>
    ''' Copies every stored setting into a new alert, then saves it right away through SaveMe, so
    ''' the caller gets back a copy that has already been written. Only the settings listed here are
    ''' carried over, so a new stored property must also be added to this method.
    ''' </summary>
    Public Function CloneMeSave() As PSAlert
        Dim als As New PSAlert()
        als.AlertType = AlertType
        als.MaxThreshold = MaxThreshold
        als.AlertName = AlertName
        als.Notification_ID = Notification_ID
        als.MaxThreshold2 = MaxThreshold2
        als.MachineType = MachineType
        als.MaxIntThreshold = MaxIntThreshold
        als.CardedUncarded = CardedUncarded
        als.ReservedInt1 = ReservedInt1
        als.MaxLongThreshold = MaxLongThreshold
        als.ColourValue = ColourValue
        als.Active = Active

        ' The key is set to 0 before saving so the copy does not keep the source alert's key.
        als.PrimaryKey = 0
        als.SaveMe()

        Return als
    End Function

    ''' <summary>
    ''' Created on first access and then shared by all instances; it only holds fixed name strings.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each field holds the stored property name as text, so callers can refer to a column by name
    ''' instead of typing the string again.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase

        Public AlertType As String = "AlertType"
        Public MaxThreshold As String = "MaxThreshold"
        Public AlertName As String = "AlertName"
        Public Notification_ID As String = "Notification_ID"

        'Start of new props to record Filters data for rebuilding filters 
        Public MaxThreshold2 As String = "MaxThreshold2"

        Public MachineType As String = "MachineType"
        Public MaxIntThreshold As String = "MaxIntThreshold" ' As Int64 - to hold MaxGamesPlayed

        Public CardedUncarded As String = "CardedUncarded"
        ' Version 1.4.6.8: Adding support for minimum session break time
        ' New filter threshold(s) for Loss and Loss Out %
        Public ReservedInt1 As String = "ReservedInt1"

        Public MaxLongThreshold As String = "MaxLongThreshold"
        ' Colour for Alert
        Public ColourValue As String = "ColourValue"

        Public Active As String = "Active"
    End Class

    ''' <summary>
    ''' New alerts start active unless set otherwise.
    ''' </summary>
    Private _Active As Boolean = True
    Public Property Active() As Boolean
        Get
            Return _Active
        End Get
        Set(ByVal value As Boolean)
            _Active = value
        End Set
    End Property

    Private _ColourValue As Long
    Public Property ColourValue() As Long
        Get
            Return _ColourValue
        End Get
        Set(ByVal value As Long)
            _ColourValue = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the minimum loss in pennies. The default of 10000 reads as 100.0 through
    ''' MinLossAmountThresholdDec.
    ''' </summary>
    Private _MaxLongThreshold As Long = 10000
    Public Property MaxLongThreshold() As Long
        Get
            Return _MaxLongThreshold
        End Get
        Set(ByVal value As Long)
            _MaxLongThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Backing value for MinMemberSessBreakTimeMinutes. A new alert starts with a 30 minute break.
    ''' </summary>
    Private _ReservedInt1 As Int32 = 30

    Public Property ReservedInt1() As Int32
        Get
            Return _ReservedInt1
        End Get
        Set(ByVal value As Int32)
            _ReservedInt1 = value
        End Set
    End Property

    Private _CardedUncarded As IsCardedPlay = IsCardedPlay.Both
    Public Property CardedUncarded() As IsCardedPlay
        Get
            Return _CardedUncarded
        End Get
        Set(ByVal value As IsCardedPlay)
            _CardedUncarded = value
        End Set
    End Property
    Private _MachineType As MachineAlertTypes = MachineAlertTypes.Bingo_NPG
    Public Property MachineType() As MachineAlertTypes
        Get
            Return _MachineType
        End Get
        Set(ByVal value As MachineAlertTypes)
            _MachineType = value
        End Set
    End Property

    Private _MaxIntThreshold As Int64 = 0
    Public Property MaxIntThreshold() As Int64
        Get
            Return _MaxIntThreshold
        End Get
        Set(ByVal value As Int64)
            _MaxIntThreshold = value
        End Set
    End Property

    Protected _MaxThreshold2 As Double = 0
    Public Property MaxThreshold2() As Double
        Get
            Return _MaxThreshold2
        End Get
        Set(ByVal value As Double)
            _MaxThreshold2 = value
        End Set
    End Property


    ''' <summary>
    ''' The alert type decides which generic threshold fields the other properties read, so changing
    ''' it changes the meaning of the stored numbers.
    ''' </summary>
    Protected _AlertType As AlertTypes = AlertTypes.FundsInAlert
    Public Overridable Property AlertType() As AlertTypes
        Get
            Return _AlertType
        End Get
        Set(ByVal value As AlertTypes)
            _AlertType = value
        End Set
    End Property

    Protected _MaxThreshold As Double = 0
    Public Overridable Property MaxThreshold() As Double Implements IPlayerAlert.MaxThreshold
        Get
            Return _MaxThreshold
        End Get
        Set(ByVal value As Double)
            _MaxThreshold = value
        End Set
    End Property

    Protected _AlertName As String

    Public Overridable Property AlertName() As String Implements IPlayerAlert.AlertName, INamePkObject.Name
        Get
            Return _AlertName
        End Get
        Set(ByVal value As String)
            _AlertName = value
        End Set
    End Property

    Public ReadOnly Property NameProperty() As String Implements INamePkObject.NameProperty
        Get
            Return Prop.AlertName
        End Get
    End Property

    Public ReadOnly Property Caption() As String Implements INamePkObject.Caption
        Get
            Return "Player Alert"
        End Get
    End Property

    Protected _Notification_ID As Integer = 0
    Public Overridable Property Notification_ID() As Integer Implements IPlayerAlert.Notification_ID, IAlertWithDescription.Notification_ID
        Get
            Return _Notification_ID
        End Get
        Set(ByVal value As Integer)
            _Notification_ID = value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The table and key names tell the SqlObject base where this record is stored.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "PSAlerts"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "PSAlert_ID"
        End Get
    End Property

#Region "Custom(Specific) Properties"
    'A Max funds in for the session before an alert is flagged.
    Public Property MaxFundsIn() As Double
        Get
            ' MaxFundsIn, MaxMinutesAtMachine and FundsOutThreshhold all share _MaxThreshold, so
            ' setting one changes the others.
            Return _MaxThreshold
        End Get
        Set(ByVal value As Double)
            _MaxThreshold = value
        End Set
    End Property

    'A Max MinutesAtMachine before an alert is flagged.
    Public Property MaxMinutesAtMachine() As Int32
        Get
            ' Reading converts the stored Double to Int32 with rounding, so a stored 90.6 comes
            ' back as 91.
            Return _MaxThreshold
        End Get
        Set(ByVal value As Int32)
            _MaxThreshold = value
        End Set
    End Property

    Public Property GamesPlayedThreshold() As Int64
        Get
            Return _MaxIntThreshold
        End Get
        Set(ByVal value As Int64)
            _MaxIntThreshold = value
        End Set
    End Property

    'A percentage of amount lost out of total funds in
    Public Property LossToFundsInRatioThreshold() As Single
        Get
            ' Stored as a Double but exposed as a Single, so reading it can lose precision.
            Return _MaxThreshold2
        End Get
        Set(ByVal value As Single)
            _MaxThreshold2 = value
        End Set
    End Property

    Public Property FundsOutThreshhold() As Double
        Get
            Return _MaxThreshold
        End Get
        Set(ByVal value As Double)
            _MaxThreshold = value
        End Set

    End Property

#End Region

    ' SetDefaults
    ''' <summary>
    ''' Sets the threshold values for this alert object to defaults as defined in NMPApp.PlaySafe.Defaults
    ''' </summary>
    ''' <remarks>Where BOTH is specified as an AlertType (most common) then the objects property
    ''' is set for FundsInAlert. Users are free to edit and save other values (e.g. LossRatio)
    ''' </remarks>
    Public Sub SetDefaults()

        ' Only zero values are replaced, so settings the user has already entered survive a second
        ' call. Types that are not listed here, such as the _WithMinBreak types and FundsOutAlert,
        ' are left unchanged.
        Select Case _AlertType
            Case AlertTypes.Both, AlertTypes.FundsInAlert
                If _MaxThreshold = 0 Then
                    _MaxThreshold = Defaults.FundsIn(MachineType)
                End If

            Case AlertTypes.TimeAsMachine
                If _MaxThreshold = 0 Then
                    _MaxThreshold = Defaults.TimeAsMachine(MachineType)
                End If

            Case AlertTypes.LossRatio
                ' For a loss-ratio alert, MaxMinutesAtMachine writes to _MaxThreshold and the
                ' ratio is stored in _MaxThreshold2, so the two defaults do not overwrite each
                ' other.
                If MaxMinutesAtMachine = 0 Then
                    MaxMinutesAtMachine = Defaults.MaxSessionTime(MachineType)
                End If
                If GamesPlayedThreshold = 0 Then
                    GamesPlayedThreshold = Defaults.MinGamesPlayed(MachineType)
                End If
                If LossToFundsInRatioThreshold = 0 Then
                    LossToFundsInRatioThreshold = Defaults.LossToFundsInRatio(MachineType)
                End If
                ' This checks the scaled value. With the field default of 10000 pennies it reads
                ' 100, so the default minimum loss is only applied after MaxLongThreshold has been
                ' cleared to 0.
                If MinLossAmountThresholdDec = 0 Then
                    MinLossAmountThresholdDec = Defaults.MinLossAmount(MachineType)
                End If
        End Select

    End Sub

#Region " Properties for Custom Display only "
    Public ReadOnly Property Description() As String
        Get
            Dim _desc As String
            ' Builds display text from whichever fields this type uses. Any type not listed here,
            ' including Both, gets an empty string.
            Select Case _AlertType
                Case AlertTypes.FundsInAlert
                    ' The "c" format follows the current culture, so the currency symbol and
                    ' separators depend on the machine's settings.
                    _desc = "Funds In Threshold: " & _MaxThreshold.ToString("c")

                Case AlertTypes.FundsIn_WithMinBreak
                    _desc = "Funds In Threshold: " & _MaxThreshold.ToString("c") & _
                    " Min Break Time:" & MinMemberSessBreakTimeMinutes & " minutes"

                Case AlertTypes.TimeAsMachine
                    _desc = "Time as Machine Threshold: " & _MaxThreshold & "  Minutes "

                Case AlertTypes.LossRatio
                    ' The "p" format multiplies by 100, so a stored ratio of 0.25 shows as about
                    ' 25 %. The minimum loss is shown in whole units, so 10000 pennies shows as
                    ' 100.
                    _desc = "Loss %: " & LossToFundsInRatioThreshold.ToString("p") & _
                    " Games Played:" & GamesPlayedThreshold & _
                    " Minutes as Machine:" & MaxMinutesAtMachine & _
                    " Minimum Loss:" & MinLossAmountThresholdDec

                Case AlertTypes.LossRatio_WithMinBreak
                    _desc = "Loss %: " & LossToFundsInRatioThreshold.ToString("p") & _
                    " Games Played:" & GamesPlayedThreshold & _
                    " Max total minutes at all machines:" & MaxMinutesAtMachine & _
                    " Min Break Time:" & MinMemberSessBreakTimeMinutes & " minutes" & _
                    " Minimum Loss:" & MinLossAmountThresholdDec

                Case AlertTypes.TimeAsMachine_WithMinBreak
                    _desc = " Max total minutes at all machines:" & MaxMinutesAtMachine & _
                    " Min break time:" & MinMemberSessBreakTimeMinutes & " minutes"

                Case AlertTypes.FundsOutAlert
                    _desc = "Funds Out Threshold: " & _MaxThreshold.ToString("c")

                Case Else
                    _desc = ""
            End Select

            Return _desc
        End Get
    End Property
#End Region

#Region "Custom Save method using alerts specific code"
    ''' <summary>
    ''' All saving is handed to the single shared PSAlertSv instance rather than done on the object
    ''' itself.
    ''' </summary>
    Public Shared ReadOnly Property Serv() As PSDAL.Serv.PSAlertSv
        Get
            Return PSDAL.Serv.PSAlertSv.Inst
        End Get
    End Property

    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub

#End Region
    Public Overridable Overloads Function CompareTo(ByVal other As PSAlert) As Integer Implements IComparable(Of PSAlert).CompareTo

        ' For the same type, alerts sort from the highest threshold to the lowest. For example, a
        ' funds-in alert at 500 comes before one at 200. Alerts of different types sort in
        ' ascending order of their AlertTypes value.
        If AlertType = other.AlertType Then

            Select Case AlertType
                Case AlertTypes.FundsInAlert, AlertTypes.FundsIn_WithMinBreak, AlertTypes.TimeAsMachine, AlertTypes.TimeAsMachine_WithMinBreak
                    If _MaxThreshold > other._MaxThreshold Then
                        Return -1
                    ElseIf _MaxThreshold < other._MaxThreshold Then
                        Return 1

                    Else
                        Return 0
                    End If

                ' Loss-ratio types compare on the ratio in _MaxThreshold2, which matches Severity.
                Case AlertTypes.LossRatio, AlertTypes.LossRatio_WithMinBreak
                    If _MaxThreshold2 > other._MaxThreshold2 Then
                        Return -1
                    ElseIf _MaxThreshold2 < other._MaxThreshold2 Then
                        Return 1

                    Else
                        Return 0
                    End If

                Case Else
                    If _MaxThreshold > other._MaxThreshold Then
                        Return -1
                    ElseIf _MaxThreshold < other._MaxThreshold Then
                        Return 1

                    Else
                        Return 0
                    End If

            End Select

        ElseIf AlertType > other.AlertType Then
            Return 1

        ElseIf AlertType < other.AlertType Then
            Return -1

        Else
            'Should NEVER happen
            Return 1
        End If
    End Function

    ''' <summary>
    ''' Turns the enum name into display text, so FundsIn_WithMinBreak becomes "FundsIn
    ''' WithMinBreak".
    ''' </summary>
    Public ReadOnly Property AlertypeString() As String
        Get
            Return _AlertType.ToString.Replace("_", " ")
        End Get
    End Property

    ''' <summary>
    ''' An alias for ReservedInt1. Only the _WithMinBreak types show it in Description.
    ''' </summary>
    Public Property MinMemberSessBreakTimeMinutes() As Int32
        Get
            Return ReservedInt1
        End Get
        Set(ByVal value As Int32)
            ReservedInt1 = value
        End Set
    End Property

    Public ReadOnly Property MachineTypeString() As String
        Get
            Return MachineType.ToString.Replace("_", " ")
        End Get
    End Property


    ''' <summary>
    ''' Converts between pennies and whole currency units. Setting 12.50 stores 1250, and reading
    ''' 1250 returns 12.5. The product is assigned to a Long, so any fraction of a penny is rounded
    ''' away.
    ''' </summary>
    Public Property MinLossAmountThresholdDec() As Double
        Get
            Return MaxLongThreshold / 100
        End Get
        Set(ByVal value As Double)
            ' Min Loss Threshold should be in pennies - stored as long
            MaxLongThreshold = value * 100
        End Set
    End Property

    ''' <summary>
    ''' Unlike MinLossAmountThresholdDec, this exposes the raw penny value with no scaling.
    ''' </summary>
    Public Property MinLossAmountThreshold As Double
        Get
            Return MaxLongThreshold
        End Get
        Set(value As Double)
            MaxLongThreshold = value
        End Set
    End Property

    ''' <summary>
    ''' Colours are stored as the signed 32-bit ARGB value from ToArgb, kept in a Long, and rebuilt
    ''' with FromArgb when read.
    ''' </summary>
    Public Property Colour() As Drawing.Color
        Get
            If ColourValue = -65536 Then Drawing.Color.FromArgb(CInt(ColourValue))
            Return Drawing.Color.FromArgb(CInt(ColourValue))
        End Get
        Set(ByVal value As Drawing.Color)
            ColourValue = value.ToArgb
        End Set
    End Property

    Public ReadOnly Property AllowMutiSession As Boolean
        Get
            ' Only the plain time, funds-in and loss-ratio types are limited to a single session.
            ' Every other type returns True, including Both, FundsOutAlert and the _WithMinBreak
            ' types.
            Select Case _AlertType
                Case AlertTypes.TimeAsMachine, AlertTypes.FundsInAlert, AlertTypes.LossRatio
                    Return False
                Case Else
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Passes through to the base key so it can also satisfy IPlayerAlert.PrimaryKey.
    ''' </summary>
    Public Overloads Overrides Property PrimaryKey() As Object Implements IPlayerAlert.PrimaryKey
        Get
            Return MyBase.PrimaryKey
        End Get
        Set(ByVal value As Object)
            MyBase.PrimaryKey = value
        End Set
    End Property

    ''' <summary>
    ''' Divides net loss by total funds in and limits the result. A result above 1.5 is treated as
    ''' bad data and returns 0, with a message in serr. A result above 1 and up to 1.5 is capped to
    ''' 1. For example, 350/200 = 1.75 gives 0, 300/200 = 1.5 gives 1, and 50/200 gives 0.25.
    ''' Negative ratios are returned unchanged.
    ''' </summary>
    Public Shared Function GetLossToFundsinRatio(ByVal netloss As Long, ByVal tfi As Long, ByRef serr As String) As Single
        Dim res As Single

        If tfi <> 0 Then
            'Division of loss by tfi gives the ratio
            res = CSng(netloss / tfi)
            ' Limiting values from 0.00 to 1.00 

            If res > 1.5 Then
                'This should never be the answer
                serr = "filratio > 1.5 makes no sense ignore " & res
                res = 0
            ElseIf res > 1 Then
                'Netloss is greater the than tfi, cannot occur at player level
                ' reset to 1 
                serr = "filratio " & res & " > 1 Use 1.00 "
                res = 1
            End If


            Return res
        End If

        ' When total funds in is zero the result is 0 and serr is left as it was.
        Return 0
    End Function

    ''' <summary>
    ''' Same calculation and limits as the overload above, but without the message output.
    ''' </summary>
    Public Shared Function GetLossToFundsinRatio(ByVal netloss As Long, ByVal tfi As Long) As Single
        Dim res As Single

        If tfi <> 0 Then
            'Division of loss by tfi gives the ratio
            res = CSng(netloss / tfi)
            ' Limiting values from 0.00 to 1.00 

            If res > 1.5 Then
                'This should never be the answer
                Return 0
            ElseIf res > 1 Then
                'Netloss is greater the than tfi, cannot occur at player level
                ' reset to 1 
                Return 1
            End If

            Return res
        End If

        Return 0
    End Function

    Public Overridable ReadOnly Property Severity() As Double
        Get
            ' Uses the same type grouping as CompareTo, so the severity shown matches the sort
            ' order.
            Select Case AlertType
                Case AlertTypes.FundsInAlert, AlertTypes.FundsIn_WithMinBreak, AlertTypes.TimeAsMachine, AlertTypes.TimeAsMachine_WithMinBreak
                    Return _MaxThreshold
                Case AlertTypes.LossRatio, AlertTypes.LossRatio_WithMinBreak
                    Return MaxThreshold2
                Case Else
                    Return _MaxThreshold
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Returns default threshold for type of alert. string used to format in alert grid threshold col.
    ''' </summary>
    ''' <value>The appropriate value depending on PSAlert Type</value>
    ''' <returns>String</returns>
    ''' <remarks>Alert grid col is cell coded by Drawing.Tag - Val set to this property.</remarks>
    Public ReadOnly Property Threshhold() As String Implements IPlayerAlert.Threshhold
        Get
            ' The Double is turned into a String when returned, using the current culture's
            ' default number format with no currency or percent formatting.
            Select Case AlertType
                Case AlertTypes.FundsInAlert, AlertTypes.FundsIn_WithMinBreak, AlertTypes.TimeAsMachine, AlertTypes.TimeAsMachine_WithMinBreak
                    Return _MaxThreshold

                Case AlertTypes.LossRatio, AlertTypes.LossRatio_WithMinBreak
                    Return MaxThreshold2

                Case Else
                    Return _MaxThreshold

            End Select
        End Get
    End Property
    ' Additional checks for base object equality
    Public Overrides Function Equals(obj As Object) As Boolean

        ' Two PSAlert objects are equal when their primary keys are equal, whatever their other
        ' values. Any other object, or Nothing, falls back to the base comparison.
        Dim oPkSqlObj As SqlObject = TryCast(obj, PSAlert)
        If Not oPkSqlObj Is Nothing Then
            Return oPkSqlObj.PrimaryKey = PrimaryKey
        Else
            Return MyBase.Equals(obj)
        End If
    End Function

    Public ReadOnly Property MinimumBreakMinutesString As String
        Get
            ' Funds-out alerts show blank break and carded columns. Every other type shows the
            ' stored value.
            Return If(_AlertType = AlertTypes.FundsOutAlert, "", MinMemberSessBreakTimeMinutes.ToString)
        End Get
    End Property
    Public ReadOnly Property CardedUncardedString As Object
        Get
            Return If(_AlertType = AlertTypes.FundsOutAlert, "", _CardedUncarded.ToString.Replace("_", " "))
        End Get
    End Property

    ' As needs to be displayed in the AlertGrid control
    Public ReadOnly Property AlertDescription() As String Implements IAlertWithDescription.AlertDescription
        Get
            ' Returns the alert name rather than the Description text, because this is the value
            ' the alert grid displays.
            Return AlertName
        End Get
    End Property
End Class
End Namespace
