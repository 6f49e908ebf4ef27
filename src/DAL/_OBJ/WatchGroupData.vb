' Persistent SqlObject row of one EGM's meter readings (cash in, electronic and ticketed funds in,
' funds out, turnover, wins, games played, cashable), stored in table WatchGroupDatas under key
' WatchGroupData_ID and exposed through the IWGDExtra, IWGDWithMatching and IWatchGroupData
' members. The shared lProp supplies column-name strings that service classes pass to Where and
' Order calls. NetDiff and TestsumCashable derive balances from the backing fields;
' TestsumCashable expects rows in sequence, each call taking the previous Cashable and carrying a
' running net loss. GetNewTempWGD copies the readings into a cached TempWGDataDirect.
Imports System.ComponentModel.DataAnnotations
Imports DAL.OBJ

Imports CR
Imports NMPApp
Imports SQLLib

Namespace OBJ

    Public Class WatchGroupData
        Inherits SqlObject

        Implements NMPApp.IWGDExtra
        Implements IWGDWithMatching
        ''' <summary>
        ''' Created on first access and shared by every instance; it holds column names, not values.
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
        Public Sub New()
            ' UpdateTime starts at CR.DateFMT.DATENOTSET rather than the Date default, so a row
            ' never given a time carries that value.
            _updateTime = CR.DateFMT.DATENOTSET
        End Sub
        Public Property EGM_ID As Integer
        Public Property MeterData_ID As Long
        Public Property MatchedFundInWGD_ID As Long


        Public Property MemberData_ID As Long
        Public Property TicketsOut As Long
        Public Property LongSession_ID As Long
        Public Property PreviousWGD_ID As Long Implements IWGDWithMatching.PreviousWGD_ID
        Public Property MemberSession_ID As Long

        Public Property Session_ID As Long Implements NMPApp.IWGDExtra.Session_ID
        Public Property ResetNo As Long Implements NMPApp.IWGDExtra.ResetNo

        ''' <summary>
        ''' Backing field shared by EGM_Parent and IEgm_Parent, so setting either is visible through
        ''' the other.
        ''' </summary>
        Protected _EGM_Parent As EGM
        ''' <summary>
        ''' Ties EGM_ID on this row to EGM_ID on the EGM, storing the loaded parent in _EGM_Parent;
        ''' CanBeNull False marks the link as required.
        ''' </summary>
        <SQLLib.Attributes.Association(
         ThisKey:="EGM_ID",
         OtherKey:="EGM_ID",
         storage:="_EGM_Parent",
         CanBeNull:=False,
         IsForeignKey:=True)>
        Public Property EGM_Parent As EGM
            Get
                Return _EGM_Parent
            End Get
            Set(value As EGM)
                _EGM_Parent = value
            End Set
        End Property

        Public Overridable Property IEgm_Parent As NMPApp.PlaySafe.IEGM Implements IWGDWithMatching.IEgm_Parent
            Get
                Return _EGM_Parent
            End Get
            Set(value As NMPApp.PlaySafe.IEGM)
                ' CType throws InvalidCastException if value is an IEGM that is not an EGM;
                ' Nothing passes through and clears the parent.
                _EGM_Parent = CType(value, EGM)
            End Set
        End Property

        ''' <summary>
        ''' Backing fields are Protected and properties Overridable; NetDiff and TestsumCashable
        ''' mostly read the fields directly (NetDiff uses the Cash_In property, TestsumCashable the
        ''' Turnover property), so an overridden getter changes only those terms.
        ''' </summary>
        Protected _Cash_In As Long
        Public Overridable Property Cash_In As Long Implements IWatchGroupData.Cash_In
            Get
                Return _Cash_In
            End Get
            Set(value As Long)
                _Cash_In = value
            End Set
        End Property


        Protected _ElectronicFundsIn As Long
        Public Overridable Property ElectronicFundsIn As Long Implements IWatchGroupData.ElectronicFundsIn
            Get
                Return _ElectronicFundsIn
            End Get
            Set(value As Long)
                _ElectronicFundsIn = value
            End Set
        End Property

        Protected _TicketedFundsIn As Long

        Public Overridable Property TicketedFundsIn As Long Implements IWatchGroupData.TicketedFundsIn
            Get
                Return _TicketedFundsIn
            End Get
            Set(value As Long)
                _TicketedFundsIn = value
            End Set
        End Property


        Protected _Funds_Out As Long

        Public Overridable Property FundsOut As Long Implements IWatchGroupData.FundsOut
            Get
                Return _Funds_Out
            End Get
            Set(value As Long)
                _Funds_Out = value
            End Set
        End Property


        Protected _Turnover As Long
        Public Overridable Property Turnover As Long Implements IWatchGroupData.Turnover
            Get
                Return _Turnover
            End Get
            Set(value As Long)
                _Turnover = value
            End Set
        End Property


        Protected _GameAndSAPWon As Long
        Public Overridable Property GameAndSAPWon As Long Implements IWatchGroupData.GameAndSAPWon
            Get
                Return _GameAndSAPWon
            End Get
            Set(value As Long)
                _GameAndSAPWon = value
            End Set
        End Property


        Protected _WinsMeter As Long
        Public Overridable Property WinsMeter As Long Implements IWatchGroupData.WinsMeter
            Get
                Return _WinsMeter
            End Get
            Set(value As Long)
                _WinsMeter = value
            End Set
        End Property


        Protected _Cashable As Long
        Public Overridable Property Cashable As Long Implements NMPApp.IWGDExtra.Cashable
            Get
                Return _Cashable
            End Get
            Set(value As Long)
                _Cashable = value
            End Set
        End Property


        Protected _updateTime As Date
        Public Overridable Property UpdateTime As Date Implements NMPApp.IWGDExtra.UpdateTime
            Get
                Return _updateTime
            End Get
            Set(value As Date)
                _updateTime = value
            End Set
        End Property


        Protected _Message_ID As Long
        Public Overridable Property Message_ID As Long Implements NMPApp.IWGDExtra.Message_ID
            Get
                Return _Message_ID
            End Get
            Set(value As Long)
                _Message_ID = value
            End Set
        End Property

        Protected _Games_Played As Long
        Public Overridable Property GamesPlayed() As Long Implements IWatchGroupData.GamesPlayed
            Get
                Return _Games_Played
            End Get
            Set(value As Long)
                _Games_Played = value
            End Set
        End Property

        ''' <summary>
        ''' Table and key names used by SqlObject for this row; WatchGroupData_ID below reads and
        ''' writes PrimaryKey.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName() As String
            Get
                Return "WatchGroupDatas"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "WatchGroupData_ID"
            End Get
        End Property
        Public ReadOnly Property NetDiff As Long
            Get
                ' Money in plus game wins minus money played and paid out; e.g. Cash_In 100,
                ' TicketedFundsIn 50, GameAndSAPWon 30, Turnover 120, FundsOut 20 gives 180 - 140
                ' = 40. WinsMeter and Cashable are not used.
                Return Cash_In + _ElectronicFundsIn + _TicketedFundsIn + _GameAndSAPWon - (_Turnover + _Funds_Out)
            End Get
        End Property
        Public Overrides Function ToString() As String
            ' Display text is only the update time, formatted with AusPMDate.
            Return UpdateTime.AusPMDate
        End Function

        ''' <summary>
        ''' Recomputes Cashable from this row's meters plus the previous row's cashable, and adds
        ''' turnover minus wins to the caller's running loss. Example: Cash_In 100, Turnover 60,
        ''' GameAndSAPWon 20, WinsMeter 20, lascashable 10, others 0 gives Cashable 100 - 60 + 20 -
        ''' 20 + 10 = 50 and adds 40 to runningNetLoss.
        ''' </summary>
        Public Sub TestsumCashable(lascashable As Long, ByRef runningNetLoss As Long)
            _Cashable = _Cash_In + _ElectronicFundsIn + _TicketedFundsIn - _Funds_Out - _Turnover + _GameAndSAPWon - _WinsMeter + lascashable
            ' ByRef lets the caller pass the same variable to the next row's call, so NetLoss on
            ' each row holds the cumulative total up to that row.
            runningNetLoss += Turnover - _GameAndSAPWon
            NetLoss = runningNetLoss
            ' Reports the change on the Cashable column name through the inherited OnValueChanged;
            ' only Cashable is reported here.
            OnValueChanged(Prop.Cashable)
        End Sub

        ''' <summary>
        ''' Optional link keyed on TempSessionData_ID to a TempWGDataDirect; GetNewTempWGD also
        ''' fills this property itself.
        ''' </summary>
        <SQLLib.Attributes.Association(
        ThisKey:="TempSessionData_ID",
        storage:="_TempWGData_Parent",
        OtherKey:="TempSessionData_ID",
        CanBeNull:=True, IsForeignKey:=True)>
        Public Property TempWGData_Parent As TempWGDataDirect

        Public testwgpk As Integer

        Public ReadOnly Property GetStartLetters As String
            Get
                Return "WGD"
            End Get
        End Property

        Public ReadOnly Property ArchDataTimeProperty As String
            Get
                Return Prop.UpdateTime
            End Get
        End Property

        ''' <summary>
        ''' Reuses TempWGData_Parent when already set, so repeated calls overwrite and return the
        ''' same object and holders of an earlier result see the new values.
        ''' </summary>
        Public Overridable Function GetNewTempWGD(TempSession_ID As Long) As TempWGDataDirect
            If TempWGData_Parent Is Nothing Then
                Me.TempWGData_Parent = New TempWGDataDirect
            End If

            With TempWGData_Parent
                ' Without an EGM parent, EGM_ID keeps whatever value the object already held.
                If Me.IEgm_Parent IsNot Nothing Then
                    .EGM_ID = Me.IEgm_Parent.EGM_ID
                End If
                .Cash_In = _Cash_In
                .ElectronicFundsIn = _ElectronicFundsIn
                .TicketedFundsIn = _TicketedFundsIn
                .FundsOut = _Funds_Out
                .Turnover = _Turnover
                .GameAndSAPWon = _GameAndSAPWon
                .WinsMeter = _WinsMeter
                .Cashable = _Cashable
                .UpdateTime = UpdateTime
                .Message_ID = _Message_ID
                .GamesPlayed = _Games_Played
                ' Copies this row's PrimaryKey so the temp record points back to its source row.
                .WatchGroupData_ID = Me.PrimaryKey
                .Session_ID = Session_ID

            End With
            Return TempWGData_Parent
        End Function
        Public Sub SetTableName(tableName As String)

        End Sub
        ''' <summary>
        ''' Filled by TestsumCashable with the cumulative loss up to this row.
        ''' </summary>
        Public Property NetLoss As Long

        ''' <summary>
        ''' Links to neighbouring matched records through IWGDWithMatching; this class never sets
        ''' them, and both start as Nothing.
        ''' </summary>
        Public Property PeviousMatchedWgd As IWGDWithMatching Implements IWGDWithMatching.PeviousMatchedWgd
        ''' <summary>
        ''' Alias of PrimaryKey, so assigning it changes the row's key.
        ''' </summary>
        Public Property WatchGroupData_ID As Long Implements IWGDWithMatching.WatchGroupData_ID
            Get
                Return PrimaryKey
            End Get
            Set(value As Long)
                PrimaryKey = value
            End Set
        End Property
        Public Property NextMatchedWgd As IWGDWithMatching Implements IWGDWithMatching.NextMatchedWgd

        ''' <summary>
        ''' Private implementation of IWGDWithMatching.EGM_ID: reads the EGM parent's id, yields 0
        ''' when there is no parent, and discards assignments.
        ''' </summary>
        Private Property EGM_ID1 As Integer Implements IWGDWithMatching.EGM_ID
            Get
                If Me.IEgm_Parent IsNot Nothing Then
                    Return Me.IEgm_Parent.EGM_ID
                End If
            End Get
            Set(value As Integer)

            End Set
        End Property

        ''' <summary>
        ''' Column-name strings passed to query builders and OnValueChanged; some differ from
        ''' property names, e.g. Funds_Out for FundsOut and Games_Played for GamesPlayed.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.PropListBase

            Public EGM_ID As String = "EGM_ID"
            Public Cash_In As String = "Cash_In"
            Public ElectronicFundsIn As String = "ElectronicFundsIn"
            Public TicketedFundsIn As String = "TicketedFundsIn"
            Public Funds_Out As String = "Funds_Out"
            Public Turnover As String = "Turnover"
            Public GameAndSAPWon As String = "GameAndSAPWon"
            Public WinsMeter As String = "WinsMeter"
            Public Cashable As String = "Cashable"
            Public UpdateTime As String = "UpdateTime"
            Public Message_ID As String = "Message_ID"
            Public Games_Played As String = "Games_Played"
            Public ResetNo As String = "ResetNo"
            Public Session_ID As String = "Session_ID"
            Public MemberSession_ID As String = "MemberSession_ID"
            Public PreviousWGD_ID As String = "PreviousWGD_ID"
            Public LongSession_ID As String = "LongSession_ID"
            Public TicketsOut As String = "TicketsOut"
            Public MemberData_ID As String = "MemberData_ID"
            Public MatchedFundInWGD_ID As String = "MatchedFundInWGD_ID"
            Public MeterData_ID As String = "MeterData_ID"


        End Class
    End Class
End Namespace
