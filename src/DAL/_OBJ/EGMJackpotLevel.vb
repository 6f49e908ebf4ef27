' Holds one jackpot level of an electronic gaming machine as a persisted SqlObject row: its level
' number, meters (current value gauge, hits counter, wins meter), maximum jackpot and warning
' percent. Most read-only properties reach through EGM_Parent, or through EGMLink_Parent to the
' linked machine, and give empty, zero or Nothing when a parent is unset. Levels of a linked
' machine are registered with AddLinkedJackpotlevel, and the Linked and OLinked properties choose
' among them using the link's LinkJackpotLevel. CopyValuesFrom takes in fresh meter values,
' UpdateLinks repairs a controller's link level at most once, and GetJackpotState grades the gauge
' against MaxJackpot.
Imports System.ComponentModel.DataAnnotations
Imports DAL.OBJ
Namespace OBJ
Public Class EGMJackpotLevel
    Inherits SQLLib.SqlObject
    Implements CR.INameObject

    ''' <summary>
    ''' Created on the first read of Prop and then shared by every instance; its fields are the
    ''' column names passed to SaveOneProperty.
    ''' </summary>
    Private Shared _Prop As lProp
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp()
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each field holds the name of the matching property, so callers can write Prop.LevelName
    ''' instead of a literal string.
    ''' </summary>
    Public Class lProp
        Inherits SQLLib.PropListBase
        Public JackpotLevel As String = "JackpotLevel"
        Public currentValueGauge As String = "currentValueGauge"
        Public hitsCounter As String = "hitsCounter"
        Public EGM_Parent As String = "EGM_Parent"

        Public WinsMeter As String = "WinsMeter"
        Public LevelName As String = "LevelName"
        Public MaxJackpot As String = "MaxJackpot"
        Public JackpotWarnPercent As String = "JackpotWarnPercent"

        Public LinkType As String = "LinkType"
        Public LastUpdateTime As String = "LastUpdateTime"


    End Class

    ''' <summary>
    ''' 1/1/1900 marks a level that has never been updated; CopyValuesFrom changes it only when a
    ''' meter actually changes.
    ''' </summary>
    Public Property LastUpdateTime As Date = #1/1/1900#
    Public Property LinkType As NMPApp.LinkTypes = NMPApp.LinkTypes.None
    ''' <summary>
    ''' Zero means the level has no percent of its own, and GetJackpotState and
    ''' DisplayJackpotWarnPercent then fall back to the site's percent.
    ''' </summary>
    Private _JackpotWarnPercent As Single = 0

    ''' <summary>
    ''' Kept in whole units, while currentValueGauge is scaled by 100, which is why GetJackpotState
    ''' multiplies this by 100 before dividing; MaxJackpotString shows -1 as an empty string.
    ''' </summary>
    Public Property MaxJackpot As Double = 1000
    Public Property LevelName As String = ""
    Private _WinsMeter As Long
    Public Property WinsMeter As Long
        Get
            Return _WinsMeter
        End Get
        Set(value As Long)
            _WinsMeter = value
        End Set
    End Property


    Protected _JackpotLevel As Integer
    Public Overridable Property JackpotLevel() As Integer
        Get
            Return Me._JackpotLevel
        End Get
        Set(value As Integer)
            _JackpotLevel = value
        End Set
    End Property

    Public Property isPrevious As Boolean
    ''' <summary>
    ''' Scaled by 100: currentValueGaugeDec divides it back for display.
    ''' </summary>
    Protected _currentValueGauge As Long

    ''' <summary>
    ''' The current value of the jackpot.
    ''' </summary>
    Public Overridable Property currentValueGauge() As Long
        Get
            Return Me._currentValueGauge
        End Get
        Set(value As Long)
            If isPrevious Then
            End If
            Me._currentValueGauge = value
        End Set
    End Property

    Protected _hitsCounter As Long
    Public Overridable Property hitsCounter() As Long
        Get
            Return Me._hitsCounter
        End Get
        Set(value As Long)

            Me._hitsCounter = value

            Dim i = value
            i = Me._hitsCounter
        End Set
    End Property
    Protected _EGM_Parent As EGM
    Public Overridable Property EGM_Parent() As EGM
        Get
            Return Me._EGM_Parent
        End Get
        Set(value As EGM)
            _EGM_Parent = value
        End Set
    End Property

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "EGMJackpotLevels"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "EGMJackpotLevel_ID"
        End Get
    End Property
    Public Shared ReadOnly Property Serv As DAL.Serv.EGMJackpotLevelSv
        Get
            Return DAL.Serv.EGMJackpotLevelSv.Inst
        End Get
    End Property


