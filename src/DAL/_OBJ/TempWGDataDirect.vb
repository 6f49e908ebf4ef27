' Represents one row of the TempWGDatas table, keyed by TempWGData_ID, on top of SqlDirectObject,
' whose GetValue and SetValue hold the column values. Each getter passes GetValue a fallback
' value, and each setter hands its value to SetValue. The shared Prop object supplies column-name
' strings, so callers can save a single column through the TempWgdDataDirectSv singleton.
' SavePreviousWGD_ID and SaveMemberSessionId set a property, save that one column on this row, and
' then send the same value to the watch-group-data row named by WatchGroupData_ID. The
' matched-neighbour links and the EGM parent are held only in this object.
Imports NMPApp.PlaySafe
Imports NMPApp
Imports SQLLib

Namespace OBJ
Public Class TempWGDataDirect
    Inherits SqlDirectObject
    Implements IWatchGroupDataWithId
    Implements IWGDWithMatching
    ''' <summary>
    ''' Created on first read of Prop and then shared by every instance, so all callers see the same
    ''' set of column names.
    ''' </summary>
    Shared _Prop As lProp
    Private _Egm_Parent As EGM
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each field's value is the same as its name, so a field such as Prop.PreviousWGD_ID can be
    ''' passed as the column identifier to SaveObjectOneProperty.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public EGM_ID As String = "EGM_ID"
        Public Cash_In As String = "Cash_In"
        Public ElectronicFundsIn As String = "ElectronicFundsIn"
        Public TicketedFundsIn As String = "TicketedFundsIn"
        Public Turnover As String = "Turnover"
        Public GameAndSAPWon As String = "GameAndSAPWon"
        Public Session_ID As String = "Session_ID"
        Public Cashable As String = "Cashable"
        Public ResetNo As String = "ResetNo"
        Public UpdateTime As String = "UpdateTime"
        Public WatchGroupData_ID As String = "WatchGroupData_ID"
        Public LongSession_ID As String = "LongSession_ID"
        Public TicketsOut As String = "TicketsOut"
        Public Funds_Out As String = "Funds_Out"
        Public WinsMeter As String = "WinsMeter"
        Public Message_ID As String = "Message_ID"
        Public Games_Played As String = "Games_Played"
        Public MemberData_ID As String = "MemberData_ID"
        Public MemberSession_ID As String = "MemberSession_ID"
        Public IsTestData As String = "IsTestData"
        Public PreviousWGD_ID As String = "PreviousWGD_ID"
        Public MatchedFundInWGD_ID As String = "MatchedFundInWGD_ID"
        Public MeterData_ID As String = "MeterData_ID"
    End Class
    Public Property MeterData_ID As Long
        Get
            ' GetValue(0) returns 0 here when nothing is stored, so an unset MeterData_ID reads as
            ' 0.
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property


    Public Property MatchedFundInWGD_ID As Long
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property

    Public Property TicketsOut As Long
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property

    Public Property LongSession_ID As Long
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property

    ''' <summary>
    ''' This value is saved with SavePreviousWGD_ID, which also copies it to the linked
    ''' watch-group-data row.
    ''' </summary>
    Public Property PreviousWGD_ID As Long Implements IWGDWithMatching.PreviousWGD_ID
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property

    Public Property IsTestData As Boolean
        Get
            ' The fallback is False, so a row with no stored flag counts as real data.
            Return CBool(GetValue(False))
        End Get
        Set(value As Boolean)
            MyBase.SetValue(value)
        End Set
    End Property

    Public Property MemberSession_ID As Long
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    ''' <summary>
    ''' ResetNo, Session_ID, Message_ID, Cashable and UpdateTime implement IWGDExtra, which this
    ''' class does not list in its own Implements clauses, so that interface must be inherited
    ''' through one of the listed ones.
    ''' </summary>
    Public Overridable Property ResetNo As Long Implements IWGDExtra.ResetNo
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    ''' <summary>
    ''' A single property satisfies EGM_ID for both implemented interfaces. It is read with CInt,
    ''' while the other IDs here are Long.
    ''' </summary>
    Public Overridable Property EGM_ID As Integer Implements IWatchGroupDataWithId.EGM_ID, IWGDWithMatching.EGM_ID
        Get
            Return CInt(GetValue(0))
        End Get
        Set(value As Integer)
            MyBase.SetValue(value)
        End Set
    End Property
    Public Overridable Property Cash_In As Long Implements IWatchGroupData.Cash_In
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    Public Overridable Property ElectronicFundsIn As Long Implements IWatchGroupData.ElectronicFundsIn
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    Public Overridable Property TicketedFundsIn As Long Implements IWatchGroupData.TicketedFundsIn
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    Public Overridable Property FundsOut As Long Implements IWatchGroupData.FundsOut
        Get
            ' The column name is passed explicitly because the property is named FundsOut but the
            ' column in lProp is Funds_Out.
            Return CLng(GetValue(0, "Funds_Out"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "Funds_Out")
        End Set
    End Property
    Public Overridable Property Turnover As Long Implements IWatchGroupData.Turnover
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    Public Overridable Property GameAndSAPWon As Long Implements IWatchGroupData.GameAndSAPWon
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property

    Public Overridable Property WinsMeter As Long Implements IWatchGroupData.WinsMeter
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    Public Overridable Property Cashable As Long Implements IWGDExtra.Cashable
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property

    Public Overridable Property UpdateTime As Date Implements IWGDExtra.UpdateTime
        Get
            ' An unset time reads as 1 Jan 1900 rather than Date.MinValue, so callers that compare
            ' times see that sentinel.
            Return CDate(GetValue(New Date(1900, 1, 1)))
        End Get
        Set(value As Date)
            MyBase.SetValue(value)
        End Set
    End Property

    Public Overridable Property Message_ID As Long Implements IWGDExtra.Message_ID
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property
    Public Overridable Property GamesPlayed As Long Implements IWatchGroupData.GamesPlayed
        Get
            ' As with FundsOut, the column Games_Played differs from the property name, so it is
            ' given explicitly on both get and set.
            Return CLng(GetValue(0, "Games_Played"))
        End Get
        Set(value As Long)
            MyBase.SetValue(value, "Games_Played")
        End Set
    End Property
    Public Overridable Property MemberData_ID As Long
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property


    Public Overridable Property Session_ID As Long Implements IWGDExtra.Session_ID
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property

    ''' <summary>
    ''' This ID serves both interfaces, and the two Save methods below use it to find the
    ''' watch-group-data row to update. If it is 0, those updates target ID 0.
    ''' </summary>
    Public Overridable Property WatchGroupData_ID As Long Implements IWGDWithMatching.WatchGroupData_ID, IWatchGroupDataWithId.WatchGroupData_ID
        Get
            Return CLng(GetValue(0))
        End Get
        Set(value As Long)
            MyBase.SetValue(value)
        End Set
    End Property


    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "TempWGDatas"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "TempWGData_ID"
        End Get
    End Property

    ''' <summary>
    ''' These are auto-implemented, so the matched neighbours live in plain backing fields rather
    ''' than in SetValue storage.
    ''' </summary>
    Public Property PeviousMatchedWgd As IWGDWithMatching Implements IWGDWithMatching.PeviousMatchedWgd

    Public Property NextMatchedWgd As IWGDWithMatching Implements IWGDWithMatching.NextMatchedWgd

    ''' <summary>
    ''' This property and EGM_Parent share _Egm_Parent. Setting it with an IEGM that is not an EGM
    ''' makes CType throw InvalidCastException, while Nothing passes through.
    ''' </summary>
    Public Property IEgm_Parent As PlaySafe.IEGM Implements IWGDWithMatching.IEgm_Parent
        Get
            Return _Egm_Parent
        End Get
        Set(Value As PlaySafe.IEGM)
            _Egm_Parent = CType(Value, EGM)
        End Set
    End Property

    Public Property EGM_Parent As EGM
        Get
            Return _Egm_Parent
        End Get
        Set(value As EGM)
            _Egm_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' The property is assigned first because SaveObjectOneProperty saves only the named column
    ''' from this object. The second call then mirrors the value onto the watch-group-data row found
    ''' by WatchGroupData_ID.
    ''' </summary>
    Public Sub SavePreviousWGD_ID(PreviousWGD_ID As Long)
        Me.PreviousWGD_ID = PreviousWGD_ID
        Dim result = DAL.Serv.TempWgdDataDirectSv.Inst.SaveObjectOneProperty(Me, DAL.OBJ.TempWGDataDirect.Prop.PreviousWGD_ID)
        DAL.Serv.WatchGroupDataSv.Inst.ZUpdatePreviousId(Me.WatchGroupData_ID, Me.PreviousWGD_ID)
    End Sub
    ''' <summary>
    ''' This follows the same set, save one column, mirror order as SavePreviousWGD_ID, here for
    ''' MemberSession_ID.
    ''' </summary>
    Public Sub SaveMemberSessionId(membersession_id As Long)
        Me.MemberSession_ID = membersession_id
        Dim result = DAL.Serv.TempWgdDataDirectSv.Inst.SaveObjectOneProperty(Me, DAL.OBJ.TempWGDataDirect.Prop.MemberSession_ID)
        DAL.Serv.WatchGroupDataSv.Inst.ZUpdateMemberSessionidId(Me.WatchGroupData_ID, Me.MemberSession_ID)
    End Sub

    Public ReadOnly Property MachineId As String
        Get
            ' The null-conditional returns Nothing when no parent EGM is attached.
            Return EGM_Parent?.MachineId
        End Get
    End Property

    Public ReadOnly Property GMID As String
        Get
            ' Unlike MachineId, this reads through EGM_Parent directly, so it throws
            ' NullReferenceException when no parent is set.
            Return EGM_Parent.egmElectronicId
        End Get
    End Property

    Public ReadOnly Property TicketsOutDec As Double
        Get
            ' TicketsOut is divided by 100 and rounded to two places, so 12345 gives 123.45 and 7
            ' gives 0.07.
            Return Math.Round(TicketsOut / 100.0, 2)
        End Get
    End Property
    ''' <summary>
    ''' Every save method below goes through this shared service instance.
    ''' </summary>
    Public Shared ReadOnly Property Srv As Serv.TempWgdDataDirectSv
        Get
            Return Serv.TempWgdDataDirectSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    ''' <summary>
    ''' Callers pass column names, usually taken from Prop, to save only those columns on this row.
    ''' </summary>
    Public Sub SaveObjectProps(ParamArray lst() As String)
        Srv.SaveObjectprops(Me, lst, "")
    End Sub
    Public Sub SaveObjectOneprop(prop As String)
        Srv.SaveObjectOneProperty(Me, prop)
    End Sub
    ''' <summary>
    ''' BFOUND is a plain field that is not stored through SetValue.
    ''' </summary>
    Public BFOUND As Boolean
End Class
End Namespace
