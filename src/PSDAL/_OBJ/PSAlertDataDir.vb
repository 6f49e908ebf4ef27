' Represents one stored alert occurrence: member, machine, site and meter values read at the
' moment an alert fired. Stored values go through the base class's GetValue/SetValue by column
' name against table "PSAlertDatas", keyed by "PSAlertData_ID". Display and JSON members build
' text from those values, dividing meter counts by 100 for decimal amounts. Alert name, type,
' colour and notification come from PSAlert_Parent, and site name from Site_Parent; these fall
' back to empty, zero or black when unset. SetMdEgmData fills the identifying columns, and SaveMe
' passes the object to the shared PSAlertDataDirSv instance.
Imports SQLLib.SqlClientS
Imports NMPApp.PlaySafe
Imports SQLLib.Tools
Imports NMPApp
Imports System.Drawing
Imports PSApp

Namespace OBJ

    Public Class PSAlertDataDir
        Inherits SQLLib.SqlDirectObject

        Implements IPSAData

        ''' <summary>
        ''' Backing field for Prop, built on first read and then shared by every instance of the
        ''' class.
        ''' </summary>
        Private Shared _Prop As lProp

        ''' <summary>
        ''' Gives callers the column-name strings held in lProp, so they need not write the literals
        ''' themselves.
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property

        Public Property SessionPKs As String Implements IPSAData.SessionPKs
            Get
                Return CStr(Me.GetValue(Nothing, "SessionPKs"))
            End Get
            Set(value As String)
                Me.SetValue(value, "SessionPKs")
            End Set
        End Property

        Public Property LastWatchGroupData_ID As Long Implements IPSAData.LastWatchGroupData_ID
            Get
                Return CLng(Me.GetValue(Nothing, "LastWatchGroupData_ID"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "LastWatchGroupData_ID")
            End Set
        End Property

        Public Property TotalTimatMachineSeconds As Long Implements IPSAData.TotalTimatMachineSeconds
            Get
                Return CLng(Me.GetValue(Nothing, "TotalTimatMachineSeconds"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "TotalTimatMachineSeconds")
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other getters, this one passes an empty string rather than Nothing as
        ''' GetValue's first argument.
        ''' </summary>
        Public Property TempMemberSessPKS As String Implements IPSAData.TempMemberSessPKS
            Get
                Return CStr(Me.GetValue("", "TempMemberSessPKS"))
            End Get
            Set(value As String)
                Me.SetValue(value, "TempMemberSessPKS")
            End Set
        End Property

        Public Property Funds_Out As Long
            Get
                Return CLng(Me.GetValue(Nothing, "Funds_Out"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "Funds_Out")
            End Set
        End Property

        Public Property Turnover As Long
            Get
                Return CLng(Me.GetValue(Nothing, "Turnover"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "Turnover")
            End Set
        End Property

        Public Property GameAndSAPWon As Long
            Get
                Return CLng(Me.GetValue(Nothing, "GameAndSAPWon"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "GameAndSAPWon")
            End Set
        End Property

        Public Property WinsMeter As Long
            Get
                Return CLng(Me.GetValue(Nothing, "WinsMeter"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "WinsMeter")
            End Set
        End Property

        Public Property EGM_ID As Integer
            Get
                Return CInt(Me.GetValue(Nothing, "EGM_ID"))
            End Get
            Set(value As Integer)
                Me.SetValue(value, "EGM_ID")
            End Set
        End Property

        Public Overridable Property PSAlert_ID As Integer
            Get
                Return CInt(Me.GetValue(Nothing, "PSAlert_ID"))
            End Get
            Set(value As Integer)
                Me.SetValue(value, "PSAlert_ID")
            End Set
        End Property

        Public Overridable Property UpdateTime As DateTime Implements IPSAData.UpdateTime
            Get
                Return CDate(Me.GetValue(Nothing, "UpdateTime"))
            End Get
            Set(value As DateTime)
                Me.SetValue(value, "UpdateTime")
            End Set
        End Property

        Public Overridable Property Site_ID As Integer Implements IPSAData.Site_ID
            Get
                Return CInt(Me.GetValue(Nothing, "Site_ID"))
            End Get
            Set(value As Integer)
                Me.SetValue(value, "Site_ID")
            End Set
        End Property

        Public Overridable Property MemberId As String Implements IPSAData.MemberId
            Get
                Return CStr(Me.GetValue(Nothing, "MemberId"))
            End Get
            Set(value As String)
                Me.SetValue(value, "MemberId")
            End Set
        End Property

        Public Overridable Property MemberName As String Implements IPSAData.MemberName
            Get
                Return CStr(Me.GetValue(Nothing, "MemberName"))
            End Get
            Set(value As String)
                Me.SetValue(value, "MemberName")
            End Set
        End Property

        Public Overridable Property StartTimeAtMachine As DateTime Implements IPSAData.StartTimeAtMachine
            Get
                Return CDate(Me.GetValue(Nothing, "StartTimeAtMachine"))
            End Get
            Set(value As DateTime)
                Me.SetValue(value, "StartTimeAtMachine")
            End Set
        End Property

        Public Overridable Property EndTimeAtMachine As DateTime Implements IPSAData.EndTimeAtMachine
            Get
                Return CDate(Me.GetValue(Nothing, "EndTimeAtMachine"))
            End Get
            Set(value As DateTime)
                Me.SetValue(value, "EndTimeAtMachine")
            End Set
        End Property

        Public Overridable Property Funds_In As Long
            Get
                Return CLng(Me.GetValue(Nothing, "Funds_In"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "Funds_In")
            End Set
        End Property

        Public Overridable Property Loss_Percentage As Double Implements IPSAData.Loss_Percentage
            Get
                Return CDbl(Me.GetValue(Nothing, "Loss_Percentage"))
            End Get
            Set(value As Double)
                Me.SetValue(value, "Loss_Percentage")
            End Set
        End Property

        Public Overridable Property GamesPlayed As Long Implements IPSAData.GamesPlayed
            Get
                Return CLng(Me.GetValue(Nothing, "GamesPlayed"))
            End Get
            Set(value As Long)
                Me.SetValue(value, "GamesPlayed")
            End Set
        End Property

        Public Overridable ReadOnly Property SiteName As String Implements IPSAData.SiteName
            Get
                Return Site_Parent?.SiteName
            End Get
        End Property

        ''' <summary>
        ''' Derived from the stored seconds total, so it is never written directly; 90 seconds gives
        ''' 1.5.
        ''' </summary>
        Public ReadOnly Property MinutesMachine As Single
            Get

                Return CSng(TotalTimatMachineSeconds / 60)

            End Get
        End Property

        ''' <summary>
        ''' Unrounded division, so 12345 gives 123.45 and 5 gives 0.05.
        ''' </summary>
        Public ReadOnly Property Funds_InDec As Double
            Get

                Return Funds_In / 100

            End Get

        End Property


        Public ReadOnly Property TurnoverDec As Double
            Get

                Return Turnover / 100

            End Get

        End Property

        ''' <summary>
        ''' Only this amount is rounded to two places before returning; 12345 gives 123.45.
        ''' </summary>
        Public ReadOnly Property FundoutDec As Double Implements IPSAData.FundoutDec
            Get

                Return Math.Round(Funds_Out / 100, 2)

            End Get

        End Property

        Public ReadOnly Property GameAndSAPWonDec As Double
            Get

                Return GameAndSAPWon / 100

            End Get

        End Property


        Public ReadOnly Property WinsMeterDec As Double
            Get

                Return WinsMeter / 100

            End Get

        End Property

        ''' <summary>
        ''' Builds the text by adding the seconds to today's midnight and formatting the time of
        ''' day. Totals of a day or more therefore wrap: 90061 seconds (86400 + 3661) shows as
        ''' 01:01:01.
        ''' </summary>
        Public ReadOnly Property TimeAtMachineDesc As String Implements IPSAData.TimeAtMachineDesc
            Get

                Try
                    Dim d = Now.Date
                    d = d.AddSeconds(TotalTimatMachineSeconds)

                    Return Format(d, "HH:mm:ss")
                Catch ex As Exception

                    Return Format("00:00:00")
                End Try

            End Get

        End Property

        ''' <summary>
        ''' Without a parent alert the colour is black; otherwise it is whatever the parent reports.
        ''' </summary>
        Public ReadOnly Property Colour As Color Implements IPSAData.Colour
            Get

                If Me.PSAlert_Parent IsNot Nothing Then
                    Return Me.PSAlert_Parent.Colour

                End If

                Return Color.Black

            End Get

        End Property

        Public ReadOnly Property AlertName As String Implements IPSAData.AlertName
            Get

                If Me.PSAlert_Parent IsNot Nothing Then
                    Return Me.PSAlert_Parent.AlertName

                End If

                Return ""

            End Get
        End Property


        Public Property lstSess As IList

        ''' <summary>
        ''' Uses the "0.00" pattern with no thousands separator, so 123456 gives "1234.56", unlike
        ''' the "#,0.00" used in the description texts.
        ''' </summary>
        Public ReadOnly Property FundInDesc As String Implements IPSAData.FundInDesc
            Get

                Return Format(Funds_InDec, "0.00")

            End Get
        End Property

        ''' <summary>
        ''' Filled only for the two loss-percentage alert types, and empty otherwise or with no
        ''' parent. "P2" multiplies by 100, so 0.256 shows as 25.60 with a percent sign placed by
        ''' the current culture.
        ''' </summary>
        Public ReadOnly Property Loss_PercentageDesc As String Implements IPSAData.Loss_PercentageDesc
            Get

                If Me.PSAlert_Parent IsNot Nothing AndAlso (Me.PSAlert_Parent.AlertType = AlertTypes.GameLossPercent Or Me.PSAlert_Parent.AlertType = AlertTypes.SessionLossPercent) Then

                    Return Format(Loss_Percentage, "P2")

                End If

                Return ""

            End Get
        End Property

        Public ReadOnly Property GamesPlayedDesc As String Implements IPSAData.GamesPlayedDesc
            Get

                ' The Long is returned through VB's implicit conversion to String.
                Return GamesPlayed

            End Get
        End Property

        ''' <summary>
        ''' Builds the detail text without the alert name; each added piece starts with a space, so
        ''' non-empty output has a leading blank. The alert type picks one of three measurements.
        ''' Loss-percentage types also add the percentage and games count. For example, a
        ''' SessionInFunds alert with Funds_In 150000 and no member gives " Funds In At Alert
        ''' :1,500.00". Types outside the listed cases add no measurement. With no parent, only the
        ''' member part appears.
        ''' </summary>
        Public ReadOnly Property PartDescription As String Implements IPSAData.PartDescription
            Get
                Dim Text As String = ""

                If Me.MemberId <> "" Then
                    Text &= " MemberId :" & Me.MemberId & " " & Me.MemberName
                End If

                If Me.PSAlert_Parent IsNot Nothing Then
                    Dim alertType As AlertTypes = Me.PSAlert_Parent.AlertType
                    Select Case alertType

                        Case AlertTypes.DayFunds, AlertTypes.SessionInFunds
                            Text &= " Funds In At Alert :" & Format(Funds_InDec, "#,0.00")

                        ' GameLossPercent shows time at machine here and then also gets the loss
                        ' and games lines added below.
                        Case AlertTypes.SessionTimeAtMachine, AlertTypes.GameLossPercent

                            Text &= (" Time at Machine At Alert :" & Me.TimeAtMachineDesc)

                        Case AlertTypes.SessionLossPercent, AlertTypes.DayTime

                            Text &= " Total Time at Machines at Alert :" & Me.TimeAtMachineDesc

                    End Select


                    ' Kept outside the Select so loss types get both a time line and these extra
                    ' lines.
                    If alertType = AlertTypes.GameLossPercent Or alertType = AlertTypes.SessionLossPercent Then
                        Text &= " Funds In to Loss Percentage At Alert :" & Format(Me.Loss_Percentage, "P2")
                        Text &= " Games Played At Alert :" & Me.GamesPlayed

                    End If


                End If

                Return Text

            End Get
        End Property

        ''' <summary>
        ''' Same layout as PartDescription with shorter labels, but prefixed by AlertName. With no
        ''' parent that name is empty, so the text begins with the member part.
        ''' </summary>
        Public ReadOnly Property FulDescription As String Implements IPSAData.FulDescription
            Get

                Dim Text As String = Me.AlertName

                If Me.MemberId <> "" Then
                    Text &= " MemberId :" & Me.MemberId & " " & Me.MemberName
                End If

                If Me.PSAlert_Parent IsNot Nothing Then
                    Dim alertType As AlertTypes = Me.PSAlert_Parent.AlertType
                    Select Case alertType

                        Case AlertTypes.DayFunds, AlertTypes.SessionInFunds
                            Text &= " Funds In :" & Format(Funds_InDec, "#,0.00")

                        Case AlertTypes.SessionTimeAtMachine, AlertTypes.GameLossPercent
                            Text &= (" Time at Machine at Alert :" & Me.TimeAtMachineDesc)

                        Case AlertTypes.SessionLossPercent, AlertTypes.DayTime
                            Text &= " Time at Machines at Alert :" & Me.TimeAtMachineDesc

                    End Select


                    If alertType = AlertTypes.GameLossPercent Or alertType = AlertTypes.SessionLossPercent Then

                        Text &= " Funds In to Loss Percentage :" & Format(Me.Loss_Percentage, "P2")
                        Text &= " Games Played :" & Me.GamesPlayed

                    End If


                End If

                Return Text

            End Get
        End Property

        ''' <summary>
        ''' Mirrors Colour as a number: the parent's value when a parent is set, otherwise 0.
        ''' </summary>
        Public ReadOnly Property ColourValue As Integer Implements IPSAData.ColourValue
            Get

                If Me.PSAlert_Parent IsNot Nothing Then
                    Return Me.PSAlert_Parent.ColourValue


                End If

                Return 0

            End Get
        End Property


        ''' <summary>
        ''' Flattens the alert into a JSON-ready object. Time is sent as the formatted "HH:mm:ss"
        ''' text, funds as the divided decimal amount, and games played as a string. With no parent,
        ''' AlertType is the enum's zero value and AlertName is empty.
        ''' </summary>
        Public Function GetJsonObject() As Object Implements IPSAData.GetJsonObject
            Return New JsonPSAdata With {
                .AlertType = Me.Alertype,
                .AlertName = Me.AlertName,
                .UpdateTime = Me.UpdateTime,
                .MemberId = Me.MemberId,
                .MemberName = Me.MemberName,
                .SiteName = Me.SiteName,
                .StartTimeAtMachine = Me.StartTimeAtMachine,
                .TimeAtMachinAtAlert = Me.TimeAtMachineDesc,
                .FundsInAtAlert = Me.Funds_InDec,
                .GamesPlayedAtAlert = CStr(Me.GamesPlayed)
                                                                 }
        End Function

        ''' <summary>
        ''' Table and key names that the base SqlDirectObject class uses to load and save this
        ''' object.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "PSAlertDatas"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "PSAlertData_ID"
            End Get
        End Property

        ''' <summary>
        ''' Every instance returns the same shared service object through its Inst member.
        ''' </summary>
        Public ReadOnly Property Serv As PSDAL.Serv.PSAlertDataDirSv
            Get
                Return PSDAL.Serv.PSAlertDataDirSv.Inst
            End Get
        End Property

        ''' <summary>
        ''' Saving is delegated entirely to the service, which receives this object.
        ''' </summary>
        Public Sub SaveMe()
            Me.Serv.SaveObject(Me)

        End Sub

        ''' <summary>
        ''' Each argument is optional: a Nothing argument skips its group of assignments, so those
        ''' columns keep their earlier values. The member's card time becomes StartTimeAtMachine.
        ''' </summary>
        Public Sub SetMdEgmData(egm As IEGM, md As ITMemberInfo)
            If egm IsNot Nothing Then
                EGM_ID = egm.EGM_ID
                Site_ID = egm.Site_ID
            End If

            If md IsNot Nothing Then
                MemberId = md.MemberId
                MemberName = md.MemberName
                StartTimeAtMachine = md.CardTime
            End If

        End Sub


        Public ReadOnly Property AlertypeString As String Implements IPSAData.AlertypeString
            Get
                If PSAlert_Parent IsNot Nothing Then Return PSAlert_Parent.AlertypeString
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Held only in memory rather than through GetValue; SiteName reads it with a
        ''' null-conditional, giving Nothing when unset.
        ''' </summary>
        Public Property Site_Parent As ISite

        ''' <summary>
        ''' The machine object is kept only in memory; GMID, MachineId and MachineTypeString read
        ''' from it and give empty strings when it is unset.
        ''' </summary>
        Private _EGM As IEGM
        Public Property EGM As IEGM
            Get
                Return _EGM
            End Get
            Set(value As IEGM)
                _EGM = value
            End Set
        End Property

        Public ReadOnly Property GMID As String
            Get
                If EGM IsNot Nothing Then Return EGM.GMID
                Return ""
            End Get
        End Property

        Public ReadOnly Property MachineId As String
            Get
                If EGM IsNot Nothing Then Return EGM.MachineId
                Return ""
            End Get
        End Property

        Public ReadOnly Property MachineTypeString As String
            Get
                ' The enum member name is shown with underscores turned into spaces, so a member
                ' named A_B displays as "A B".
                If EGM IsNot Nothing Then Return EGM.MachineType.ToString.Replace("_", " ")
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' Same test as Loss_PercentageDesc, returned as a flag so callers can decide whether to
        ''' show the percentage.
        ''' </summary>
        Public ReadOnly Property HasLosssPercentage As Boolean Implements IPSAData.HasLosssPercentage
            Get

                If Me.PSAlert_Parent IsNot Nothing AndAlso (Me.PSAlert_Parent.AlertType = AlertTypes.GameLossPercent Or Me.PSAlert_Parent.AlertType = AlertTypes.SessionLossPercent) Then
                    Return True
                Else
                    Return False
                End If

            End Get
        End Property

#Region " IPlayerAlert "
        ''' <summary>
        ''' With no parent, returning Nothing from an enum property yields the enum's zero value,
        ''' which matches whichever member has value 0.
        ''' </summary>
        Public ReadOnly Property Alertype As AlertTypes Implements IPSAData.Alertype
            Get
                If PSAlert_Parent IsNot Nothing Then Return PSAlert_Parent.AlertType
                Return Nothing
            End Get
        End Property

        Public ReadOnly Property PSAlertPk As Integer Implements IPSAData.PSAlertPk
            Get
                If PSAlert_Parent IsNot Nothing Then Return PSAlert_Parent.PrimaryKey
                Return 0
            End Get
        End Property


        ''' <summary>
        ''' Returns this record's own primary key, not a value taken from the parent.
        ''' </summary>
        Public ReadOnly Property PlayerAlertMessage_ID As Long Implements IPSAData.PlayerAlertMessage_ID
            Get

                Return Me.PrimaryKey
            End Get

        End Property

        Public ReadOnly Property Notification_ID As Integer Implements IPSAData.Notification_ID
            Get
                If PSAlert_Parent IsNot Nothing Then Return PSAlert_Parent.Notification_ID
                Return 0


            End Get
        End Property


        ''' <summary>
        ''' Backing field for the parent alert; it is not stored through SetValue even though lProp
        ''' lists a name for it.
        ''' </summary>
        Private _PSAlert_Parent As PSAlert

        Public Property PSAlert_Parent As PSAlert
            Get
                Return _PSAlert_Parent
            End Get
            Set(value As PSAlert)
                _PSAlert_Parent = value
            End Set
        End Property

        ''' <summary>
        ''' Exposes the same parent through the interface type. The setter relies on implicit
        ''' narrowing, so a value that is not a PSAlert throws InvalidCastException.
        ''' </summary>
        Public Property PlayerAlert_parent As IPlayerAlert Implements IPSAData.PlayerAlert_parent
            Get
                Return Me.PSAlert_Parent
            End Get
            Set(value As IPlayerAlert)
                Me.PSAlert_Parent = value
            End Set
        End Property


#End Region


        ''' <summary>
        ''' Column-name strings matching the keys passed to GetValue/SetValue, and including
        ''' PSAlert_Parent. An instance is reached through the shared Prop property.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.PropListBase

            Public PSAlert_Parent As String = "PSAlert_Parent"
            Public PSAlert_ID As String = "PSAlert_ID"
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

        End Class

        ''' <summary>
        ''' The getter has no CLng, so it relies on implicit conversion from GetValue's result to
        ''' Long.
        ''' </summary>
        Public Property LastMeterData_ID As Long
            Get
                Return Me.GetValue(Nothing, "LastMeterData_ID")
            End Get
            Set(value As Long)
                Me.SetValue(value, "LastMeterData_ID")
            End Set
        End Property

    End Class

End Namespace
