' Represents one gaming machine row in the EGMs table and ties it to its machine group, its site
' and its child machine info. Site, venue, site id and machine type are resolved through the
' machine group first, falling back to the machine's own site or type. The Prop name list supplies
' the column keys that the save helpers pass to the EGMSv service, so a caller changes a property
' and then saves only the names it changed. Getupdates compares an incoming CSV message with the
' stored values and returns those names, and it sets a flag when the machine group must be chosen
' after saving.
Imports System.Collections.Generic
Imports DAL.OBJ
Imports NMPApp
Imports SQLLib

Namespace OBJ
Public Class EGM
    Inherits SqlObject
    Implements CR.INameObject
    Implements IComparable(Of EGM)
    Implements CR.CSV.ICSVObject
    Implements PlaySafe.IEGM

#Region "Standard properties lists for this class. use these property names to control the db interfaces.   prop property"
    ''' <summary>
    ''' Created on first use of Prop and shared by every EGM, since it only holds constant names.
    ''' </summary>
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' Each string must equal the property name it stands for, because these values are passed as
    ''' column keys to SaveObjectOneProperty and SaveObjectprops.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public egmElectronicId As String = "egmElectronicId"
        Public interfaceId As String = "interfaceId"
        Public MachineID As String = "MachineID"
        Public MachineType As String = "MachineType"
        Public MachineGroup_Parent As String = "MachineGroup_Parent"
        Public IsActive As String = "IsActive"
        Public GameName As String = "GameName"
        Public SerialNo As String = "SerialNo"
        Public Site_Parent As String = "Site_Parent"
        Public updatedTime As String = "updatedTime"
        Public CreationTime As String = "CreationTime"
        Public EGMLink_List As String = "EGMLink_List"
        Public LastImportFileTime As String = "LastImportFileTime"
        Public GameType As String = "GameType"
        Public LinkName As String = "LinkName"
        Public HasData As String = "HasData"
        Public Tag_Location As String = "Tag_Location"
        Public Tag_Number As String = "Tag_Number"

    End Class

#End Region

    ''' <summary>
    ''' The table and key names here are what the SqlObject base uses to map this class to the
    ''' database.
    ''' </summary>
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "EGMs"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "EGM_ID"
        End Get
    End Property

