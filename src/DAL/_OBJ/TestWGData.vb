' Holds one snapshot of watch-group meter counters as a row of TestWGDatas, keyed by
' TestWGData_ID, and converts it to and from WatchGroupData. The constructor that takes a
' WatchGroupData copies its counters and testwgpk into the backing fields and primary key. getwg
' builds a new WatchGroupData from those same fields, so a record can round-trip between the two
' types. Saving goes through the shared TestWGDataSv instance, either whole or one column at a
' time using the names held in lProp.
Imports NMPApp

Namespace OBJ
    Public Class TestWGData
        Inherits SQLLib.SqlObject

        Shared _Prop As lProp
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' All counters start at zero and UpdateTime at its default.
        ''' </summary>
        Public Sub New()

        End Sub
        ''' <summary>
        ''' Copies nine counters plus UpdateTime from wg, which must not be Nothing. The source's
        ''' FundsOut and GamesPlayed go into Funds_Out and Games_Played. AlertType, PSAlert_ID,
        ''' LongSession_ID and IsMultiMachine are not copied and keep their defaults.
        ''' </summary>
        Public Sub New(wg As WatchGroupData)
            _Cash_In = wg.Cash_In
            _ElectronicFundsIn = wg.ElectronicFundsIn
            _TicketedFundsIn = wg.TicketedFundsIn
            _Funds_Out = wg.FundsOut
            _Turnover = wg.Turnover
            _GameAndSAPWon = wg.GameAndSAPWon
            _WinsMeter = wg.WinsMeter
            _Cashable = wg.Cashable
            _UpdateTime = wg.UpdateTime
            _Games_Played = wg.GamesPlayed
            ' The source's testwgpk becomes this record's primary key, and getwg hands it back as
            ' testwgpk.
            PrimaryKey = wg.testwgpk
        End Sub

        ''' <summary>
        ''' AlertType, PSAlert_ID and LongSession_ID are auto-properties with no counterpart copied
        ''' from or to WatchGroupData, so neither conversion carries them.
        ''' </summary>
        Public Property AlertType As PlaySafe.AlertTypes

        Public Property PSAlert_ID As Integer
        Public Property LongSession_ID As Long

        ''' <summary>
        ''' The copying constructor writes these protected backing fields directly, and getwg reads
        ''' them directly, bypassing the overridable properties. An override of a property therefore
        ''' does not change what either conversion sees.
        ''' </summary>
        Protected _Cash_In As Long
        Public Overridable Property Cash_In As Long
            Get
                Return _Cash_In
            End Get
            Set(value As Long)
                _Cash_In = value
            End Set
        End Property

        Protected _ElectronicFundsIn As Long
        Public Overridable Property ElectronicFundsIn As Long
            Get
                Return _ElectronicFundsIn
            End Get
            Set(value As Long)
                _ElectronicFundsIn = value
            End Set
        End Property

        Protected _TicketedFundsIn As Long
        Public Overridable Property TicketedFundsIn As Long
            Get
                Return _TicketedFundsIn
            End Get
            Set(value As Long)
                _TicketedFundsIn = value
            End Set
        End Property

        Protected _Funds_Out As Long
        Public Overridable Property Funds_Out As Long
            Get
                Return _Funds_Out
            End Get
            Set(value As Long)
                _Funds_Out = value
            End Set
        End Property

        Protected _Turnover As Long

        Protected _GameAndSAPWon As Long

        Protected _WinsMeter As Long

        Protected _Cashable As Long
        Public Overridable Property Turnover As Long
            Get
                Return _Turnover
            End Get
            Set(value As Long)
                _Turnover = value
            End Set
        End Property

        Public Overridable Property GameAndSAPWon As Long
            Get
                Return _GameAndSAPWon
            End Get
            Set(value As Long)
                _GameAndSAPWon = value
            End Set
        End Property

        Public Overridable Property WinsMeter As Long
            Get
                Return _WinsMeter
            End Get
            Set(value As Long)
                _WinsMeter = value
            End Set
        End Property

        Public Overridable Property Cashable As Long
            Get
                Return _Cashable
            End Get
            Set(value As Long)
                _Cashable = value
            End Set
        End Property

        Protected _UpdateTime As DateTime
        Public Overridable Property UpdateTime As DateTime
            Get
                Return _UpdateTime
            End Get
            Set(value As DateTime)
                _UpdateTime = value
            End Set
        End Property

        Protected _Games_Played As Long
        Public Overridable Property Games_Played As Long
            Get
                Return _Games_Played
            End Get
            Set(value As Long)
                _Games_Played = value
            End Set
        End Property

        Protected _IsMultiMachine As Boolean 'if false report is for single machine
        Public Overridable Property IsMultiMachine As Boolean
            Get
                Return _IsMultiMachine
            End Get
            Set(value As Boolean)
                _IsMultiMachine = value
            End Set
        End Property

        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "TestWGDatas"
            End Get
        End Property
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "TestWGData_ID"
            End Get
        End Property

        Public Shared ReadOnly Property Serv As DAL.Serv.TestWGDataSv
            Get
                Return DAL.Serv.TestWGDataSv.Inst
            End Get
        End Property

        ''' <summary>
        ''' SaveMe writes the whole object; SaveProperty writes one column given as a name string,
        ''' such as a field of Prop.
        ''' </summary>
        Public Sub SaveMe()
            Serv.SaveObject(Me)
        End Sub
        Public Sub SaveProperty(sprop As String)
            Serv.SaveObjectOneProperty(Me, sprop)
        End Sub

        ''' <summary>
        ''' Builds a new WatchGroupData from the backing fields, mapping Funds_Out to FundsOut and
        ''' Games_Played to GamesPlayed, and returns the primary key as testwgpk.
        ''' </summary>
        Public Function getwg(dt As DateTime) As WatchGroupData
            Return New WatchGroupData With {
          .Cash_In = _Cash_In,
          .ElectronicFundsIn = _ElectronicFundsIn,
          .TicketedFundsIn = _TicketedFundsIn,
          .FundsOut = _Funds_Out,
          .Turnover = _Turnover,
          .GameAndSAPWon = _GameAndSAPWon,
          .WinsMeter = _WinsMeter,
          .Cashable = _Cashable,
          .UpdateTime = _UpdateTime,
          .GamesPlayed = _Games_Played,
          .testwgpk = PrimaryKey
        }
        End Function

        ''' <summary>
        ''' Displays the record by UpdateTime alone, formatted through DateExtensions.AusLongDate.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return DateExtensions.AusLongDate(UpdateTime)
        End Function
        ''' <summary>
        ''' Column-name strings for the persisted properties, suitable for SaveProperty. Each value
        ''' is spelled exactly as its property name.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.PropListBase


            Public Cash_In As String = "Cash_In"

            Public ElectronicFundsIn As String = "ElectronicFundsIn"

            Public TicketedFundsIn As String = "TicketedFundsIn"

            Public Funds_Out As String = "Funds_Out"

            Public Turnover As String = "Turnover"

            Public GameAndSAPWon As String = "GameAndSAPWon"

            Public WinsMeter As String = "WinsMeter"

            Public Cashable As String = "Cashable"

            Public UpdateTime As String = "UpdateTime"

            Public Games_Played As String = "Games_Played"

            Public IsMultiMachine As String = "IsMultiMachine"
            Public LongSession_ID As String = "LongSession_ID"
            Public PSAlert_ID As String = "PSAlert_ID"
            Public AlertType As String = "AlertType"

        End Class


    End Class

End Namespace
