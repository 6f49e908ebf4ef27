' Represents a row of the Links table that belongs to an EGM, and keeps that link's EGMLink
' members in step with incoming data. A private dictionary keyed by EGM primary key mirrors
' EGMLink_List. The sync runs in four steps: BuildEGMLINKDdict fills the dictionary from the
' loaded list, SetallNotFound clears every bFound flag, AddLinkEgm marks each EGM it sees and
' inserts or updates that EGM's EGMLink, and DeleteAllNotFound removes every link left unmarked.
' Saving goes through the shared LinkSv service, and the read-only EGM properties forward to
' EGM_Parent.
Imports SQLLib
Namespace OBJ

Public Class Link
    Inherits SqlObject

    Public Class lProp
        Inherits PropListBase
        Public LinkName As String = "LinkName"
        Public EGM_Parent As String = "EGM_Parent"
        Public LinkSerial As String = "LinkSerial"
        Public LinkType As String = "LinkType"
        Public EGMLink_List As String = "EGMLink_List"
        Public JackpotLevel As String = "JackpotLevel"
        Public MaxJackpot As string = "MaxJackpot"
    End Class

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property
    Public Property MaxJackpot As Double = 10000R
    Public Property JackpotLevel As Integer = 1
    Private Shared _Prop As lProp
    #Region " ctor. "
    ''' <summary>
    ''' Keyed by EGM primary key, so each EGM has at most one EGMLink here. The dictionary stays
    ''' empty until BuildEGMLINKDdict or AddLinkEgm adds entries.
    ''' </summary>
    Dim _dict As New Dictionary(Of Integer, EGMLink)
    Sub New()
    End Sub


    #End Region
    Protected _LinkName As String
    Private _EGM_Parent As EGM
    Protected _LinkSerial As String
    Protected _LinkType As String
    Public overridable Property LinkName As String
        Get
            Return Me._LinkName
        End Get
        Set(ByVal Value As String)
            Me._LinkName = Value
        End Set
    End Property
    Public Property EGM_Parent As EGM
        Get
            Return Me._EGM_Parent
        End Get
        Set(ByVal Value As EGM)
            Me._EGM_Parent = Value
        End Set
    End Property
    Public overridable Property LinkSerial As String
        Get
            Return Me._LinkSerial
        End Get
        Set(ByVal Value As String)
            Me._LinkSerial = Value
        End Set
    End Property
    Public overridable Property LinkType As String
        Get
            Return Me._LinkType
        End Get
        Set(ByVal Value As String)
            Me._LinkType = Value
        End Set
    End Property
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "Links"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "Link_ID"
        End Get
    End Property

    ''' <summary>
    ''' Every Link uses the same LinkSv instance for saving.
    ''' </summary>
    Public Shared ReadOnly Property Serv As DAL.Serv.LinkSv
        Get
            Return DAL.Serv.LinkSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Serv.SaveObject(Me)
    End Sub
    Public Sub SaveOneProperty(sprop As String)
        Serv.SaveObjectOneProperty(Me, sprop)
    End Sub

    Public Property EGMLink_List As List(Of EGMLink)
    ''' <summary>
    ''' When two EGMLinks share an EGM, the first one in the list is kept. Run this after
    ''' EGMLink_List is loaded and before AddLinkEgm. Otherwise existing members are missing from
    ''' the dictionary, and AddLinkEgm creates and saves a second EGMLink for them.
    ''' </summary>
    Public Sub BuildEGMLINKDdict()
        If EGMLink_List IsNot Nothing Then
            For Each lk In EGMLink_List
                If Not _dict.ContainsKey(lk.EGM_Parent.PrimaryKey) Then
                    _dict.Add(lk.EGM_Parent.PrimaryKey, lk)
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' For a new EGM, an EGMLink is created, saved at once and appended to EGMLink_List. For a
    ''' known EGM, only its Level is saved, and only when the stored Level differs from index.
    ''' bwasadded is only ever set to True, so the caller must clear it first. In both cases the
    ''' link is marked found, so DeleteAllNotFound keeps it.
    ''' </summary>
    Function AddLinkEgm(egm As EGM, index As Integer, levelname As String, ByRef bwasadded As Boolean) As EGMLink
        Dim newone As EGMLink
        If Not _dict.ContainsKey(egm.PrimaryKey) Then
            newone = New EGMLink
            newone.EGM_Parent = egm
            newone.Link_Parent = Me
            newone.Level = index
            _dict.Add(egm.PrimaryKey, newone)
            DAL.Serv.EGMLinkSv.Inst.SaveObject(newone)
            bwasadded = True
            If EGMLink_List Is Nothing then EGMLink_List = new List(Of EGMLInk)
            EGMLink_List.Add(newone)
        Else
            newone = _dict(egm.PrimaryKey)
            If newone.Level <> index Then
                newone.Level = index
                DAL.Serv.EGMLinkSv.Inst.SaveObjectOneProperty(newone, EGMLink.Prop.Level)
            End If
        End If
        newone.bFound = True
        Return newone
    End Function
    ''' <summary>
    ''' Run this before the AddLinkEgm calls so that only EGMs seen in this pass end up marked as
    ''' found.
    ''' </summary>
    Sub SetallNotFound()
        For Each lk In _dict.Values
            lk.bFound = False
        Next
    End sub
    
    ''' <summary>
    ''' Collects the unmarked links first, because removing dictionary entries while looping over
    ''' its Values would throw. Each collected link is then removed from the dictionary and the list
    ''' and deleted through EGMLinkSv.
    ''' </summary>
    Sub DeleteAllNotFound()
        Dim notfoundlist As New List(Of EGMLink)
        For Each lk In _dict.Values
            If Not lk.bFound Then notfoundlist.Add(lk)
        Next
        For Each lk In notfoundlist
            _dict.Remove(lk.EGM_Parent.PrimaryKey)
            EGMLink_List.Remove(lk)
            DAL.Serv.EGMLinkSv.Inst.Delete(lk)
        Next
    End sub

    Public ReadOnly Property egmElectronicId As String
        Get
            return EGM_Parent?.egmElectronicId
        End Get
    End Property

    Public ReadOnly Property MachineID As String
        Get
            Return EGM_Parent?.machineid
        End Get
    End Property

    Public ReadOnly Property MachineTypeString() As String
        Get
            return EGM_Parent?.MachineTypeString
        End Get
    End Property


    Public ReadOnly Property VenueId() As String
        Get
            return EGM_Parent?.VenueId
        End Get
    End Property

    Public ReadOnly Property Site_ID As Integer
        Get
            return EGM_Parent?.Site_ID
        End Get
    End Property

    Public ReadOnly Property EGM_ID As Integer
        Get
            Return EGM_Parent?.PrimaryKey
        End Get        
    End Property

    Public bFound As Boolean

    ''' <summary>
    ''' Saves only the listed properties and returns a log line. For example, the list LinkName,
    ''' LinkType with a parent egmElectronicId of 123 gives "Saving Link for GMID 123 LinkName
    ''' LinkType".
    ''' </summary>
    Function SaveProperties(lstprop As List(Of String)) As String
        Dim slog = "Saving Link for GMID " & egmElectronicId
        For each sprop In lstprop
            slog &= " " & sprop
        Next
        Serv.SaveObjectWithPropertyList(Me, lstprop)
        return slog
    End Function


End Class
End Namespace
