' Maps rows of a watch-group meter table onto typed properties through the base SqlDirectObject's
' GetValue and SetValue, keyed by the column-name strings held in the shared lProp list. When the
' object is flagged as an AA current-meter row, through SetTableName or SetIsAameter, non-key
' reads pass through GetNonPKValuefromDataRow. For a fixed set of property names it returns values
' computed from that table's own columns, and it falls back to the base lookup for the rest. Table
' and primary-key names default to WatchGroupDatas and WatchGroupData_ID unless overridden. The
' class also supplies archive metadata, in-memory links to matched neighbouring records, and a
' parent EGM reference.
Imports System.ComponentModel.DataAnnotations.Schema
Imports NMPApp
Imports NMPApp.PlaySafe
Imports SQLLib
Imports SQLLib.Archiving
Namespace OBJ
    Public Class WatchGroupDataDirect
        Inherits SqlDirectObject
        Implements IWGDExtra
        Implements IWGDWithMatching
        Implements IArchiveObject

        ''' <summary>
        ''' Switches non-key reads to the AA column mapping. SetIsAameter only turns it on, while
        ''' SetTableName overwrites it either way. Calling SetTableName with any other name after
        ''' SetIsAameter therefore clears the flag again.
        ''' </summary>
        Protected _isAAmetercurrent As Boolean
        Public Sub SetIsAameter()
            _isAAmetercurrent = True
        End Sub
        Public Overrides Sub SetTableName(tableName As String)
            MyBase._TableName = tableName
            ' Only this exact table name enables the AA mapping; every other name, including an
            ' empty one, disables it.
            If tableName = "AACurrentMeterData" Then
                _isAAmetercurrent = True
            Else
                _isAAmetercurrent = False
            End If
        End Sub

        ''' <summary>
        ''' sprop is the property key being read. When a caller omits it, the compiler supplies the
        ''' calling member's name. The AA mapping matches on this string, so it must equal one of
        ''' the Case labels in GetAAmeterValue to be intercepted.
        ''' </summary>
        Protected Overrides Function GetNonPKValuefromDataRow(Optional defaultval As Object = Nothing, <System.Runtime.CompilerServices.CallerMemberName> Optional sprop As String = "") As Object
            Dim isaaprop As Boolean
            Dim aapropval As Object = Nothing
            If _isAAmetercurrent Then
                aapropval = GetAAmeterValue(sprop, isaaprop)
            End If
            ' isaaprop starts False and is only set inside GetAAmeterValue, so when the flag is
            ' off the base row lookup always runs.
            If isaaprop Then
                Return aapropval
            End If
            Return MyBase.GetNonPKValuefromDataRow(defaultval, sprop)
        End Function


        ''' <summary>
        ''' Translates a property key into a value built from the AA table's columns. It sets
        ''' isaaprop True for each handled key and False otherwise, and returns Nothing in the
        ''' unhandled case so the caller knows to use the base lookup.
        ''' </summary>
        Private Function GetAAmeterValue(sprop As String, ByRef isaaprop As Boolean) As Object
            Select Case sprop
                Case "Cash_In"
                    isaaprop = True
                    ' Cash in is both debit columns less ticketed funds. For example,
                    ' Debit_Electronic 500, Debit_Non_Electronic 300 and TicketedFundsIn 200 give
                    ' 600.
                    Return dr("Debit_Electronic") + dr("Debit_Non_Electronic") - dr("TicketedFundsIn")
                Case "Games_Played"
                    isaaprop = True
                    Return dr("GamesPlayed")
                Case "Funds_Out"
                    isaaprop = True
                    ' Funds out sums three AA columns. For example, HandpayAndVoucher 100,
                    ' Credit_Cash 40 and Credit_Electronic 60 give 200.
                    Return dr("HandpayAndVoucher") + dr("Credit_Cash") + dr("Credit_Electronic")
                Case "ElectronicFundsIn"
                    isaaprop = True
                    Return dr("Debit_Electronic")
                Case "WinsMeter"
                    isaaprop = True
                    ' WinsMeter and Message_ID have no AA column and always read as 0 in this
                    ' mode.
                    Return 0
                Case "Message_ID"
                    isaaprop = True
                    Return 0
                Case "PreviousWGD_ID"
                    isaaprop = True
                    ' The matching links are read from differently named AA columns:
                    ' PreviousWGD_ID from MatchedMeterData_ID, and MatchedFundInWGD_ID from
                    ' MatchedFundsOut_ID.
                    Return dr("MatchedMeterData_ID")
                Case "MatchedFundInWGD_ID"
                    isaaprop = True
                    Return dr("MatchedFundsOut_ID")
                ' Keys such as EGM_ID, Turnover or UpdateTime are not remapped and are read
                ' directly from the row by the base class.
                Case Else
                    isaaprop = False
            End Select
            Return Nothing
        End Function
        ''' <summary>
        ''' Created on first access and then shared by every instance, so all objects of this class
        ''' use the same column-name strings.
        ''' </summary>
        Shared _Prop As lProp
        Public Shared ReadOnly Property Prop() As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp()
                End If
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' Each field's value is the column key passed to GetValue and SetValue. Changing a string
        ''' changes which column a property reads, and also whether the AA mapping recognises it.
        ''' </summary>
        Public Class lProp : Inherits PropListBase
            Public EGM_ID As String = "EGM_ID"
            Public Cash_In As String = "Cash_In"
            Public TicketedFundsIn As String = "TicketedFundsIn"
            Public Turnover As String = "Turnover"
            Public GameAndSAPWon As String = "GameAndSAPWon"
            Public Session_ID As String = "Session_ID"
            Public Cashable As String = "Cashable"
            Public UpdateTime As String = "UpdateTime"
            Public ResetNo As String = "ResetNo"
            Public LongSession_ID As String = "LongSession_ID"
            Public TicketsOut As String = "TicketsOut"
            Public Games_Played As String = "Games_Played"
            Public Funds_Out As String = "Funds_Out"
            Public ElectronicFundsIn As String = "ElectronicFundsIn"
            Public WinsMeter As String = "WinsMeter"
            Public Message_ID As String = "Message_ID"
            Public MemberSession_ID As String = "MemberSession_ID"
            Public PreviousWGD_ID As String = "PreviousWGD_ID"
            Public MatchedFundInWGD_ID As String = "MatchedFundInWGD_ID"

            Public MeterData_ID As String = "MeterData_ID"
        End Class
#Region "SQL Table - WatchGroupDatas"
        ''' <summary>
        ''' The first argument to GetValue is the default handed to the base lookup. Some properties
        ''' pass 0 and others Nothing, which converts to 0 for Long properties.
        ''' </summary>
        Public Property MeterData_ID() As Long
            Get
                Return GetValue(0, Prop.MeterData_ID)
            End Get
            Set(value As Long)
                SetValue(value, Prop.MeterData_ID)
            End Set
        End Property

        Public Overridable Property MatchedFundInWGD_ID() As Long
            Get
                Return GetValue(0, Prop.MatchedFundInWGD_ID)
            End Get
            Set(value As Long)
                SetValue(value, Prop.MatchedFundInWGD_ID)
            End Set
        End Property

        Public Property TicketsOut() As Long
            Get
                Return GetValue(0, Prop.TicketsOut)
            End Get
            Set(value As Long)
                SetValue(value, Prop.TicketsOut)
            End Set
        End Property
        Public Property LongSession_ID() As Long
            Get
                Return GetValue(0, Prop.LongSession_ID)
            End Get
            Set(value As Long)
                SetValue(value, Prop.LongSession_ID)
            End Set
        End Property
        ''' <summary>
        ''' Under the AA mapping this reads MatchedMeterData_ID rather than a PreviousWGD_ID column.
        ''' </summary>
        Public Overridable Property PreviousWGD_ID() As Long Implements IWGDWithMatching.PreviousWGD_ID

            Set(value As Long)
                SetValue(value, Prop.PreviousWGD_ID)
            End Set
            Get
                Return GetValue(0, Prop.PreviousWGD_ID)
            End Get

        End Property
        Public Property MemberSession_ID() As Long
            Get
                Return GetValue(0, Prop.MemberSession_ID)
            End Get
            Set(value As Long)
                SetValue(value, Prop.MemberSession_ID)
            End Set
        End Property
        Private _Session_ID As Long
        ''' <summary>
        ''' One column serves as both the IArchiveObject archive ID and the session ID.
        ''' ArchiveIDProperty reports the same Session_ID key.
        ''' </summary>
        Public Overridable Property Session_ID() As Long Implements IArchiveObject.ArchiveID, IWGDExtra.Session_ID
            Get
                Return GetValue(Nothing, Prop.Session_ID)
            End Get
            Set(value As Long)
                SetValue(value, Prop.Session_ID)
            End Set
        End Property
        Public Property ResetNo() As Long Implements IWGDExtra.ResetNo

            Get
                Return GetValue(Nothing, Prop.ResetNo)
            End Get
            Set(value As Long)
                SetValue(value, Prop.ResetNo)
            End Set
        End Property

        Public Overridable Property EGM_ID() As Integer Implements IWGDWithMatching.EGM_ID
            Get
                Return GetValue(Nothing, Prop.EGM_ID)
            End Get
            Set(value As Integer)
                SetValue(value, Prop.EGM_ID)
            End Set
        End Property
        Public Overridable Property Cash_In() As Long Implements IWatchGroupData.Cash_In
            Get
                Return GetValue(Nothing, Prop.Cash_In)
            End Get
            Set(value As Long)
                SetValue(value, Prop.Cash_In)
            End Set
        End Property
        Public Overridable Property ElectronicFundsIn() As Long Implements IWGDExtra.ElectronicFundsIn
            Get
                Return GetValue(Nothing, Prop.ElectronicFundsIn)
            End Get
            Set(value As Long)
                SetValue(value, Prop.ElectronicFundsIn)
            End Set
        End Property
        Public Overridable Property TicketedFundsIn() As Long Implements IWatchGroupData.TicketedFundsIn
            Get
                Return GetValue(Nothing, Prop.TicketedFundsIn)
            End Get
            Set(value As Long)
                SetValue(value, Prop.TicketedFundsIn)
            End Set
        End Property
        ''' <summary>
        ''' The property name differs from its key Funds_Out. The key, not the property name, is
        ''' what the AA mapping matches, so this getter still returns the computed sum.
        ''' </summary>
        Public Overridable Property FundsOut() As Long Implements IWatchGroupData.FundsOut
            Get
                Return GetValue(Nothing, Prop.Funds_Out)
            End Get
            Set(value As Long)
                SetValue(value, Prop.Funds_Out)
            End Set
        End Property
        Public Overridable Property Turnover() As Long Implements IWatchGroupData.Turnover
            Get
                Return GetValue(Nothing, Prop.Turnover)
            End Get
            Set(value As Long)
                SetValue(value, Prop.Turnover)
            End Set
        End Property
        Public Overridable Property GameAndSAPWon() As Long Implements IWatchGroupData.GameAndSAPWon
            Get
                Return GetValue(Nothing, Prop.GameAndSAPWon)
            End Get
            Set(value As Long)
                SetValue(value, Prop.GameAndSAPWon)
            End Set
        End Property
        Public Overridable Property WinsMeter() As Long Implements IWatchGroupData.WinsMeter
            Get
                Return GetValue(Nothing, Prop.WinsMeter)
            End Get
            Set(value As Long)
                SetValue(value, Prop.WinsMeter)
            End Set
        End Property
        Public Overridable Property Cashable() As Long Implements IWGDExtra.Cashable
            Get
                Return GetValue(Nothing, Prop.Cashable)
            End Get
            Set(value As Long)
                SetValue(value, Prop.Cashable)
            End Set
        End Property
        ''' <summary>
        ''' Doubles as the archive timestamp. Under the AA mapping it is not remapped, so the AA
        ''' table must have its own UpdateTime column.
        ''' </summary>
        Public Overridable Property UpdateTime() As Date Implements IArchiveObject.ArchDateTime, IWGDExtra.UpdateTime
            Get
                Return GetValue(Nothing, Prop.UpdateTime)
            End Get
            Set(value As Date)
                SetValue(value, Prop.UpdateTime)
            End Set
        End Property
        Public Overridable Property Message_ID() As Long Implements IWGDExtra.Message_ID

            Get
                Return GetValue(Nothing, Prop.Message_ID)
            End Get
            Set(value As Long)
                SetValue(value, Prop.Message_ID)
            End Set
        End Property

        ''' <summary>
        ''' Keyed as Games_Played. Under the AA mapping this reads the GamesPlayed column.
        ''' </summary>
        Public Overridable Property GamesPlayed() As Long Implements IWatchGroupData.GamesPlayed
            Get
                Return GetValue(Nothing, Prop.Games_Played)
            End Get
            Set(value As Long)
                SetValue(value, Prop.Games_Played)
            End Set
        End Property

#End Region
        ''' <summary>
        ''' An empty value means no override, so PrimaryKeyName falls back to WatchGroupData_ID.
        ''' </summary>
        Private _primaryKeyname As String = ""
        Public Sub SetPrimaryKeyName(fieldName As String)
            _primaryKeyname = fieldName
        End Sub
        ''' <summary>
        ''' An empty _TableName, for example before SetTableName is called, resolves to
        ''' WatchGroupDatas.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                If _TableName = "" Then
                    Return "WatchGroupDatas"
                End If
                Return _TableName
            End Get
        End Property
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                If _primaryKeyname = "" Then
                    Return "WatchGroupData_ID"
                End If
                Return _primaryKeyname
            End Get
        End Property

        ''' <summary>
        ''' Fixed prefix reported to the archiving library for this record type.
        ''' </summary>
        Public ReadOnly Property GetStartLetters As String Implements IArchiveObject.GetStartLetters
            Get
                Return "WGD"
            End Get
        End Property

        Public ReadOnly Property ArchDataTimeProperty As String Implements IArchiveObject.ArchDataTimeProperty
            Get
                Return Prop.UpdateTime
            End Get
        End Property

        Public ReadOnly Property ArchiveIDProperty As String Implements IArchiveObject.ArchiveIDProperty
            Get
                Return Prop.Session_ID
            End Get
        End Property

        ''' <summary>
        ''' Reads every value through the property getters, so AA rows show the computed Cash_In,
        ''' Funds_Out and GamesPlayed values rather than raw columns.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return "" &
                "Cash_In" & Cash_In &
                " ElectronicFundsIn " & ElectronicFundsIn &
                " TicketedFundsIn " & TicketedFundsIn &
                " Funds_Out" & FundsOut &
                " Turnover" & Turnover &
                " GameAndSAPWo" & GameAndSAPWon &
                " WinsMeter" & WinsMeter &
                " Cashable" & Cashable &
                " Games_Played" & GamesPlayed
        End Function

        ''' <summary>
        ''' NotMapped keeps these derived values from being treated as columns. Each Dec property
        ''' divides the stored meter by 100 with floating division, so 12345 becomes 123.45.
        ''' </summary>
        <NotMapped>
        Public Overridable ReadOnly Property Cash_InDec() As Double
            Get
                Return GetValue(0, Prop.Cash_In) / 100
            End Get
        End Property
        <NotMapped>
        Public Overridable ReadOnly Property ElectronicFundsInDec() As Double
            Get
                Return GetValue(0, Prop.ElectronicFundsIn) / 100
            End Get
        End Property
        <NotMapped>
        Public Overridable ReadOnly Property TicketedFundsInDec() As Double
            Get
                Return GetValue(0, Prop.TicketedFundsIn) / 100
            End Get
        End Property
        <NotMapped>
        Public Overridable ReadOnly Property Funds_OutDec() As Double
            Get
                Return GetValue(0, Prop.Funds_Out) / 100
            End Get
        End Property
        <NotMapped>
        Public Overridable ReadOnly Property TurnoverDec() As Double
            Get
                Return GetValue(0, Prop.Turnover) / 100
            End Get
        End Property
        <NotMapped>
        Public Overridable ReadOnly Property GameAndSAPWonDec() As Double
            Get
                Return GetValue(0, Prop.GameAndSAPWon) / 100
            End Get
        End Property
        <NotMapped>
        Public Overridable ReadOnly Property WinsMeterDec() As Double
            Get
                Return GetValue(0, Prop.WinsMeter) / 100
            End Get
        End Property
        <NotMapped>
        Public Overridable ReadOnly Property CashableDec() As Double
            Get
                Return GetValue(0, Prop.Cashable) / 100
            End Get
        End Property

        ''' <summary>
        ''' Held only in memory and never read from or written to the row. It stays Nothing until
        ''' something assigns it.
        ''' </summary>
        <NotMapped>
        Public Property PeviousMatchedWgd As IWGDWithMatching Implements IWGDWithMatching.PeviousMatchedWgd

        ''' <summary>
        ''' The getter reads the column literally named WatchGroupData_ID even when a different
        ''' primary-key name has been set. The setter goes through the base PrimaryKey property
        ''' rather than SetValue.
        ''' </summary>
        Public Property WatchGroupData_ID As Long Implements SQLLib.Archiving.IArchiveObject.ID, IWGDWithMatching.WatchGroupData_ID
            Get
                Return GetValue(0, "WatchGroupData_ID")
            End Get
            Set(value As Long)
                PrimaryKey = value
            End Set
        End Property

        ''' <summary>
        ''' In-memory link to the following matched record, the counterpart of PeviousMatchedWgd and
        ''' likewise unmapped.
        ''' </summary>
        <NotMapped>
        Public Property NextMatchedWgd As IWGDWithMatching Implements IWGDWithMatching.NextMatchedWgd
        ''' <summary>
        ''' Backing field shared by EGM_Parent and IEgm_Parent, so setting either one changes both.
        ''' </summary>
        Private _Egm_Parent As EGM
        Public Property EGM_Parent As EGM
            Get
                Return _Egm_Parent
            End Get
            Set(value As EGM)
                _Egm_Parent = value
            End Set
        End Property

        ''' <summary>
        ''' Interface view of the same parent. The setter casts with CType, so assigning an IEGM
        ''' that is not an EGM throws InvalidCastException, while Nothing is stored as Nothing.
        ''' </summary>
        Public Property IEgm_Parent As IEGM Implements IWGDWithMatching.IEgm_Parent
            Get
                Return _Egm_Parent
            End Get
            Set(value As IEGM)
                _Egm_Parent = CType(value, EGM)
            End Set
        End Property
    End Class
End Namespace