#Region "EXTRA PROPERTIES"

    ''' <summary>
    ''' Floating division of the scaled meter, e.g. 123456 gives 1234.56.
    ''' </summary>
    Public ReadOnly Property currentValueGaugeDec As Double
        Get
            Return Me._currentValueGauge / 100
        End Get

    End Property

    Public ReadOnly Property WinsMeterDec As Double
        Get
            Return Me._WinsMeter / 100
        End Get

    End Property
    ''' <summary>
    ''' Writes the whole object through the shared service, whereas SaveOneProperty writes only the
    ''' named column, usually a Prop field.
    ''' </summary>
    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub


    Public Sub SaveOneProperty(sprop As String)
        Serv.SaveObjectOneProperty(Me, sprop)
    End Sub



    ''' <summary>
    ''' Gives an empty string, not Nothing, when no parent EGM is set; GMID, GMIDAndName and
    ''' MachineTypeString follow the same rule.
    ''' </summary>
    Public ReadOnly Property MachineID As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineId
            End If
            Return ""
        End Get
    End Property


    Public ReadOnly Property GMID As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.egmElectronicId
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Shows the parent's electronic ID when there is a parent and LevelName otherwise; the setter
    ''' discards the value, so assigning Name changes nothing.
    ''' </summary>
    Public Property Name As String Implements CR.INameObject.Name
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.egmElectronicId
            End If
            Return Me.LevelName
        End Get
        Set(value As String)

        End Set
    End Property

    Public ReadOnly Property GMIDAndName As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.egmElectronicId & " " & Me.LevelName
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property MachineTypeString As String
        Get
            If EGM_Parent IsNot Nothing Then
                Return EGM_Parent.MachineTypeString
            End If
            Return ""
        End Get
    End Property


    ''' <summary>
    ''' In EGM_Parent
    ''' </summary>
    Public ReadOnly Property LinkName As String
        Get
            ' The null-conditional gives Nothing rather than an empty string when there is no
            ' parent, and the next three properties behave the same way.
            Return Me.EGM_Parent?.LinkName

        End Get
    End Property
    Public ReadOnly Property GameType As String
        Get
            Return Me.EGM_Parent?.GameType
        End Get
    End Property
    Public ReadOnly Property GameName As String
        Get
            Return Me.EGM_Parent?.GameName
        End Get
    End Property

    Public ReadOnly Property SiteName As String
        Get
            Return _EGM_Parent?.SiteName
        End Get
    End Property
    Public ReadOnly Property Site_Id As Integer
        Get
            ' If(..., 0) turns a missing parent into site ID 0.
            Return If(_EGM_Parent?.Site_ID, 0)
        End Get
    End Property
    <Display(Name:="Max Jackpot")>
    Public ReadOnly Property MaxJackpotString As String
        Get
            ' _MaxJackpot is the backing field of the MaxJackpot auto-property.
            If Me._MaxJackpot = -1 Then
                Return ""
            Else
                Return Me._MaxJackpot.ToString
            End If
        End Get
    End Property


    Public ReadOnly Property LinkGMID As String
        Get
            ' Follows this level's EGM link to its Link and then to that Link's EGM; a missing
            ' step anywhere yields Nothing.
            Return EGMLink_Parent?.Link_Parent?.EGM_Parent?.egmElectronicId
        End Get
    End Property

    Private _EGMLink_Parent As EGMLink
    ''' <summary>
    ''' EGMJackpotLevel.EGMLink_parent.link_parent.EGM_parent
    ''' </summary>
    Public Property EGMLink_Parent() As EGMLink
        Get
            Return Me._EGMLink_Parent
        End Get
        Set(value As EGMLink)
            _EGMLink_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' Levels registered through AddLinkedJackpotlevel, keyed by their JackpotLevel number; a later
    ''' level with the same number is ignored, so the first one added stays.
    ''' </summary>
    Private _dict As New Dictionary(Of Integer, EGMJackpotLevel)
    Public Sub AddLinkedJackpotlevel(EGMJackpotLevel As EGMJackpotLevel)
        If Not _dict.ContainsKey(EGMJackpotLevel.JackpotLevel) Then
            _dict.Add(EGMJackpotLevel.JackpotLevel, EGMJackpotLevel)
        End If
    End Sub

    ''' <summary>
    ''' The level number the EGM link points at; Return Nothing gives 0 for an Integer when there is
    ''' no link.
    ''' </summary>
    Public ReadOnly Property LinkedJackpotLevel As Integer
        Get
            If Me.EGMLink_Parent IsNot Nothing Then
                Return Me.EGMLink_Parent.LinkJackpotLevel
            End If
            Return Nothing
        End Get
    End Property


    ''' <summary>
    ''' Gives the first key, in dictionary enumeration order, that differs from the link's level, as
    ''' an Object, and 0 when there is no link or no other key; with keys 1 and 2 and
    ''' LinkJackpotLevel 2 it returns 1.
    ''' </summary>
    Public ReadOnly Property OLinkedJackpotLevel As Object
        Get
            If Me.EGMLink_Parent IsNot Nothing Then
                Dim lnk = Me.EGMLink_Parent.LinkJackpotLevel
                For Each key In _dict.Keys
                    If key <> lnk Then Return key
                Next
            End If
            Return 0
        End Get
    End Property

    ''' <summary>
    ''' The registered level whose number equals the link's LinkJackpotLevel; with keys 1 and 2 and
    ''' LinkJackpotLevel 2 it is the level stored under 2. It is Nothing when there is no link or no
    ''' such key.
    ''' </summary>
    Public ReadOnly Property LinkedEGMJackpotLevel As EGMJackpotLevel
        Get
            If Me.EGMLink_Parent IsNot Nothing Then
                Dim lnk = Me.EGMLink_Parent.LinkJackpotLevel
                If _dict.ContainsKey(lnk) Then Return _dict(lnk)
            End If
            Return Nothing
        End Get
    End Property

    Public ReadOnly Property LinkMachineID As String
        Get
            Return EGMLink_Parent?.Link_Parent?.EGM_Parent?.MachineId
        End Get
    End Property


    Public ReadOnly Property LinkEGM_ID As Integer
        Get
            ' A missing step gives Nothing, which converts to 0 for the Integer result; EGM_ID
            ' below works the same way.
            Return EGMLink_Parent?.Link_Parent?.EGM_Parent?.PrimaryKey
        End Get
    End Property
    Public ReadOnly Property EGM_ID As Integer
        Get
            Return EGM_Parent?.PrimaryKey
        End Get
    End Property
    ''' <summary>
    ''' Reads a meter of LinkedEGMJackpotLevel; Return Nothing gives 0 for a Long, so a missing
    ''' linked level reads as zero, and the next two properties work the same way.
    ''' </summary>
    Public ReadOnly Property LinkedcurrentValueGauge As Long
        Get
            Dim obj = Me.LinkedEGMJackpotLevel
            If obj IsNot Nothing Then Return obj.currentValueGauge
            Return Nothing

        End Get
    End Property
    Public ReadOnly Property LinkedhitsCounter As Long
        Get
            Dim obj = Me.LinkedEGMJackpotLevel
            If obj IsNot Nothing Then Return obj.hitsCounter
            Return Nothing

        End Get
    End Property
    Public ReadOnly Property LinkedWinsMeter As Long
        Get
            Dim obj = Me.LinkedEGMJackpotLevel
            If obj IsNot Nothing Then Return obj.WinsMeter
            Return Nothing

        End Get
    End Property


    ''' <summary>
    ''' Makes the same choice as OLinkedJackpotLevel but returns the level object: the first
    ''' registered level whose number is not the link's.
    ''' </summary>
    Private ReadOnly Property OtherLinkedEGMJackpotLevel As EGMJackpotLevel
        Get
            If Me.EGMLink_Parent IsNot Nothing Then
                Dim lnk = Me.EGMLink_Parent.LinkJackpotLevel
                For Each key In _dict.Keys
                    If key <> lnk Then Return _dict(key)
                Next
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' This and the next two properties read the meters of the other linked level and give 0 when
    ''' there is none.
    ''' </summary>
    Public ReadOnly Property OLinkedhitsCounter As Long
        Get
            Dim obj = OtherLinkedEGMJackpotLevel
            If obj IsNot Nothing Then Return obj.hitsCounter
            Return Nothing

        End Get
    End Property
    Public ReadOnly Property OLinkedcurrentValueGauge As Long
        Get
            Dim obj = OtherLinkedEGMJackpotLevel
            If obj IsNot Nothing Then Return obj.currentValueGauge
            Return Nothing

        End Get
    End Property
    Public ReadOnly Property OLinkedWinsMeter As Long
        Get
            Dim obj = OtherLinkedEGMJackpotLevel
            If obj IsNot Nothing Then Return obj.WinsMeter
            Return Nothing

        End Get
    End Property


    ''' <summary>
    ''' Set once UpdateLinks has made its check, so each instance makes it at most once.
    ''' </summary>
    Dim _linkCheckDone As Boolean
    ''' <summary>
    ''' Acts only for controller machines whose own three meters are all zero. It loads the EGM's
    ''' links, fetches its Link and points that Link's JackpotLevel at the first other level of the
    ''' same EGM with any non-zero meter, saving only that column. _linkCheckDone is set before the
    ''' service calls, so if one of them throws, the check is not repeated on this instance.
    ''' </summary>
    Public Sub UpdateLinks(egm As EGM)


        Dim lnk As Link
        If egm.MachineType = NMPApp.MachineTypes.eCONN_Control Then
            If WasAllzero Then
                If Not _linkCheckDone Then
                    _linkCheckDone = True
                    DAL.Serv.EGMLinkSv.Inst.ZGetFromEGM(egm)
                    lnk = DAL.Serv.LinkSv.Inst.ZGetLink(egm)
                    ' Exit For keeps the first non-zero level found, and later ones are never
                    ' considered.
                    For Each levellnk In EGMJackpotLevel.Serv.ZGetOtherlevels(egm, Me.JackpotLevel)
                        If Not levellnk.WasAllzero Then
                            lnk.JackpotLevel = levellnk.JackpotLevel
                            lnk.SaveOneProperty(Link.Prop.JackpotLevel)
                            Exit For
                        End If
                    Next
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' True only when the wins meter, current gauge and hits counter are all exactly 0.
    ''' </summary>
    Private ReadOnly Property WasAllzero As Boolean
        Get
            If Me.WinsMeter = 0 AndAlso Me.currentValueGauge = 0 AndAlso Me.hitsCounter = 0 Then
                Return True
            End If
            Return False
        End Get
    End Property
    Private _Link_Parent As Link
    Public Property Link_Parent() As Link
        Get
            Return Me._Link_Parent
        End Get
        Set(value As Link)
            _Link_Parent = value
        End Set
    End Property
    Public Updatecount As Long
    ''' <summary>
    ''' Copies the three meters from ejl through their property setters, so overrides in subclasses
    ''' run. When bchangeupdateTime is True and at least one meter differed, both ejl and this
    ''' object get updatetime as LastUpdateTime; if nothing differed, neither time moves.
    ''' </summary>
    Public Sub CopyValuesFrom(ejl As EGMJackpotLevel, bchangeupdateTime As Boolean, updatetime As Date)
        Dim ejl2 = ejl
        Dim bHasChange As Boolean
        If Me.WinsMeter <> ejl2.WinsMeter Then
            bHasChange = True
            Me.WinsMeter = ejl2.WinsMeter
        End If
        If Me.currentValueGauge <> ejl2.currentValueGauge Then
            bHasChange = True
            Me.currentValueGauge = ejl2.currentValueGauge
        End If

        If Me.hitsCounter <> ejl2.hitsCounter Then
            Me.hitsCounter = ejl2.hitsCounter
            bHasChange = True
        End If
        If bchangeupdateTime Then
            If bHasChange Then
                ejl.LastUpdateTime = updatetime
                Me.LastUpdateTime = updatetime
            End If
        End If
        ejl2 = Nothing
    End Sub

