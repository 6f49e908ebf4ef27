' Three data-access classes map rows of the Sessions, PMWatchDatas and Splitters tables, and each
' exposes its column names through a shared lProp list. itSession holds one machine session's time
' bounds, its links to the previous and next sessions and its alert link. It uses those bounds to
' decide whether a member's card event falls inside the session, writing the result and reason
' back onto the IMemberData. PMWatchDataDirect reads and writes every column through the base
' GetValue/SetValue store, orders rows by updatedTime and derives display values from its EGM
' parent. Splitter keeps the delimiter settings and name of a text splitter.
Imports SQLLib
Imports NMPApp
Imports System.ComponentModel.DataAnnotations

Namespace OBJ
''' <summary>
''' DAL for Session - A session stats
''' Interface object.
''' </summary>
Public Class itSession
    Inherits SqlObject
    Implements ISession

    ''' <summary>
    ''' Column-name strings for the session table, one field per mapped property, so queries can
    ''' refer to columns without literal strings.
    ''' </summary>
    Class lProp
        Inherits PropListBase
        Public PrevSession_ID As String = "PrevSession_ID"
        Public NextSession_ID As String = "NextSession_ID"
        Public AlertData_ID As String = "AlertData_ID"

        Public LastPrevUpdate As String = "LastPrevUpdate"
        Public FirstNextUpdate As String = "FirstNextUpdate"
        Public LastUpdate As String = "LastUpdate"
        Public FirstUpdate As String = "FirstUpdate"
        Public EGM_ID As String = "EGM_ID"

        Public LinkedElectronic As String = "LinkedElectronic"
        Public LinkedTicket As String = "LinkedTicket"
        Public ResetNo As String = "ResetNo"

    End Class

    ''' <summary>
    ''' Created on first access and then shared by all itSession instances, since the list only
    ''' holds constant names.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' These three values are held only in memory here and have no ISession mapping.
    ''' </summary>
    Public Property ResetNo As Long
    Public Property LinkedTicket As Long
    Public Property LinkedElectronic As Long

    Public Property EGM_ID As Integer Implements ISession.EGM_ID
    ''' <summary>
    ''' 1900-01-01 acts as the unset marker for all four update times; the limit and range
    ''' properties below test against it before using a time.
    ''' </summary>
    Public Property LastPrevUpdate As Date = #1900-01-01# Implements ISession.LastPrevUpdate
    Public Property FirstNextUpdate As Date = #1900-01-01# Implements ISession.FirstNextUpdate
    Public Property LastUpdate As Date = #1900-01-01# Implements ISession.LastUpdate
    Public Property FirstUpdate As Date = #1900-01-01# Implements ISession.FirstUpdate

    Public Property AlertData_ID As Long Implements ISession.AlertData_ID

    ''' <summary>
    ''' Protected backing fields so overriding PrevSession_ID/NextSession_ID implementations can
    ''' still reach the stored link values.
    ''' </summary>
    Protected _PrevSession_ID As Long
    Protected _NextSession_ID As Long

    Public Overridable Property PrevSession_ID As Long Implements ISession.PrevSession_ID
        Get
            Return _PrevSession_ID
        End Get
        Set(value As Long)
            _PrevSession_ID = value
        End Set
    End Property

    Public Overridable Property NextSession_ID As Long Implements ISession.NextSession_ID
        Get
            Return _NextSession_ID
        End Get
        Set(value As Long)
            _NextSession_ID = value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "Sessions"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "Session_ID"
        End Get
    End Property

    ''' <summary>
    ''' Reports whether a card event on the same EGM happened after this session's last update.
    ''' Me(NotifyTypes.Ends) goes through the default GetUpperLimit property, which for Ends returns
    ''' LastUpdate. A card from another EGM always gives False.
    ''' </summary>
    Public Overridable Function SessionEndTimeisBeforeCardTime(ByVal md As IMemberData) As Boolean
        If md.EGM_ID <> EGM_ID Then Return False
        If md.CardTimePlus > Me(NotifyTypes.Ends) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Return the upper search limit range,
    ''' digital starts limited to the follow session, others limited to latest end
    ''' </summary>
    Default Protected Overridable ReadOnly Property GetUpperLimit(ByVal nt As NotifyTypes, Optional ByVal limittoLast As Boolean = False) As Date
        Get
            ' For Ends the range is FirstUpdate..LastUpdate with no slack. For any other notify
            ' type the upper bound is the next session's first update when known. Otherwise it is
            ' LastUpdate plus 10 minutes, e.g. LastUpdate 12:00 gives 12:10, or exactly 12:00 when
            ' limittoLast is set.
            If nt = NotifyTypes.Ends Then
                Return LastUpdate ' remember this is the latest, not the upper limit for the @prev ses 
            Else
                If FirstNextUpdate <> #1900-01-01# Then Return FirstNextUpdate
                If Not limittoLast Then
                    Return LastUpdate.AddMinutes(10) ' allow a bit -near last update
                Else
                    Return LastUpdate
                End If
               
            End If
        End Get
    End Property

    ''' <summary>
    ''' only digital starts limited to the @prev session
    ''' </summary>
    Protected Overridable ReadOnly Property GetLowerLimit(ByVal nt As NotifyTypes) As Date
        Get
            ' Mirrors GetUpperLimit. For non-Ends types it reaches back to the previous session's
            ' last update when known. Otherwise it allows 10 minutes before FirstUpdate, e.g.
            ' FirstUpdate 10:00 gives 09:50.
            If nt = NotifyTypes.Ends Then
                Return FirstUpdate
            Else      ' 'get update stuff from the @prev session else subtract 10 mins
                If LastPrevUpdate <> #1900-01-01# Then
                    Return LastPrevUpdate
                End If
                Return FirstUpdate.AddMinutes(-10)
            End If
        End Get

    End Property

    ''' <summary>
    ''' Check if the cards time is in the range of any session
    ''' compares egm and card times and sets md.Session_ID if it finds it, or md.serr contains the fail reason if it cant
    ''' ignores the @next range
    ''' must be used when next is not known - i.e. after starts has arived.
    ''' </summary>
    Public Overridable Function CheckUpdateSessionId(ByVal md As IMemberData, Optional ByVal limittoLast As Boolean = False) As Boolean
        ' An EGM mismatch is rejected before any time comparison, so the limits are only computed
        ' for this session's own machine.
        If md.EGM_ID <> Me.EGM_ID Then
            md.serr = "wrong egmid"
            Return False
        End If

        Dim res As Boolean = False
        Dim md_lower As Date = Me.GetLowerLimit(md.NotifyType)
        Dim md_upper As Date = Me.GetUpperLimit(md.NotifyType, limittoLast)
        ' Both bounds are exclusive. With lower 09:50 and upper 12:10, a card at 11:00 is assigned
        ' this session's key. A card at exactly 12:10 fails with "card time >= …" and one at 09:50
        ' fails with "card time <= …". On failure md.Session_ID is left untouched and only md.serr
        ' changes.
        If md.CardTimePlus < md_upper Then 'md un-known past @next,
            If md.CardTimePlus > md_lower Then
                md.serr = " In session "
                md.Session_ID = PrimaryKey
                Return True
            Else
                md.serr = "card time <= " & Format$(md_lower, "dd/MM/yyyy HH:mm:ss")
            End If
        Else
            md.serr = "card time >= " & Format$(md_upper, "dd/MM/yyyy HH:mm:ss")
        End If
        Return res

    End Function

    ''' <summary>
    ''' True as soon as any of the four update times differs from the 1900-01-01 marker; False only
    ''' when all four are unset.
    ''' </summary>
    Public ReadOnly Property HasUpdateTime As Boolean
        Get
            If LastPrevUpdate <> #1900-01-01# Then Return True
            If FirstNextUpdate <> #1900-01-01# Then Return True
            If LastUpdate <> #1900-01-01# Then Return True
            If FirstUpdate <> #1900-01-01# Then Return True
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same rule as GetLowerLimit for non-Ends notifications: the previous session's last update,
    ''' or FirstUpdate minus 10 minutes when that is unset.
    ''' </summary>
    Public ReadOnly Property EarliestStart As Date    ' or session start
        Get
            If Me.LastPrevUpdate = #1900-01-01# Then
                Return FirstUpdate.AddMinutes(-10)
            Else
                Return LastPrevUpdate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as GetUpperLimit for non-Ends notifications without limittoLast: the next
    ''' session's first update, or LastUpdate plus 10 minutes when that is unset.
    ''' </summary>
    Public ReadOnly Property LatestFinsh As Date   'or  session end
        Get
            If FirstNextUpdate = #1900-01-01# Then
                Return Me.LastUpdate.AddMinutes(10)
            Else
                Return FirstNextUpdate
            End If
        End Get
    End Property

    ''' <summary>
    ''' 0 when no temporary session has been created by GetNewTempSession yet.
    ''' </summary>
    Public Overridable ReadOnly Property CurrentTempSessionpk As Long
        Get
            Return If(TempSes_Parent IsNot Nothing, TempSes_Parent.PrimaryKey, 0)
        End Get
    End Property
    Public Property TempSes_Parent As TempSesDirect

    'link the phone to the db items they fed into - to be able to inc tickets holds
    Public Property Session_ID As Long Implements ISession.Session_ID
        Get
            ' Session_ID is another name for the base PrimaryKey, so setting it changes the row
            ' key used by the SqlObject base.
            Return PrimaryKey
        End Get
        Set(value As Long)
            PrimaryKey = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only view of the same PrimaryKey for ISession consumers.
    ''' </summary>
    ReadOnly Property PK As Long Implements ISession.PK
        Get
            Return PrimaryKey
        End Get
    End Property

    ''' <summary>
    ''' Reuses the existing TempSes_Parent if there is one, so repeated calls return the same
    ''' instance. Each call refreshes that instance from this session's current link ids, update
    ''' times, EGM and key.
    ''' </summary>
    Public Function GetNewTempSession() As TempSesDirect
        If TempSes_Parent Is Nothing Then
            TempSes_Parent = New TempSesDirect
        End If
        With TempSes_Parent
            .PrevSession_ID = PrevSession_ID
            .NextSession_ID = NextSession_ID
            .AlertData_ID = Me.AlertData_ID

            .LastPrevUpdate = LastPrevUpdate
            .FirstNextUpdate = FirstNextUpdate
            .LastUpdate = LastUpdate
            .FirstUpdate = FirstUpdate

            .EGM_ID = EGM_ID
            .Session_ID = PrimaryKey
        End With

        Return TempSes_Parent
    End Function

End Class

'Indexers probably contributed to unreliability of PMWatchData collections
Public Class PMWatchDataDirect
    Inherits SqlDirectObject
    Implements IComparable(Of PMWatchDataDirect)

    ''' <summary>
    ''' Column-name strings for PMWatchDatas; each matches the key passed to GetValue/SetValue in
    ''' the property of the same name.
    ''' </summary>
    Class lProp
        Inherits PropListBase
        Public LongValue As String = "LongValue"
        Public Increment As String = "Increment"
        Public IncSinceCashIn As String = "IncSinceCashIn"
        Public WatchGroup As String = "WatchGroup"
        Public WatchType As String = "WatchType"

        Public updatedTime As String = "updatedTime"
        Public ReadTime As String = "ReadTime"
        Public Message_ID As String = "Message_ID"
        Public MessageGroup_ID As String = "MessageGroup_ID"
        Public EGM_ID As String = "EGM_ID"
        Public ResetNo As String = "ResetNo"
        Public ResetMsgID As String = "ResetMsgID"
        Public Site_ID As String = "Site_ID"
    End Class

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Every property below stores its value in the base value store under its column name and
    ''' casts it back on read. A missing or DBNull value therefore depends on how the base GetValue
    ''' handles it.
    ''' </summary>
    Public Property Site_ID As Integer
        Get
            Return CInt(GetValue(Nothing, "Site_ID"))
        End Get
        Set(value As Integer)
            MyBase.SetValue(value, "Site_ID")
        End Set
    End Property

    Public Property ResetMsgID As Long
        Get
            Return CLng(GetValue(Nothing, "ResetMsgID"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "ResetMsgID")
        End Set
    End Property

    Public Property ResetNo As Long
        Get
            Return CLng(GetValue(Nothing, "ResetNo"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "ResetNo")
        End Set
    End Property

    Public Property EGM_ID As Integer
        Get
            Return CInt(GetValue(Nothing, "EGM_ID"))
        End Get
        Set(value As Integer)
            MyBase.SetValue(value, "EGM_ID")
        End Set
    End Property

    Public Overridable Property LongValue As Long
        Get
            Return CLng(GetValue(Nothing, "LongValue"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "LongValue")
        End Set
    End Property

    Public Overridable Property Increment As Long
        Get
            Return CLng(GetValue(Nothing, "Increment"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "Increment")
        End Set
    End Property

    Public Overridable Property IncSinceCashIn As Long
        Get
            Return CLng(GetValue(Nothing, "IncSinceCashIn"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "IncSinceCashIn")
        End Set
    End Property

    ''' <summary>
    ''' Stored as the enum value and cast back with CType, so an unknown stored number still yields
    ''' a WatchGoups value without a name.
    ''' </summary>
    Public Overridable Property WatchGroup As WatchGoups
        Get
            Return CType(GetValue(Nothing, "WatchGroup"), WatchGoups)
        End Get
        Set(value As WatchGoups)
            MyBase.SetValue(value, "WatchGroup")
        End Set
    End Property

    Public Overridable Property WatchType As WatchTypes
        Get
            Return CType(GetValue(Nothing, "WatchType"), WatchTypes)
        End Get
        Set(value As WatchTypes)
            MyBase.SetValue(value, "WatchType")
        End Set
    End Property

    Public Overridable Property updatedTime As Date
        Get
            Return CDate(GetValue(Nothing, "updatedTime"))
        End Get
        Set(value As Date)
            MyBase.SetValue(value, "updatedTime")
        End Set
    End Property

    Public Overridable Property ReadTime As Date
        Get
            Return CDate(GetValue(Nothing, "ReadTime"))
        End Get
        Set(value As Date)
            MyBase.SetValue(value, "ReadTime")
        End Set
    End Property

    Public Overridable Property Message_ID As Long
        Get
            Return CLng(GetValue(Nothing, "Message_ID"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "Message_ID")
        End Set
    End Property

    Public Overridable Property MessageGroup_ID As Long
        Get
            Return CLng(GetValue(Nothing, "MessageGroup_ID"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "MessageGroup_ID")
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "PMWatchDatas"  ' plural
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "PMWatchData_ID"
        End Get
    End Property

    ''' <summary>
    ''' Orders rows by updatedTime ascending, and rows with equal times compare as 0. Sorting a list
    ''' of watch rows therefore puts the oldest first.
    ''' </summary>
    Public Function CompareTo(other As PMWatchDataDirect) As Integer Implements IComparable(Of PMWatchDataDirect).CompareTo
        Dim res As Integer
        If Me.updatedTime > other.updatedTime Then
            res = 1
        ElseIf Me.updatedTime = other.updatedTime Then
            res = 0
        Else
            res = -1
        End If
        Return res
    End Function

    <Display(Name:="WatchType")> Public ReadOnly Property WatchTypeString As String
        Get
            ' Coin_In gets a fixed label. Other types use their enum name with underscores turned
            ' into spaces, e.g. a name with one underscore becomes two words.
            If WatchType = WatchTypes.Coin_In Then Return "Cash_Amount_Wagered"
            Return WatchType.ToString.Replace("_", " ")
        End Get
    End Property
    <Display(Name:="WatchGroup")> Public ReadOnly Property WatchGroupString As String
        Get
            Return WatchGroup.ToString.Replace("_", " ")
        End Get
    End Property

    Public Property EGM_Parent As EGM

    Public ReadOnly Property egmElectronicId As String
        Get
            ' Empty string when no EGM parent has been attached.
            If EGM_Parent IsNot Nothing Then Return EGM_Parent.egmElectronicId
            Return ""
        End Get
    End Property


    ''' <summary>
    ''' to be the best display value to client format
    ''' </summary>
    ''' <remarks>WE just dont send decimals out of db anymore.</remarks>
    Public ReadOnly Property AbsoluteIncrement As Double   ' Obsolete(As Need abs for Part1 pmValue.ValueIncrement, Bad as Client does the Value Inc !!)
        Get
            ' Ticket_Creation increments are counts and are returned as stored. Other groups are
            ' stored in hundredths, e.g. Increment 250 returns 2.5.
            If WatchGroup = WatchGoups.Ticket_Creation Then
                Return Increment
            Else
                Return Increment / 100.0
            End If
        End Get
    End Property

    Public ReadOnly Property AccumulatedIncrement As Double '(for Last Updates)
        Get
            ' Same scaling as AbsoluteIncrement applied to IncSinceCashIn: unchanged for
            ' Ticket_Creation, otherwise divided by 100.
            If WatchGroup = WatchGoups.Ticket_Creation Then
                Return IncSinceCashIn
            Else
                Return IncSinceCashIn / 100.0
            End If
        End Get
    End Property


    Public Overrides Function ToString() As String
        ' Text form is just the formatted updatedTime, so rows display by their update time.
        Return CR.DateFMT.GetLongDate(updatedTime)
    End Function

    Public ReadOnly Property MachineId As String
        Get
            ' With no EGM parent no value is assigned, so the String result is Nothing rather than
            ' "".
            If EGM_Parent IsNot Nothing Then Return EGM_Parent.MachineId
        End Get
    End Property

    Public ReadOnly Property IncrementDec As Double
        Get
            ' Divides by 100 for every watch group, unlike AbsoluteIncrement, e.g. a
            ' Ticket_Creation increment of 3 gives 0.03.
            Return Increment / 100
        End Get
    End Property

    Public ReadOnly Property SiteName As String
        Get
            If EGM_Parent IsNot Nothing Then Return EGM_Parent.SiteName
            Return ""
        End Get
    End Property


    Public ReadOnly Property Site As Site
        Get
            ' Nothing when no EGM parent is attached; otherwise the parent's site object.
            If EGM_Parent IsNot Nothing Then Return EGM_Parent.Site_Parent
            Return Nothing
        End Get
    End Property
End Class

Public Class Splitter
    Inherits SqlObject
    Implements CR.INameObject

    ''' <summary>
    ''' Column-name strings for Splitters; SplitName also serves as the NameProperty reported
    ''' through INameObject.
    ''' </summary>
    Class lProp
        Inherits PropListBase
        Public StartChars As String = "StartChars"
        Public EndChars As String = "EndChars"
        Public MinLength As String = "MinLength"
        Public SplitterType As String = "SplitterType"
        Public SplitName As String = "SplitName"
    End Class

    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Defaults are Tabs, empty start and end strings, and MinLength -1 until values are loaded or
    ''' set.
    ''' </summary>
    Private _SplitName As String
    Private _SplitterType As SplitterTypes = SplitterTypes.Tabs
    Protected _StartChars As String = ""
    Protected _EndChars As String = ""
    Protected _MinLength As Integer = -1

    Public Property SplitName As String
        Get
            Return Me._SplitName
        End Get
        Set(value As String)
            _SplitName = value
        End Set
    End Property

    ''' <summary>
    ''' Name and SplitName read and write the same field, so a change through either is seen by
    ''' both.
    ''' </summary>
    Public Property Name As String Implements CR.INameObject.Name
        Get
            Return Me._SplitName
        End Get
        Set(value As String)
            _SplitName = value
        End Set
    End Property
    Property SplitterType As SplitterTypes
        Get
            Return _SplitterType
        End Get
        Set(ByVal value As SplitterTypes)
            _SplitterType = value
            ' Only SplitterType raises OnValueChanged; the other setters change their fields
            ' silently.
            OnValueChanged("SplitterType")
        End Set
    End Property

    Overridable Property StartChars As String
        Get
            Return _StartChars
        End Get
        Set(value As String)
            _StartChars = value
        End Set
    End Property

    Overridable Property EndChars As String
        Get
            Return _EndChars
        End Get
        Set(value As String)
            _EndChars = value
        End Set
    End Property

    Overridable Property MinLength As Integer
        Get
            Return _MinLength
        End Get
        Set(value As Integer)
            _MinLength = value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "Splitters"  ' plural
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "Splitter_ID"
        End Get
    End Property

    Public Property StartingCharacterByte As Byte
        Get
            ' Gives the character code of the first start character, or 0 when StartChars is
            ' empty. Any further characters are ignored.
            If _StartChars.Length > 0 Then
                Return Asc(Me._StartChars(0))
            End If
            Return 0
        End Get
        Set(ByVal value As Byte)
            ' Replaces the whole StartChars string with the single character for the byte,
            ' dropping any other characters.
            Me._StartChars = Chr(value)
        End Set
    End Property

    Public Property EndCharacterByte As Byte
        Get
            ' Same rule for EndChars: first character's code, or 0 when empty.
            If _EndChars.Length > 0 Then
                Return Asc(Me._EndChars(0))
            End If
            Return 0
        End Get
        Set(ByVal value As Byte)
            ' Replaces EndChars with one character, as for StartingCharacterByte.
            Me._EndChars = Chr(value)
        End Set
    End Property

    ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
        Get
            ' Returns the column name "SplitName", not the splitter's own name value.
            Return Prop.SplitName
        End Get
    End Property
    ReadOnly Property Caption As String Implements CR.INameObject.Caption
        Get
            Return "Splitter"
        End Get
    End Property

    Public ReadOnly Property SplitterTypeString As String
        Get
            ' Enum name with underscores replaced by spaces, for display.
            Return _SplitterType.ToString.Replace("_", " ")
        End Get
    End Property

End Class

End Namespace
