' exTotals presents a WGSessionex's totals through the IWatchGroupListData and ISessionTotalsEX
' interfaces by delegating to the owning session given to its constructor. The selector in asd is
' handed to the parent for the first update time, session id list and time at machine, while the
' EGM lists pass -1 instead. Several members are fixed: Message_ID, ResetNo and LastMeterData_ID
' read 0, CashOutReceivedOrDormant reads True, and setters with empty bodies discard what is
' assigned.
Imports System.Runtime.CompilerServices
Imports MivaLio
Imports CR
Imports DAL
Imports DAL.OBJ
Imports NMPApp
Imports NMPApp.MultiSESSIONS
Imports NMPApp.PlaySafe
Imports NMPApp.PLAYSAFE.WGD
Imports PSBase

Namespace Sessions
Partial Public MustInherit Class WGSessionex
    Inherits WGSession

    Public Class exTotals
        Inherits WGSession.Totals
        Implements IWatchGroupListData, ISessionTotalsEX

        ''' <summary>
        ''' Set once in the constructor; every delegating member reads through it, and only
        ''' EGMIdList checks it for Nothing.
        ''' </summary>
        Private _parent As WGSessionex

        Sub New(parent As WGSessionex)
            _parent = parent
        End Sub

        Public ReadOnly Property NetCashOut As Long Implements ISessionTotals.NetCashOut
            Get
                ' Net cash out is the base class FundsOut with nothing subtracted.
                Return MyBase.FundsOut
            End Get
        End Property

        ''' <summary>
        ''' Selects which part of a multi-session the parent's lookups cover; it serves as
        ''' MultiSession for both interfaces.
        ''' </summary>
        Public Property asd As MultiSessionStat Implements IWatchGroupListData.MultiSession, ISessionTotalsEX.MultiSession

        Public ReadOnly Property FirstUpdateTime As Date Implements ISessionTotalsEX.FirstUpdateTime
            Get
                Return _parent.GetfirstUpdateTime(asd)
            End Get
        End Property

        Public ReadOnly Property LastWatchGroupData_ID As Long Implements ISessionTotalsEX.LastWatchGroupData_ID

            Get
                Return _parent.LastWatchGroupData_ID
            End Get

        End Property

        Public ReadOnly Property SessionIDs As String Implements ISessionTotalsEX.SessionIDs
            Get
                With _parent
                    ' The parent builds the id list from asd, starting from Nothing, and
                    ' CSV.Converter turns the longs into one text value.
                    Return CSV.Converter.GetPropertyFromLongs(.AddToSessionList(Me.asd, Nothing))
                End With

            End Get

        End Property

        Public ReadOnly Property LastUpdateTime As DateTime Implements ISessionTotalsEX.LastUpdateTime
            Get
                Return _parent.LastUpdateTime
            End Get

        End Property

        Public ReadOnly Property TimeAtMachine As TimeSpan Implements ISessionTotalsEX.TimeAtMachine
            Get
                ' Starts from a zero span and passes it with asd to the parent; the result is
                ' whatever ts holds afterwards.
                Dim ts As New TimeSpan()
                _parent.AddToTimeAtMachine(asd, ts)
                Return ts
            End Get
        End Property

        ''' <summary>
        ''' Reads the parent's last update time; assignments are discarded.
        ''' </summary>
        Public Overridable Property UpdateTime As Date Implements IWatchGroupListData.UpdateTime, ISessionTotalsEX.UpdateTime
            Get
                Return _parent.LastUpdateTime
            End Get

            Set(value As Date)

            End Set

        End Property

        Public Property Message_ID As Long Implements IWatchGroupListData.Message_ID, ISessionTotalsEX.Message_ID
            Get
                Return 0
            End Get

            Set(value As Long)
            End Set

        End Property

        Public Property ResetNo As Long Implements IWatchGroupListData.ResetNo
            Get
                Return 0
            End Get

            Set(value As Long)
            End Set

        End Property

        Public Overridable Property Session_ID As Long Implements IWatchGroupListData.Session_ID, ISessionTotalsEX.Session_ID
            Get
                Return _parent.Session_ID

            End Get

            Set(value As Long)

            End Set
        End Property

        Public Overridable Property Cashable As Long Implements IWatchGroupListData.Cashable, ISessionTotalsEX.Cashable
            Get
                Return _parent.Cashable
            End Get

            Set(value As Long)

            End Set
        End Property


        Public ReadOnly Property CashOutReceivedOrDormant As Boolean Implements ISessionTotalsEX.CashOutReceivedOrDormant
            Get
                Return True
            End Get

        End Property

        Public Property IsMultisession As Boolean Implements IWatchGroupListData.IsMultisession, ISessionTotalsEX.IsMultisession
            Get
                ' A session counts as part of a multi-session when its parent has a previous watch
                ' group.
                Return _parent.PreviousWG IsNot Nothing
            End Get

            Set(value As Boolean)

            End Set

        End Property
        Function SessionIdlist() As List(Of Long) Implements IWatchGroupListData.SessionIdlist, ISessionTotalsEX.SessionIdlist
            Return _parent.AddToSessionList(Me.asd, Nothing)
        End Function

        Public Overridable Function GetEgmList() As List(Of IEGM) Implements IWatchGroupListData.GetEgmList, ISessionTotalsEX.GetEgmList
            ' Passes -1 as the selector rather than asd, together with a fresh list for the parent
            ' to fill.
            Return _parent.AddtoGetEgmList(CType(-1, MultiSessionStat), New List(Of IEGM))
        End Function

        Public ReadOnly Property EGMIdList As List(Of Integer) Implements IWatchGroupListData.EGMIdList, ISessionTotalsEX.EGMIdList
            Get
                ' Without a parent the list is empty rather than Nothing.
                If _parent IsNot Nothing Then
                    Return _parent.AddtoEGMids(CType(-1, MultiSessionStat), New List(Of Integer))
                End If
                Return New List(Of Integer)
            End Get


        End Property

        Public Property LastMeterData_ID As Long Implements IWatchGroupListData.LastMeterData_ID
            Get
                Return 0
            End Get
            Set(value As Long)

            End Set
        End Property
    End Class

End Class
End Namespace