#End Region
    Public Overrides Function ToString() As String
        Return "" & "JackpotLevel :" & Me.JackpotLevel & " LevelName :" & Me.LevelName & " MaxJackpot :" & Me.MaxJackpot
    End Function
    ''' <summary>
    ''' The ratio is the gauge divided by MaxJackpot * 100 and is compared directly with the warn
    ''' percent, so that percent is a fraction. With gauge 85000, MaxJackpot 1000 and warn 0.9 the
    ''' ratio is 0.85, giving More_Than_JackpotWarnPercent; 95000 gives 0.95 and JACKPOT_WARNING,
    ''' and anything above 1 gives JACKPOT_GONE. The level's own percent is used unless it is 0, and
    ''' then the site's is used.
    ''' </summary>
    Public Function GetJackpotState(site As Site) As NMPApp.JackpotLevelState
        Dim JackpotWarnPercent As Single = Me.JackpotWarnPercent

        If JackpotWarnPercent = 0 Then
            If site IsNot Nothing Then
                JackpotWarnPercent = site.JackpotWarnPercent
            Else
                ' With no level percent and no site, and later when MaxJackpot is not positive,
                ' the result is the enum value 0.
                Return 0
            End If
        End If


        If Me.MaxJackpot > 0 Then

            Dim Percent As Double = Me.currentValueGauge / (Me.MaxJackpot * 100)
            If Percent < JackpotWarnPercent Then
                Return NMPApp.JackpotLevelState.More_Than_JackpotWarnPercent
            ElseIf Percent <= 1 Then
                Return NMPApp.JackpotLevelState.JACKPOT_WARNING
            Else
                Return NMPApp.JackpotLevelState.JACKPOT_GONE

            End If
        End If

        Return 0
    End Function

    ''' <summary>
    ''' Grades against EGM_Parent.Site_Parent and turns underscores into spaces, whereas both
    ''' fallbacks return the enum name with its underscores kept.
    ''' </summary>
    Public ReadOnly Property JackpotStateString As String
        Get
            If Me.EGM_Parent IsNot Nothing Then
                If Me.EGM_Parent.Site_Parent IsNot Nothing Then
                    Return Me.GetJackpotState(Me.EGM_Parent.Site_Parent).ToString.Replace("_", " ")
                Else
                    Return NMPApp.JackpotLevelState.More_Than_JackpotWarnPercent.ToString
                End If
            Else
                Return NMPApp.JackpotLevelState.More_Than_JackpotWarnPercent.ToString
            End If
        End Get


    End Property

    ''' <summary>
    ''' Reaches the site through MachineGroup_Parent, not through EGM_Parent.Site_Parent as
    ''' JackpotStateString does; Nothing becomes 0 for a Single.
    ''' </summary>
    Public ReadOnly Property SiteParentJackpotWarnPercent As Single
        Get
            If Me.EGM_Parent IsNot Nothing AndAlso Me.EGM_Parent.MachineGroup_Parent IsNot Nothing _
                AndAlso Me.EGM_Parent.MachineGroup_Parent.Site_Parent IsNot Nothing Then
                Return Me.EGM_Parent.MachineGroup_Parent.Site_Parent.JackpotWarnPercent
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows the level's own percent, or the site's when the level's is 0; the setter writes the
    ''' same field as JackpotWarnPercent.
    ''' </summary>
    Public Property DisplayJackpotWarnPercent As Single
        Get
            If _JackpotWarnPercent = 0 Then
                Return SiteParentJackpotWarnPercent
            Else
                Return _JackpotWarnPercent
            End If

        End Get
        Set(value As Single)
            _JackpotWarnPercent = value
        End Set
    End Property

    ''' <summary>
    ''' Names the column that holds the display name, taken from Prop so it always matches the
    ''' property name.
    ''' </summary>
    Public ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.LevelName
        End Get
    End Property

    Public ReadOnly Property Caption As String Implements CR.INameObject.Caption
        Get
            Return "JackpotLevel"
        End Get
    End Property

    Public Overrides Property PrimaryKey As Object
        Get
            Return MyBase.PrimaryKey
        End Get
        Set(value As Object)
            MyBase.PrimaryKey = value
        End Set
    End Property

    ''' <summary>
    ''' The enum name with underscores shown as spaces.
    ''' </summary>
    Public ReadOnly Property LikTypeString As String
        Get
            Return Me.LinkType.ToString.Replace("_", " ")
        End Get
    End Property

    Public Property JackpotWarnPercent As Single
        Get
            Return _JackpotWarnPercent
        End Get
        Set(value As Single)
            _JackpotWarnPercent = value
        End Set
    End Property
End Class
End Namespace