#Region "Properties"


    Public Property Tag_Location As String = ""
    Public Property Tag_Number As Integer
    Public Property HasData As Boolean
    Public Property LinkName As String = ""
    Public Property GameType As String = ""
    ''' <summary>
    ''' The 1/1/1900 value acts as "not set", and IsNewest depends on it to decide which time to
    ''' compare.
    ''' </summary>
    Public Property LastImportFileTime As Date = #1/1/1900#
    Public Property EGMLink_List As List(Of EGMLink)
    Public Property CreationTime As Date = #1/1/1900# 'added 25.04.2013 - the creation time is now set and stored in egm table columns 
    Dim _updatedTime As Date = #1/1/1900#
    Public Property updatedTime As Date
        Get
            Return _updatedTime
        End Get
        Set(value As Date)
            _updatedTime = value
        End Set
    End Property

    Private _Site_Parent As Site
    ''' <summary>
    ''' The group's site wins whenever the group has one, so setting this has no visible effect
    ''' until the group or its site is Nothing.
    ''' </summary>
    Public Property Site_Parent As Site
        Get
            If MachineGroup_Parent Is Nothing Then
                Return _Site_Parent
            ElseIf MachineGroup_Parent.Site_Parent Is Nothing Then
                Return _Site_Parent
            End If
            Return MachineGroup_Parent.Site_Parent
        End Get
        Set(value As Site)
            _Site_Parent = value
        End Set
    End Property

    Public Property SerialNo As String = ""
    Public Property GameName As String = ""
    Public Property IsActive As Boolean = True

    Private _MachineGroup_Parent As MachineGroup
    ''' <summary>
    ''' Setting a group copies its MachineType onto this machine and then calls OnValueChanged for
    ''' MachineTypeString, because that text depends on the group; setting Nothing keeps the current
    ''' MachineType.
    ''' </summary>
    Public Property MachineGroup_Parent As MachineGroup
        Set(value As MachineGroup)
            If Not value Is Nothing Then MachineType = value.MachineType
            _MachineGroup_Parent = value
            OnValueChanged("MachineTypeString")
        End Set
        Get
            'Removed 27.9.16 the lookup of the parent group, it runs many unwanted queries, also it always has the machine group id which never changes 
            Return _MachineGroup_Parent
        End Get
    End Property

    ''' <summary>
    ''' CInt of a Nothing key gives 0, so a machine with no group reports 0 here.
    ''' </summary>
    Public ReadOnly Property MachineGroupPK As Integer
        Get
            Return CInt(_MachineGroup_Parent?.PrimaryKey)
        End Get
    End Property

    Public Property MachineType As NMPApp.MachineTypes = MachineTypes.EGM Implements PlaySafe.IEGM.MachineType
    Public Overridable Property MachineId As String = "" Implements PlaySafe.IEGM.MachineId



    'this will now just be base on the main machine 
    'we always want to see if we have and ID 
    Protected _egmElectronicId As String = ""
    ' Max length is 10 characters. This used to be an integer but is being changed, to harmonize existing database with virtuals.
    Public Overridable Property egmElectronicId As String Implements CR.INameObject.Name, PlaySafe.IEGM.GMID
        Get
            Return _egmElectronicId
        End Get
        Set(value As String)
            _egmElectronicId = value
        End Set
    End Property

    Protected _interfaceId As String = ""
    Overridable Property interfaceId As String
        Get
            Return _interfaceId
        End Get
        Set(value As String)
            _interfaceId = value
        End Set
    End Property


    Public ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.egmElectronicId
        End Get
    End Property

    Public ReadOnly Property Caption As String Implements CR.INameObject.Caption
        Get
            Return "Machine"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Header row for CSV; the order of these six names must stay in step with the values CSV
    ''' writes, where EGMID is filled from egmElectronicId.
    ''' </summary>
    Public Shared ReadOnly Property Columns() As String
        Get
            Dim str As String = ""
            str &= "MachineType,"
            str &= "EGMID,"
            str &= "MachineID,"
            str &= "GameName,"
            str &= "SerialNo,"
            str &= "GameType"
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Values are joined with plain commas in the same order as Columns.
    ''' </summary>
    Public ReadOnly Property CSV() As String Implements CR.CSV.ICSVObject.CSV
        Get
            Dim str As String = ""
            str &= Me.MachineTypeString & ","
            str &= _egmElectronicId & ","
            str &= MachineId & ","
            str &= GameName & ","
            str &= SerialNo & ","
            str &= GameType
            Return str
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim str As String = ""
        str &= " GMID : " & _egmElectronicId
        str &= " MachineType : " & Me.MachineTypeString
        str &= " MachineId  : " & MachineId
        str &= " UpdateTime  : " & Format(updatedTime, CR.DateFMT.LongDate)
        Return str
    End Function

    ''' <summary>
    ''' Both ids are compared as numbers when both are numeric, otherwise as strings; for example
    ''' "9" against "10" returns -1 numerically, while the string comparison used for "9" against
    ''' "A10" goes character by character.
    ''' </summary>
    Public Function CompareTo(other As EGM) As Integer Implements IComparable(Of EGM).CompareTo
        If IsNumeric(other._MachineID) AndAlso IsNumeric(_MachineID) Then
            ' The implicit conversion to Long is only reached after IsNumeric has passed for both
            ' ids.
            Dim vOther As Long = other._MachineID
            Dim vfrom As Long = _MachineID
            If vfrom > vOther Then Return 1
            If vfrom = vOther Then Return 0
            Return -1
        Else

            If MachineId > other.MachineId Then Return 1
            If MachineId = other.MachineId Then Return 0
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Underscores in the enum name become spaces for display, and the group's type is shown in
    ''' place of the machine's own type when there is a group.
    ''' </summary>
    Public ReadOnly Property MachineTypeString() As String Implements PlaySafe.IEGM.MachineTypeString
        Get

            'use the Mchinegroup machine type is ther is one 
            Dim mgm = _MachineGroup_Parent
            If Not mgm Is Nothing Then Return mgm.MachineType.ToString.Replace("_", " ")
            Return MachineType.ToString.Replace("_", " ")

        End Get
    End Property


    Public Property EGM_Parent As EGM
    Public Property EGM_Parent2 As EGM

    Public ReadOnly Property MachineGrouparentMachineType() As MachineTypes
        Get

            'use the Mchinegroup machine type is ther is one 
            Dim mgm = _MachineGroup_Parent
            If Not mgm Is Nothing Then Return mgm.MachineType
            Return MachineType


        End Get
    End Property

    ''' <summary>
    ''' Unlike MachineGrouparentMachineType, this does not fall back to the machine's own type; with
    ''' no group, Nothing gives the enum's zero value.
    ''' </summary>
    Public ReadOnly Property GroupParentMachineType() As MachineTypes
        Get

            'use the Mchinegroup machine type is ther is one 
            Dim mgm = _MachineGroup_Parent
            If Not mgm Is Nothing Then Return mgm.MachineType
            Return Nothing


        End Get
    End Property

    ''' <summary>
    ''' Wraps the parent EGM so machines can be sorted and matched by a numeric machine id; the id
    ''' is read from the parent at each call, not cached.
    ''' </summary>
    Class MachineNumber
        Implements IComparable

        ''' <summary>
        ''' A non-numeric machine id counts as 0, so all such machines compare equal to each other
        ''' and to an id of "0".
        ''' </summary>
        Private ReadOnly Property Machineid As Integer
            Get
                If IsNumeric(_parent.Machineid) Then Return _parent.Machineid
                Return 0
            End Get

        End Property
        Public Function CompareTo(other As Object) As Integer Implements IComparable.CompareTo
            Dim omn = TryCast(other, MachineNumber)
            If Not omn Is Nothing Then

                If Machineid > omn.Machineid Then Return 1
                If Machineid = omn.Machineid Then Return 0
                Return -1
            End If
            ' Anything that is not a MachineNumber sorts before this one.
            Return 1

        End Function
        Private _parent As EGM
        Sub New(parent As EGM)
            _parent = parent
        End Sub
        Public Overrides Function ToString() As String
            Return _parent.MachineId
        End Function

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim omn = TryCast(obj, MachineNumber)
            If Not omn Is Nothing Then
                Return Machineid = omn.Machineid
            Else
                Return False
            End If
        End Function
    End Class

    ''' <summary>
    ''' Created once per EGM and bound to this instance, so it follows later changes to MachineId.
    ''' </summary>
    Public ReadOnly Property MachineNum As MachineNumber = New MachineNumber(Me)

    Public ReadOnly Property IPAddress As String
        Get

            If Not Site_Parent Is Nothing Then Return Site_Parent.IpAddress
            Return ""

        End Get
    End Property

    ''' <summary>
    ''' The group's venue id is used unless it is empty; only then is the site's venue id tried, and
    ''' "" is returned when neither exists.
    ''' </summary>
    Public ReadOnly Property VenueId As String Implements PlaySafe.IEGM.VenueId
        Get

            Dim stVid As String = ""
            If Not _MachineGroup_Parent Is Nothing Then stVid = _MachineGroup_Parent.VenueID
            If stVid = "" Then
                If Not Site_Parent Is Nothing Then Return Site_Parent.VenueId
            End If

            Return stVid

        End Get
    End Property

    ''' <summary>
    ''' Falls back to the group's SiteName, which is Nothing rather than "" when there is no group
    ''' either.
    ''' </summary>
    Public Overridable ReadOnly Property SiteName As String Implements PlaySafe.IEGM.SiteName
        Get

            If Not Site_Parent Is Nothing Then Return Site_Parent.SiteName
            Return MachineGroup_Parent?.SiteName

        End Get
    End Property

    ''' <summary>
    ''' The getter yields the resolved site's key, or 0 when no site can be found; the setter
    ''' ignores the value, so this cannot be used to move a machine to a site.
    ''' </summary>
    Public Property Site_ID As Integer Implements PlaySafe.IEGM.SiteID, PlaySafe.IEGM.Site_ID
        Get

            If Not Site_Parent Is Nothing Then Return Site_Parent.PrimaryKey
            If Not MachineGroup_Parent Is Nothing Then
                If Not MachineGroup_Parent.Site_Parent Is Nothing Then Return MachineGroup_Parent.Site_Parent.PrimaryKey
            End If
            Return 0

        End Get
        Set(Value As Integer)
            'does nothing s implemented for the IEGM interface 
        End Set
    End Property

    ''' <summary>
    ''' Loads the site only when none is resolved yet: EGMSv is asked by this machine's primary key,
    ''' and the site it returns is kept on this instance for later calls.
    ''' </summary>
    Public Function GetSite() As Site
        If Site_Parent Is Nothing Then
            Dim eg = DAL.Serv.EGMSv.Inst.ZGetSiteparent(Me.PrimaryKey)
            If Not eg Is Nothing Then
                Site_Parent = eg.Site_Parent
            End If
        End If
        Return Site_Parent
    End Function

    Public ReadOnly Property CherryCheckVenueId As String
        Get
            If Not Site_Parent Is Nothing Then Return Site_Parent.CherryCheckVenueId
            Return ""
        End Get
    End Property

    Public ReadOnly Property MachineGroup As String
        Get
            If Not _MachineGroup_Parent Is Nothing Then Return _MachineGroup_Parent.Name
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The setter also points the child back at this EGM, so the child's EGM_Parent always matches
    ''' the machine holding it.
    ''' </summary>
    Private _PMMachineInfo_Child As PMMachineInfo
    Public Property PMMachineInfo_Child As PMMachineInfo
        Get
            Return _PMMachineInfo_Child
        End Get
        Set(value As PMMachineInfo)
            _PMMachineInfo_Child = value
            If Not _PMMachineInfo_Child Is Nothing Then
                _PMMachineInfo_Child.EGM_Parent = Me
            End If

        End Set
    End Property

    Public ReadOnly Property Description() As String
        Get

            Return "Machine Id " & MachineId & " GMID " & egmElectronicId & " Machine Type " & MachineTypeString
        End Get
    End Property


    ''' <param name="bsetmachineGroup">tells the calling function the parent  machine group connot be confirrmed . and tbe set on hold until the egm  is saved 
    ''' </param>
    Function Getupdates(msg As NMPApp.ICsvMessage, site As DAL.OBJ.Site, ByRef bsetmachineGroup As Boolean) As List(Of String)
        ' Collects the names of properties changed from the message so the caller can save only
        ' those; bsetmachineGroup is only ever set to True here, so the caller must start it as
        ' False.
        Dim lst As New List(Of String)
        '7.8.18 added equal to fix issue where egm was hve pramy incorrced caused data changes each run 
        If msg.updatedTime >= updatedTime Then
            ' The comparison above uses >=, so a message with the same time as the stored one is
            ' still taken, for example a stored 10:00 and a message time of 10:00.
            updatedTime = msg.updatedTime
            lst.Add(Prop.updatedTime)
            'null site parent on changes in site 
            'and null machien group parent
            'on next read of message ad we will set the group 
            If msg.updatedTime > Now.AddMonths(-6) Then
                ' The site is only moved for messages newer than six months and only when the
                ' venue differs; older messages still advance updatedTime but never change the
                ' site or group.
                If VenueId <> msg.VenueId Then 'do only when the group venue changes
                    Site_Parent = site
                    lst.Add(Prop.Site_Parent)
                    lst.Add(Prop.MachineGroup_Parent)
                    bsetmachineGroup = True
                End If
            End If
        End If

        Return lst
    End Function

    ''' <summary>
    ''' Picks the default group for a site and machine type from a two-key dictionary; when no entry
    ''' exists the current group is left unchanged.
    ''' </summary>
    Private Sub SetmachineGroup(NewType As MachineTypes, sitepk As Integer, dictMGDefault As CR.Dicts.TwokeyDictionary(Of Integer, NMPApp.MachineTypes, MachineGroup))
        Dim mg As MachineGroup = Nothing
        dictMGDefault.TryGetValue(sitepk, NewType, mg)
        If Not mg Is Nothing Then MachineGroup_Parent = mg

    End Sub

    ''' <summary>
    ''' test if the egm randomly selected for the copy to destination test from source disc read data is newest 
    ''' </summary>
    ''' <param name="egm">The egm that randomly selcets ad since the egm select by name and machine id can be a drive through path /  multiple egms or temp virtuals  to the same slot o loaction numbr any ones can be  newsy so we only copy the newest data .  </param>
    ''' <returns>ret;urn true if this egm was created or updatd later than eqn machine .. bascly  copy oer thsi ne ext time round</returns>
    Function IsNewest(egm As EGM) As Boolean
        ' Update times are compared only when this machine has no creation time set.
        If CreationTime <> #1/1/1900# Then Return CreationTime > egm.CreationTime Else Return updatedTime > egm.updatedTime
    End Function

    ''' <summary>
    ''' Marks EGM_ID as the primary key property; it reads and writes the base PrimaryKey, so both
    ''' names always hold the same value.
    ''' </summary>
    <ClassProperty(PKeyProp:=True)>
    Public Property EGM_ID() As Integer Implements PlaySafe.IEGM.ID, PlaySafe.IEGM.EGM_ID
        Get
            Return PrimaryKey
        End Get
        Set(ByVal value As Integer)
            PrimaryKey = value
        End Set
    End Property

    Public Shared ReadOnly Property Serv() As DAL.Serv.EGMSv
        Get
            Return DAL.Serv.EGMSv.Inst
        End Get
    End Property


    ''' <summary>
    ''' Only moves the time forward and writes just that one column, so an older or equal time
    ''' causes no database call.
    ''' </summary>
    Sub SaveUpdateTimeifChanged(utime As Date)

        If updatedTime < utime Then
            updatedTime = utime
            Serv.SaveObjectOneProperty(Me, Prop.updatedTime)
        End If

    End Sub
    Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub
    Sub SaveObjectProps(lst As IEnumerable(Of String))
        Serv.SaveObjectprops(Me, lst, "")

    End Sub
    Sub SaveObjectOneprop(prop As String)
        Serv.SaveObjectOneProperty(Me, prop)

    End Sub
    ''' <summary>
    ''' Sets the flag and persists only the HasData column, leaving other unsaved changes on this
    ''' object unsaved.
    ''' </summary>
    Sub SetHasDataSave()
        HasData = True
        SaveObjectOneprop(Prop.HasData)
    End Sub

    Public Property DataFound As Boolean

    Public ReadOnly Property GMIDMachine As String
        Get
            Return egmElectronicId & " " & MachineId
        End Get
    End Property

    Public Sub New()
    End Sub

End Class
End Namespace
