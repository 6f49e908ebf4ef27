' Holds one persisted PlaySafe alert occurrence (table PSAlertDatas, key PSAlertData_ID). It
' stores machine meters as whole hundredths and exposes them as two-decimal values. Alert type,
' name, colour and notification come from PSAlert_Parent, with fixed defaults when no parent is
' set. SetMdEgmData copies machine and member details in and keeps the EGM object, which is the
' only source for SiteName, GMID and MachineId. The description properties and GetJsonObject
' format these values for display, and SaveMe writes the record through PSAlertDataSv.Inst.
Imports System.Drawing
Imports NMPApp
Imports NMPApp.PlaySafe
Imports NMPApp.NotifyMe
Imports PSApp
Imports SQLLib
Namespace OBJ
Public Class PSAlertData
    Inherits SQLLib.SqlObject
    Implements IPSAData, NMPApp.IAlertSourceType, IAlertWithDescription

    Dim _LastMeterData_ID As Long
    Public Property LastMeterData_ID As Long
        Get
            Return _LastMeterData_ID
        End Get
        Set(value As Long)
            _LastMeterData_ID = value
        End Set
    End Property
    ''' <summary>The long session (chain of sessions) the alert was raised in.</summary>
    Public Property LongSession_ID As Long
    ''' <summary>The first meter reading of the sessions the alert covers.</summary>
    Public Property FirstUpdateTime As DateTime = #1/1/1900#
    Property SessionPKs As String = "" Implements IPSAData.SessionPKs 'These are the Sessions at this Site & Member for this Alert if Multiple
    Property LastWatchGroupData_ID As Long Implements IPSAData.LastWatchGroupData_ID

    Dim _TotalTimatMachineSeconds As Long
    ''' <summary>
    ''' This is the only setter in the class that calls OnValueChanged; every other setter just
    ''' stores its value.
    ''' </summary>
    Property TotalTimatMachineSeconds As Long Implements IPSAData.TotalTimatMachineSeconds
        Get
            Return _TotalTimatMachineSeconds
        End Get
        Set(Value As Long)
            _TotalTimatMachineSeconds = Value
            OnValueChanged("TotalTimatMachineSeconds")
        End Set
    End Property
    Dim _TempMemberSessPKS As String = "" 'only for JSON Temp Storage
    Property TempMemberSessPKS As String Implements IPSAData.TempMemberSessPKS 'only for JSON Temp Storage
        Get
            Return _TempMemberSessPKS
        End Get
        Set(Value As String)
            _TempMemberSessPKS = Value
        End Set
    End Property
    Dim _Funds_Out As Long
    Dim _Turnover As Long
    Dim _GameAndSAPWon As Long
    Dim _WinsMeter As Long
    Dim _EGM_ID As Integer
    Public Property Funds_Out As Long
        Get
            ' Assigning to the property name sets the getter's return value, so this returns the
            ' backing field; the Turnover, GameAndSAPWon and WinsMeter getters work the same way.
            Funds_Out = _Funds_Out
        End Get
        Set(value As Long)
            _Funds_Out = value
        End Set
    End Property
    Public Property Turnover As Long
        Get
            Turnover = _Turnover
        End Get
        Set(value As Long)
            _Turnover = value
        End Set
    End Property
    Public Property GameAndSAPWon As Long
        Get
            GameAndSAPWon = _GameAndSAPWon
        End Get
        Set(value As Long)
            _GameAndSAPWon = value
        End Set
    End Property

    ''' <summary>
    ''' The long is divided by 100 and rounded to two places, e.g. Funds_In 12345 gives 123.45; the
    ''' Dec properties below follow the same rule.
    ''' </summary>
    Public ReadOnly Property Funds_InDec As Double
        Get
            Return Math.Round(Funds_In / 100, 2)
        End Get
    End Property

    Public ReadOnly Property TurnoverDec As Double
        Get
            Return Math.Round(Turnover / 100, 2)
        End Get
    End Property

    ''' <summary>
    ''' Of the Dec values, only this one is exposed through IPSAData.
    ''' </summary>
    Public ReadOnly Property FundoutDec As Double Implements IPSAData.FundoutDec
        Get
            Return Math.Round(Funds_Out / 100, 2)
        End Get
    End Property
    Public ReadOnly Property GameAndSAPWonDec As Double
        Get
            Return Math.Round(GameAndSAPWon / 100, 2)
        End Get
    End Property

    Public ReadOnly Property WinsMeterDec As Double
        Get
            Return Math.Round(WinsMeter / 100, 2)
        End Get
    End Property
    Public Property WinsMeter As Long
        Get
            WinsMeter = _WinsMeter
        End Get
        Set(value As Long)
            _WinsMeter = value
        End Set
    End Property
    Public Property EGM_ID As Integer
        Get
            Return _EGM_ID
        End Get
        Set(value As Integer)
            _EGM_ID = value
        End Set
    End Property
    ''' <summary>
    ''' Only some fields are copied: EndTimeAtMachine, TotalTimatMachineSeconds and
    ''' Loss_PercentageAtAlert keep their defaults, and the time at machine is sent as the formatted
    ''' HH:mm:ss text.
    ''' </summary>
    Public Function GetJsonObject() As Object Implements IPSAData.GetJsonObject
        Dim jsonData As New JsonPSAdata
        jsonData.AlertType = Me.Alertype
        jsonData.AlertName = Me.AlertName
        jsonData.UpdateTime = Me.UpdateTime
        jsonData.MemberId = Me.MemberId
        jsonData.MemberName = Me.MemberName
        jsonData.SiteName = Me.SiteName
        jsonData.StartTimeAtMachine = Me.StartTimeAtMachine
        jsonData.TimeAtMachinAtAlert = Me.TimeAtMachineDesc
        jsonData.FundsInAtAlert = CDec(Me.Funds_InDec)
        ' This reads the backing field rather than the Overridable GamesPlayed, and the Long is
        ' turned into text because the JSON field is a String.
        jsonData.GamesPlayedAtAlert = Me._GamesPlayed

        Return jsonData
    End Function

    Private Shared _Prop As lProp

    ''' <summary>
    ''' One lProp instance is created on first use and shared by all callers.
    ''' </summary>
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' The date fields start at 1/1/1900 rather than DateTime.MinValue. These protected fields sit
    ''' behind Overridable properties, so subclasses can change how the values are read.
    ''' </summary>
    Protected _UpdateTime As DateTime = #1/1/1900#
    Protected _Site_ID As Integer
    Protected _MemberId As String
    Protected _MemberName As String
    Protected _StartTimeAtMachine As DateTime = #1/1/1900#
    Protected _EndTimeAtMachine As DateTime = #1/1/1900#
    Protected _Loss_Percentage As Double
    Protected _GamesPlayed As Long

    Public Overridable Property UpdateTime As DateTime Implements IPSAData.UpdateTime
        Get
            Return _UpdateTime
        End Get
        Set(value As DateTime)
            _UpdateTime = value
        End Set
    End Property
    Public Overridable Property Site_ID As Integer Implements IPSAData.Site_ID, NMPApp.IAlertSourceType.Site_ID
        Get
            Return _Site_ID
        End Get
        Set(value As Integer)
            _Site_ID = value
        End Set
    End Property
    Public Overridable Property MemberId As String Implements IPSAData.MemberId
        Get
            Return _MemberId
        End Get
        Set(value As String)
            _MemberId = value
        End Set
    End Property
    Public Overridable Property MemberName As String Implements IPSAData.MemberName
        Get
            Return _MemberName
        End Get
        Set(value As String)
            _MemberName = value
        End Set
    End Property

    Public Overridable Property StartTimeAtMachine As DateTime Implements IPSAData.StartTimeAtMachine
        Get
            Return _StartTimeAtMachine
        End Get
        Set(value As DateTime)
            _StartTimeAtMachine = value
        End Set
    End Property
    Public Overridable Property EndTimeAtMachine As DateTime Implements IPSAData.EndTimeAtMachine
        Get
            Return _EndTimeAtMachine
        End Get
        Set(value As DateTime)
            _EndTimeAtMachine = value
        End Set
    End Property
    'Total Funds in For the Play Session at the Second Last  Machine
    Public Overridable Property Funds_In As Long
    Public Overridable Property Loss_Percentage As Double Implements IPSAData.Loss_Percentage
        Get
            Return _Loss_Percentage
        End Get
        Set(value As Double)
            _Loss_Percentage = value
        End Set
    End Property
    Public Overridable Property GamesPlayed As Long Implements IPSAData.GamesPlayed
        Get
            Return _GamesPlayed
        End Get
        Set(value As Long)
            _GamesPlayed = value
        End Set
    End Property

    ''' <summary>
    ''' All three machine properties read the cached EGM with a null-conditional, so they return
    ''' Nothing until SetMdEgmData gets a non-null EGM. They have no lProp entry, so they are not
    ''' part of the stored columns.
    ''' </summary>
    Public ReadOnly Property SiteName As String Implements IPSAData.SiteName
        Get
            Return _egm?.SiteName
        End Get
    End Property
    Public ReadOnly Property GMID As String
        Get
            Return _egm?.GMID
        End Get
    End Property

    Public ReadOnly Property MachineId As String
        Get
            Return _egm?.MachineId
        End Get
    End Property
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "PSAlertDatas"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "PSAlertData_ID"
        End Get
    End Property
    Public ReadOnly Property Serv() As PSDAL.Serv.PSAlertDataSv
        Get
            Return PSDAL.Serv.PSAlertDataSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Saving goes through the shared PSAlertDataSv instance returned by Serv.
    ''' </summary>
    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub
    ''' <summary>
    ''' This is set only by SetMdEgmData and is not persisted.
    ''' </summary>
    Dim _egm As PlaySafe.IEGM

    ''' <summary>
    ''' Each half is optional: a null EGM leaves EGM_ID, Site_ID and the cached EGM unchanged, and
    ''' null member data leaves the member fields unchanged. The start time comes from CardTime.
    ''' </summary>
    Public Sub SetMdEgmData(egm As PlaySafe.IEGM, md As IMemberData)
        If egm IsNot Nothing Then
            Me.EGM_ID = egm.EGM_ID
            Me.Site_ID = egm.Site_ID
            _egm = egm
        End If
        If md IsNot Nothing Then
            Me.MemberId = md.MemberId
            Me.MemberName = md.MemberName
            Me.StartTimeAtMachine = md.CardTime
        End If

    End Sub
    ''' <summary>
    ''' This overload is the same except that the start time comes from the session's CardTimeStart.
    ''' </summary>
    Public Sub SetMdEgmData(egm As PlaySafe.IEGM, md As MemSess.IMemberSessionEx)
        If egm IsNot Nothing Then
            Me.EGM_ID = egm.EGM_ID
            Me.Site_ID = egm.Site_ID
            _egm = egm
        End If
        If md IsNot Nothing Then
            Me.MemberId = md.MemberId
            Me.MemberName = md.MemberName
            Me.StartTimeAtMachine = md.CardTimeStart
        End If
    End Sub

    Public Property lstSess As IList
    ReadOnly Property AlertypeString As String Implements IPSAData.AlertypeString
        Get
            If PSAlert_Parent IsNot Nothing Then
                Return PSAlert_Parent.AlertypeString
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' With no parent, Nothing becomes the enum's default (zero) value, not an empty result.
    ''' </summary>
    Public ReadOnly Property Alertype As AlertTypes Implements IPSAData.Alertype
        Get
            If PSAlert_Parent IsNot Nothing Then
                Return PSAlert_Parent.AlertType
            Else
                Return Nothing
            End If
        End Get
    End Property
    ReadOnly Property AlertName As String Implements IPSAData.AlertName, NMPApp.IAlertSourceType.AlertName
        Get
            If PSAlert_Parent IsNot Nothing Then
                Return PSAlert_Parent.AlertName
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' The seconds are added to today's midnight and only the clock part is printed, e.g. 3725
    ''' gives 01:02:05. A total of 24 hours or more wraps, e.g. 90000 gives 01:00:00. If AddSeconds
    ''' throws, the zero-time text is returned.
    ''' </summary>
    Public ReadOnly Property TimeAtMachineDesc As String Implements IPSAData.TimeAtMachineDesc
        Get
            Try
                Dim dtTime As DateTime = Now.Date
                dtTime = dtTime.AddSeconds(CDbl(Me.TotalTimatMachineSeconds))
                Return Format(dtTime, "HH:mm:ss")
            Catch ex As Exception
                Return Format("00:00:00", "")
            End Try
        End Get
    End Property
    ''' <summary>
    ''' CLng rounds half to even. For example, a start of 10:00:00 and an end of 10:02:30 give 2.5
    ''' minutes, which returns 2. A zero or negative span returns 0, which covers an end time still
    ''' at 1900 while the start is later.
    ''' </summary>
    Public ReadOnly Property MinutesAtAllMachines As Long
        Get
            'End time at Second Last Machine
            Dim tsTime As TimeSpan = Me.EndTimeAtMachine - Me.StartTimeAtMachine
            Dim MinutesAtSecondLast As Long
            If tsTime.TotalMinutes > 0 Then
                MinutesAtSecondLast = CLng(tsTime.TotalMinutes)
            Else
                MinutesAtSecondLast = 0
            End If
            Return MinutesAtSecondLast
        End Get
    End Property

    ''' <summary>
    ''' With no parent alert the colour falls back to black.
    ''' </summary>
    Public ReadOnly Property Colour As Color Implements IPSAData.Colour
        Get
            If PSAlert_Parent IsNot Nothing Then
                Return PSAlert_Parent.Colour
            Else
                Return Color.Black
            End If
        End Get
    End Property

    ''' <summary>
    ''' The text starts with AlertName, which is empty when there is no parent. A MemberId of
    ''' Nothing compares equal to "" in VB, so the member part is skipped in that case too. The
    ''' first Select adds one metric for the alert type, and the second adds loss percentage and
    ''' games played. For example, High_SAP_Won gets the time at machine plus both of those.
    ''' </summary>
    Public ReadOnly Property FulDescription As String Implements IPSAData.FulDescription
        Get
            Dim Desc As String = AlertName

            If MemberId <> "" Then
                Desc &= " MemberId :" & MemberId & " " & MemberName
            End If


            If PSAlert_Parent IsNot Nothing Then

                Select Case PSAlert_Parent.AlertType 'We Need to use a Function for Alert Type as This is Over Written by the Player Alert Data
                    Case PlaySafe.AlertTypes.Funds_In, PlaySafe.AlertTypes.Game_And_SAP_Won
                        ' The "#,0.00" format groups thousands and always shows two decimals, e.g.
                        ' 1234.5 shows as 1,234.50.
                        Desc &= " Funds In :" & Format(Funds_InDec, "#,0.00")
                    Case PlaySafe.AlertTypes.High_Game_Wins, PlaySafe.AlertTypes.High_SAP_Won
                        Desc &= " Time at Machine at Alert :" & TimeAtMachineDesc
                    Case PlaySafe.AlertTypes.TimeAtSingleSite, PlaySafe.AlertTypes.TimeAtMultiSites
                        Desc &= " Time at Machines at Alert :" & TimeAtMachineDesc
                End Select

                Select Case PSAlert_Parent.AlertType
                    Case PlaySafe.AlertTypes.High_SAP_Won, PlaySafe.AlertTypes.TimeAtSingleSite
                        ' P2 multiplies by 100, so a stored 0.125 shows as 12.50 percent, with the
                        ' symbol placed by the current culture; Loss_Percentage is therefore a
                        ' fraction.
                        Desc &= " Funds In to Loss Percentage :" & Format(Loss_Percentage, "P2")
                        Desc &= " Games Played :" & GamesPlayed
                End Select
            End If

            Return Desc
        End Get
    End Property

    ''' <summary>
    ''' This follows the same rules as FulDescription, but it leaves out AlertName and uses slightly
    ''' different labels. It returns "" when there is no member and no parent, and otherwise starts
    ''' with a space.
    ''' </summary>
    Public ReadOnly Property PartDescription As String Implements IPSAData.PartDescription
        Get
            Dim Desc As String = ""

            If MemberId <> "" Then
                Desc &= " MemberId :" & MemberId & " " & MemberName
            End If

            If PSAlert_Parent IsNot Nothing Then
                Select Case PSAlert_Parent.AlertType
                    Case PlaySafe.AlertTypes.Funds_In, PlaySafe.AlertTypes.Game_And_SAP_Won
                        Desc &= " Funds In :" & Format(Funds_InDec, "#,0.00")
                    Case PlaySafe.AlertTypes.High_Game_Wins, PlaySafe.AlertTypes.High_SAP_Won
                        Desc &= " Time at Machine :" & TimeAtMachineDesc
                    Case PlaySafe.AlertTypes.TimeAtSingleSite, PlaySafe.AlertTypes.TimeAtMultiSites
                        Desc &= " Total Time at Machines :" & TimeAtMachineDesc
                End Select
                ' These alert types must match the ones tested in Loss_PercentageDesc and
                ' HasLosssPercentage, so all the loss displays agree.
                Select Case PSAlert_Parent.AlertType
                    Case PlaySafe.AlertTypes.High_SAP_Won, PlaySafe.AlertTypes.TimeAtSingleSite
                        Desc &= " Funds In to Loss Percentage :" & Format(Loss_Percentage, "P2")
                        Desc &= " Games Played :" & GamesPlayed
                End Select
            End If

            Return Desc
        End Get
    End Property
    Public ReadOnly Property ColourValue As Integer Implements IPSAData.ColourValue
        Get
            If PSAlert_Parent IsNot Nothing Then
                Return PSAlert_Parent.ColourValue
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Unlike the descriptions, there is no thousands separator here, e.g. 1234.5 gives 1234.50.
    ''' </summary>
    Public ReadOnly Property FundInDesc As String Implements IPSAData.FundInDesc
        Get
            Return Format(Funds_InDec, "0.00")
        End Get
    End Property

    ''' <summary>
    ''' This returns text only for High_SAP_Won and TimeAtSingleSite parents; every other case
    ''' returns "".
    ''' </summary>
    Public ReadOnly Property Loss_PercentageDesc As String Implements IPSAData.Loss_PercentageDesc
        Get
            If PSAlert_Parent IsNot Nothing AndAlso (PSAlert_Parent.AlertType = PlaySafe.AlertTypes.High_SAP_Won Or PSAlert_Parent.AlertType = PlaySafe.AlertTypes.TimeAtSingleSite) Then
                Return Format(Loss_Percentage, "P2")
            Else
                Return ""
            End If
        End Get
    End Property
    ''' <summary>
    ''' This reads the backing field, so a subclass override of GamesPlayed is not shown here.
    ''' </summary>
    Public ReadOnly Property GamesPlayedDesc As String Implements IPSAData.GamesPlayedDesc
        Get
            Return _GamesPlayed.ToString
        End Get
    End Property
    ''' <summary>
    ''' The result is true exactly when Loss_PercentageDesc returns a non-empty value.
    ''' </summary>
    Public ReadOnly Property HasLosssPercentage As Boolean Implements IPSAData.HasLosssPercentage
        Get
            If PSAlert_Parent IsNot Nothing AndAlso (PSAlert_Parent.AlertType = PlaySafe.AlertTypes.High_SAP_Won Or PSAlert_Parent.AlertType = PlaySafe.AlertTypes.TimeAtSingleSite) Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
    ''' <summary>
    ''' The parent's key is converted to Integer, and 0 means no parent is set.
    ''' </summary>
    Public ReadOnly Property PSAlertPk As Integer Implements IPSAData.PSAlertPk
        Get
            If PSAlert_Parent IsNot Nothing Then
                Return CInt(PSAlert_Parent.PrimaryKey)
            Else
                Return 0
            End If
        End Get
    End Property
    ''' <summary>
    ''' This returns this record's own primary key, not the parent alert's key.
    ''' </summary>
    Public ReadOnly Property PlayerAlertMessage_ID As Long Implements IPSAData.PlayerAlertMessage_ID
        Get
            Return Me.PrimaryKey
        End Get
    End Property

    ''' <summary>
    ''' One value serves three interfaces, and 0 stands for no parent alert.
    ''' </summary>
    Public ReadOnly Property Notification_ID As Integer Implements IPSAData.Notification_ID, IAlertWithDescription.Notification_ID, NMPApp.IAlertSourceType.NotificationID
        Get
            If PSAlert_Parent IsNot Nothing Then
                Return PSAlert_Parent.Notification_ID
            Else
                Return 0
            End If
        End Get
    End Property

    Dim _PSAlert_Parent As PSAlert
    Public Overridable Property PSAlert_Parent As PSAlert
        Get
            Return _PSAlert_Parent
        End Get
        Set(value As PSAlert)
            _PSAlert_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the value in the PSAlert-typed property, so it must be a PSAlert or
    ''' Nothing for that conversion to succeed.
    ''' </summary>
    Public Property PlayerAlert_parent As IPlayerAlert Implements IPSAData.PlayerAlert_parent
        Get
            Return PSAlert_Parent
        End Get
        Set(value As IPlayerAlert)
            PSAlert_Parent = value
        End Set
    End Property

    Public ReadOnly Property SourceName As String Implements NMPApp.IAlertSourceType.SourceName
        Get
            Return "PlayTrax Alert"
        End Get
    End Property

    Public ReadOnly Property AlertDescription As String Implements IAlertWithDescription.AlertDescription
        Get
            Return Me.AlertName
        End Get
    End Property


    ''' <summary>
    ''' These are the names of the stored properties, used with the query builder as the services do
    ''' with their own Prop lists. Derived values such as SiteName or the Dec figures have no entry.
    ''' </summary>
    Public Class lProp : Inherits PropListBase
        Public PSAlert_Parent As String = "PSAlert_Parent"
        Public UpdateTime As String = "UpdateTime"
        Public Site_ID As String = "Site_ID"
        Public MemberId As String = "MemberId"
        Public MemberName As String = "MemberName"
        Public StartTimeAtMachine As String = "StartTimeAtMachine"
        Public EndTimeAtMachine As String = "EndTimeAtMachine"
        Public Funds_In As String = "Funds_In"
        Public Loss_Percentage As String = "Loss_Percentage"
        Public GamesPlayed As String = "GamesPlayed"
        Public EGM_ID As String = "EGM_ID"
        Public Turnover As String = "Turnover"
        Public GameAndSAPWon As String = "GameAndSAPWon"
        Public WinsMeter As String = "WinsMeter"
        Public Funds_Out As String = "Funds_Out"
        Public TempMemberSessPKS As String = "TempMemberSessPKS"
        Public TotalTimatMachineSeconds As String = "TotalTimatMachineSeconds"
        Public LastWatchGroupData_ID As String = "LastWatchGroupData_ID"
        Public SessionPKs As String = "SessionPKs"
        Public LastMeterData_ID As String = "LastMeterData_ID"
        Public LongSession_ID As String = "LongSession_ID"
        Public FirstUpdateTime As String = "FirstUpdateTime"

    End Class
End Class
End Namespace
''' <summary>
''' This is a plain carrier filled by GetJsonObject. It is declared outside the OBJ namespace, at
''' the project's root namespace.
''' </summary>
Public Class JsonPSAdata
    Public Property SiteName As String
    Public Property AlertType As PlaySafe.AlertTypes
    Public Property AlertName As String
    Public Property UpdateTime As DateTime
    Public Property MemberId As String
    Public Property MemberName As String
    Public Property StartTimeAtMachine As DateTime
    Public Property EndTimeAtMachine As DateTime
    Public Property TotalTimatMachineSeconds As Long
    Public Property Loss_PercentageAtAlert As Double
    Public Property FundsInAtAlert As Decimal
    Public Property TimeAtMachinAtAlert As String
    Public Property GamesPlayedAtAlert As String
End Class
