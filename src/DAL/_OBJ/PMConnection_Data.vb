' Keeps, for one site, the latest time each kind of connection or data event was seen, as one row
' of PMConnection_Datas. Update maps a DataEvent to the matching timestamp field. WarningString
' turns five of those timestamps into a multi-line text report, and the site properties read key,
' name and IP address through Site_Parent. The six timestamps start at 1/1/1900 and change only
' through Update or their setters, and nothing in this class saves them.
Imports System.Net
Imports NMPApp
Imports NMPApp.DataEvent
Imports SQLLib
Imports SQLLib.ConfigData
Imports SQLLib.ErrHandler
Imports SQLLib.GFMessages
Imports SQLLib.GFSQL

Namespace OBJ
Public Class PMConnection_Data
    Inherits SqlObject
    Private Shared _Prop As lProp
    ''' <summary>
    ''' 1/1/1900 marks a time that has not been recorded yet.
    ''' </summary>
    Protected _LastClientConnection As DateTime = #1/1/1900#
    Protected _LastMaxGamingConnection As DateTime = #1/1/1900#
    Protected _LastmaxGamingClientData As DateTime = #1/1/1900#
    Protected _LastDataReceivedatServer As DateTime = #1/1/1900#
    Protected _LastHeartBeatReceived As DateTime = #1/1/1900#
    Protected _LastExceptionMaxGaming As DateTime = #1/1/1900#

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "PMConnection_Datas"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "PMConnection_Data_ID"
        End Get
    End Property
    Public Property Site_Parent As Site
    Public Overridable Property LastClientConnection As DateTime
        Get
            Return _LastClientConnection
        End Get
        Set(value As DateTime)
            _LastClientConnection = value
        End Set
    End Property
    Public Overridable Property LastMaxGamingConnection As DateTime
        Get
            Return _LastMaxGamingConnection
        End Get
        Set(value As DateTime)
            _LastMaxGamingConnection = value
        End Set
    End Property
    Public Overridable Property LastmaxGamingClientData As DateTime
        Get
            Return _LastmaxGamingClientData
        End Get
        Set(value As DateTime)
            _LastmaxGamingClientData = value
        End Set
    End Property
    Public Overridable Property LastDataReceivedatServer As DateTime
        Get
            Return _LastDataReceivedatServer
        End Get
        Set(value As DateTime)
            _LastDataReceivedatServer = value
        End Set
    End Property
    Public Overridable Property LastHeartBeatReceived As DateTime
        Get
            Return _LastHeartBeatReceived
        End Get
        Set(value As DateTime)
            _LastHeartBeatReceived = value
        End Set
    End Property
    Public Overridable Property LastExceptionMaxGaming As DateTime
        Get
            Return _LastExceptionMaxGaming
        End Get
        Set(value As DateTime)
            _LastExceptionMaxGaming = value
        End Set
    End Property
    ''' <summary>
    ''' Writes the backing fields directly, so an override of a timestamp property's setter does not
    ''' run. A DataEvent value not listed here leaves every field unchanged.
    ''' </summary>
    Public Sub Update(devent As DataEvent, dt As DateTime)
        Select Case devent
            ' Example: Update(DataEvent.HeartBeatReceived, dt) changes only the heartbeat time.
            ' The last call wins even if its dt is older, since no values are compared.
            Case DataEvent.ClientConnection
                _LastClientConnection = dt
            Case DataEvent.DataReceivedAtServer
                _LastDataReceivedatServer = dt
            Case DataEvent.HeartBeatReceived
                _LastHeartBeatReceived = dt

            Case DataEvent.MaxGamingClientData
                _LastmaxGamingClientData = dt
            Case DataEvent.MaxGamingConnected
                _LastMaxGamingConnection = dt
            Case DataEvent.MaxGamingException
                _LastExceptionMaxGaming = dt
        End Select
    End Sub
    ''' <summary>
    ''' Five lines, each ending in CR LF, in a fixed order, with dates formatted by
    ''' CR.DateFMT.GetLongDate. LastClientConnection is not included. The first three lines read
    ''' through the overridable properties, and the last two read the fields directly.
    ''' </summary>
    Public ReadOnly Property WarningString() As String
        Get
            Dim s As String = ""

            s = "Last DataReceived : " & CR.DateFMT.GetLongDate(Me.LastDataReceivedatServer) & vbCrLf
            s &= "Last HeartBeat Received : " & CR.DateFMT.GetLongDate(Me.LastHeartBeatReceived) & vbCrLf
            s &= "Last MaxGaming ClientData : " & CR.DateFMT.GetLongDate(Me.LastmaxGamingClientData) & vbCrLf
            s &= "Last MaxGaming Connection : " & CR.DateFMT.GetLongDate(_LastMaxGamingConnection) & vbCrLf
            s &= "Last MaxGaming Exception  : " & CR.DateFMT.GetLongDate(_LastExceptionMaxGaming) & vbCrLf
            Return s
        End Get
    End Property
    ''' <summary>
    ''' With no Site_Parent, the getter reaches its end without a Return, so it yields the Integer
    ''' default 0.
    ''' </summary>
    Public ReadOnly Property Site_id As Integer
        Get
            If Site_Parent IsNot Nothing Then
                Return Site_Parent.PrimaryKey
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns "" when there is no Site_Parent, and IPAddress below does the same.
    ''' </summary>
    Public ReadOnly Property SiteName As String
        Get
            If Site_Parent IsNot Nothing Then
                Return Site_Parent.SiteName
            End If
            Return ""
        End Get
    End Property
    Public ReadOnly Property IPAddress As String
        Get
            If Site_Parent IsNot Nothing Then
                Return Site_Parent.IpAddress
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Names of the six timestamps and the site link, each matching its property name exactly.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public LastClientConnection As String = "LastClientConnection"
        Public LastMaxGamingConnection As String = "LastMaxGamingConnection"
        Public LastmaxGamingClientData As String = "LastmaxGamingClientData"
        Public LastDataReceivedatServer As String = "LastDataReceivedatServer"
        Public LastHeartBeatReceived As String = "LastHeartBeatReceived"
        Public LastExceptionMaxGaming As String = "LastExceptionMaxGaming"
        Public Site_Parent As String = "Site_Parent"
    End Class

End Class
End Namespace
