' Resolves gaming machine records (Overriders.EGMLogic) by primary key, venue, electronic id,
' machine id or IP address, checking in-memory dictionaries first and in some cases falling back
' to DAL service queries. EgmList holds every record sharing one key, kept sorted oldest to newest
' by egmsorter so Last() yields the current record. SiteLogic indexes one site's records by
' electronic id and machine id, keeps the first machine group seen per machine type, creates and
' saves new records from CSV messages, and prunes duplicate records through a caller-supplied
' action. RemoteCopier copies at most one newer file per import spec from its remote directory
' into its import directory. InputConHandler builds socket connections from the configured
' connections, pushes its logger into them, and starts, stops, connects and closes them in list
' order.
Imports System.ServiceProcess
Imports SQLLib

Imports DAL

Imports Newtonsoft.Json
Imports CR.Logging
Imports CR.ThreadClasses
Imports MsgDecoding
Imports SULogic
Imports RevenueLogic
Imports System.IO.Pipes
Imports NMPApp
Imports CyroRo.ServiceFuncs.InputConHandler
Imports QueLogic
Imports CyroRo.ServiceFuncs.HandPayMessageBuilder

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread

    Partial Public Class REgmPkGetter
        Inherits LoggingClass
        Implements CSVTranslater.IEgMPKGetter

        ''' <summary>
        ''' A cache miss loads the record from the database by key, but the result is not put into
        ''' _dictPk here, so repeated misses query again.
        ''' </summary>
        Public Function Getegm(pk As Integer) As Overriders.EGMLogic
            If _dictPk.ContainsKey(pk) Then
                Return _dictPk(pk)
            Else
                Return DAL.Serv.EGMSv.Inst.ZGetoneFrompk(Of Overriders.EGMLogic)(pk)
            End If

        End Function
        Public Function GetDefaultMachinegroup(site As OBJ.Site, mctype As MachineTypes)
            If _sitedict.ContainsKey(site.VenueId) Then
                Return _sitedict(site.VenueId).GetDefaultMachineGroup(mctype)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' Looks only within the named venue's SiteLogic by electronic id and gives the newest
        ''' record there. An unknown venue or id yields Nothing, with no database fallback.
        ''' </summary>
        Public Function FindEGMBy(venueid As String, gmid As String) As OBJ.EGM Implements CSVTranslater.IEgMPKGetter.FindEGMBy
            If _sitedict.ContainsKey(venueid) Then
                Return _sitedict(venueid).Findegm(gmid)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' An empty venueid searches _Machinedict across all sites by machine id. Any other venueid
        ''' restricts the search to that site. Both paths return the newest record, and an unknown
        ''' venue returns Nothing.
        ''' </summary>
        Public Function GetegmFromMachineIdAndVenueid(machineid As String, venueid As String) As OBJ.EGM Implements CSVTranslater.IEgMPKGetter.GetegmFromMachineIdAndVenueid
            If venueid = "" Then
                If _Machinedict.ContainsKey(machineid) Then
                    Return _Machinedict(machineid).Last()
                End If
            ElseIf _sitedict.ContainsKey(venueid) Then
                Return _sitedict(venueid).FindegmFromMachineId(machineid)
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' EgmList.Getegm returns the first, that is the oldest, record whose site has the IP. For
        ''' example, with [A updated 2019, B updated 2021] and an IP on A's site, A is returned;
        ''' with no match, B is returned. An empty ipaddress also ends up returning the newest
        ''' record.
        ''' </summary>
        Public Function GetEGMFromMIdIP(machineid As String, ipaddress As String) As OBJ.EGM Implements CSVTranslater.IEgMPKGetter.GetEGMFromMIdIP
            If _Machinedict.ContainsKey(machineid) Then
                Dim egml As EgmList = _Machinedict(machineid)
                Dim egm As Overriders.EGMLogic = egml.Getegm(ipaddress)
                If egm Is Nothing Then
                    Return egml.Last()
                Else
                    Return egm
                End If
            End If
            Return Nothing
        End Function
        ''' <summary>
        ''' The database fallback sorts with the same comparer as the cache, so both paths agree on
        ''' which record is newest. When no record is found the result is -1 rather than an
        ''' exception.
        ''' </summary>
        Public Function GetEGMPKFromMachine(machineid As String) As Integer Implements CSVTranslater.IEgMPKGetter.GetEGMPKFromMachine
            If _Machinedict.ContainsKey(machineid) Then
                Return CInt(_Machinedict(machineid).Last().PrimaryKey)
            Else
                Dim lst As List(Of Overriders.EGMLogic) = DAL.Serv.EGMSv.Inst.ZGetFromMachineId(Of Overriders.EGMLogic)(machineid)
                If lst.Count = 0 Then
                    _Parent.LogAlways("machineid NOT FOUND GetEGMPKFromMachine " & machineid)
                    Return -1
                Else
                    EgmList.SortList(lst)
                    Return CInt(lst.Last.PrimaryKey)
                End If
            End If
        End Function
        ''' <summary>
        ''' Same lookup as GetEGMPKFromMachine, but it returns the record itself and gives Nothing
        ''' when the machine id is unknown.
        ''' </summary>
        Public Function GetEGMFromMachine(machineid As String) As OBJ.EGM Implements CSVTranslater.IEgMPKGetter.GetEGMFromMachine
            If _Machinedict.ContainsKey(machineid) Then
                Return _Machinedict(machineid).Last()
            Else
                Dim lst As List(Of Overriders.EGMLogic) = DAL.Serv.EGMSv.Inst.ZGetFromMachineId(Of Overriders.EGMLogic)(machineid)
                If lst.Count = 0 Then
                    _Parent.LogAlways("machineid NOT FOUND GetEGMPKFromMachine " & machineid)
                    Return Nothing
                Else
                    EgmList.SortList(lst)
                    Return lst.Last
                End If
            End If
        End Function

        ''' <summary>
        ''' Groups records that share one key. The list is created with one entry and re-sorted by
        ''' egmsorter on every Add and RemoveEgm, so Last() stays the newest.
        ''' </summary>
        Public Class EgmList
            Private _lst As List(Of Overriders.EGMLogic)
#Region "Constr"
            Public Sub New(egm As Overriders.EGMLogic)
                _lst = New List(Of Overriders.EGMLogic)
                _lst.Add(egm)
            End Sub
#End Region
            ''' <summary>
            ''' With an IP, the loop scans in ascending order and returns the oldest matching
            ''' record, not the newest. With an empty IP it returns the newest. It returns Nothing
            ''' when nothing matches or the list is empty.
            ''' </summary>
            Public Function Getegm(ipaddress As String) As Overriders.EGMLogic
                If ipaddress <> "" Then
                    For Each egm In _lst
                        If egm.SiteHasIpaddress(ipaddress) Then
                            Return egm
                        End If
                    Next

                Else
                    If _lst.Count > 0 Then
                        Return _lst.Last
                    End If
                End If
                Return Nothing
            End Function
            ''' <summary>
            ''' Offers each entry with HasData False to the action, which returns the record to
            ''' remove or Nothing. ncount is passed ByRef and shared by the caller across lists.
            ''' Returns True once ncount passes 2 or the list shrinks to one entry. For example,
            ''' starting at 0 with three entries, the first removal makes ncount 1 and leaves two
            ''' entries; the second makes ncount 2 and leaves one entry, so it returns True.
            ''' </summary>
            Friend Function TryAction(action As Func(Of Overriders.EGMLogic, Overriders.EGMLogic), ByRef ncount As Integer) As Boolean
                ' Iterates over a copy because RemoveEgm changes _lst during the loop, which would
                ' break a For Each over _lst itself.
                Dim torem As New List(Of Overriders.EGMLogic)
                For i = 0 To _lst.Count - 1
                    torem.Add(_lst(i))
                Next
                For Each egm In torem
                    If egm.HasData = False Then
                        Dim [rem] As Overriders.EGMLogic = action.Invoke(egm)
                        If [rem] IsNot Nothing Then
                            RemoveEgm([rem])
                            ncount += 1
                            If ncount > 2 Or _lst.Count = 1 Then
                                Return True
                            End If
                        Else
                            ' If the action left the entry in place but it now reports data, its
                            ' timestamps may have changed, so the order is rebuilt.
                            If egm.HasData Then
                                SortMe()
                            End If
                        End If
                    End If

                Next


                Return False
            End Function
            ''' <summary>
            ''' Sorting after every insert keeps Last() correct without any separate sort step.
            ''' </summary>
            Public Sub Add(egm As Overriders.EGMLogic)
                _lst.Add(egm)
                _lst.Sort(New egmsorter)
            End Sub
            ''' <summary>
            ''' IndexOf finds the entry through Equals. A record not in the list is ignored and no
            ''' sort is done.
            ''' </summary>
            Public Sub RemoveEgm(egm As Overriders.EGMLogic)
                Dim ind As Integer = _lst.IndexOf(egm)

                If ind > -1 Then
                    _lst.RemoveAt(ind)
                    _lst.Sort(New egmsorter)
                End If
            End Sub
            ''' <summary>
            ''' SiteLogic.TryActionRemove uses this to skip keys that have only one record.
            ''' </summary>
            Public ReadOnly Property HasMulti As Boolean
                Get
                    Return _lst.Count > 1
                End Get
            End Property


            ''' <summary>
            ''' Returns the older entries, excluding the newest, capped at three. With 5 entries,
            ''' Min(3,2)=2 gives indices 0 to 2. With 2 entries only index 0 is returned. With 1
            ''' entry the upper bound is -1, so the result is empty.
            ''' </summary>
            Public Function GetMultiegms() As List(Of Overriders.EGMLogic)
                Dim retlst As New List(Of Overriders.EGMLogic)
                For i = 0 To Math.Min(_lst.Count - 2, 2)
                    retlst.Add(_lst(i))
                Next
                Return retlst
            End Function
            ''' <summary>
            ''' Returns Nothing on an empty list, where List.Last would throw.
            ''' </summary>
            Public Function Last() As Overriders.EGMLogic
                If _lst.Count > 0 Then
                    Return _lst.Last
                Else
                    Return Nothing
                End If
            End Function
            Friend Sub SortMe()
                _lst.Sort(New egmsorter)
            End Sub
            Friend Shared Sub SortList(lst As List(Of Overriders.EGMLogic))
                lst.Sort(New egmsorter)
            End Sub
            Private Class egmsorter
                Implements IComparer(Of OBJ.EGM)

                ''' <summary>
                ''' The field used to compare is chosen from both x and y. If either updatedTime is
                ''' set (not #1/1/1900#), only updatedTime is compared. Otherwise LastImportFileTime
                ''' is used if either is set, and CreationTime as the last resort. The list is sorted ascending by
                ''' this order, so Last() is the newest entry.
                ''' </summary>
                Public Function Compare(x As DAL.OBJ.EGM, y As DAL.OBJ.EGM) As Integer Implements IComparer(Of OBJ.EGM).Compare
                    ' When only one side has updatedTime set, the other compares as #1/1/1900# and
                    ' so sorts as older. For example, x unset and y set to 2021 gives -1.
                    If x.updatedTime <> #1/1/1900# OrElse y.updatedTime <> #1/1/1900# Then
                        If x.updatedTime > y.updatedTime Then
                            Return 1
                        ElseIf x.updatedTime = y.updatedTime Then
                            Return 0
                        Else
                            Return -1
                        End If
                    ElseIf x.LastImportFileTime <> #1/1/1900# OrElse y.LastImportFileTime <> #1/1/1900# Then
                        If x.LastImportFileTime > y.LastImportFileTime Then
                            Return 1
                        ElseIf x.LastImportFileTime = y.LastImportFileTime Then
                            Return 0
                        Else
                            Return -1
                        End If
                    Else
                        If x.CreationTime > y.CreationTime Then
                            Return 1
                        ElseIf x.CreationTime = y.CreationTime Then
                            Return 0
                        Else
                            Return -1
                        End If
                    End If

                End Function
            End Class
            ''' <summary>
            ''' Lists the entry count and each entry's updatedTime, in sorted order.
            ''' </summary>
            Public Overrides Function ToString() As String
                Dim str As String = ""
                For Each egl In _lst
                    If str <> "" Then str &= ","
                    str &= egl.updatedTime.AusLongDate
                Next
                Return "count " & _lst.Count & " " & str
            End Function

        End Class
        Public Class SiteLogic
            Inherits OBJ.Site

            ''' <summary>
            ''' Holds the first machine group added for each MachineType; later ones of the same
            ''' type are ignored.
            ''' </summary>
            Private _dictMGDefault As New Dictionary(Of MachineTypes, OBJ.MachineGroup)
            ''' <summary>
            ''' Keyed by egmElectronicId; each record is also placed in _dictByMachineid, so the
            ''' same object appears in both.
            ''' </summary>
            Private _dictByGMD As New Dictionary(Of String, EgmList)
            Private _dictByMachineid As New Dictionary(Of String, EgmList)
            Friend parent As REgmPkGetter

            ''' <summary>
            ''' ncount is shared across all of this site's lists, so one call stops after the third
            ''' removal in total, or as soon as any list drops to a single entry.
            ''' </summary>
            Public Function TryActionRemove(action As Func(Of Overriders.EGMLogic, Overriders.EGMLogic)) As Boolean
                Dim ncount As Integer
                For Each egmglist In _dictByGMD.Values
                    If egmglist.HasMulti Then
                        If egmglist.TryAction(action, ncount) Then Return True
                    End If

                Next
                Return False
            End Function
            ''' <summary>
            ''' Sets the back-reference on every group, but only the first group of each type
            ''' becomes the default.
            ''' </summary>
            Public Sub InitAddmg(mg As OBJ.MachineGroup)
                mg.Site_Parent = Me
                If Not _dictMGDefault.ContainsKey(mg.MachineType) Then

                    _dictMGDefault.Add(mg.MachineType, mg)
                End If
            End Sub

            ''' <summary>
            ''' Reports OBJ.Site rather than this subclass, so type-based lookups treat SiteLogic as
            ''' a plain Site.
            ''' </summary>
            Public Overrides ReadOnly Property GetTypeLookup As Type
                Get
                    Return GetType(OBJ.Site)
                End Get
            End Property


            ''' <summary>
            ''' Records with an empty electronic id are not indexed at all, not even by machine id.
            ''' Each EgmList.Add re-sorts, so load order does not matter.
            ''' </summary>
            Public Sub InitAddEgm(egl As Overriders.EGMLogic)
                If egl.egmElectronicId <> "" Then
                    If Not _dictByGMD.ContainsKey(egl.egmElectronicId) Then
                        _dictByGMD.Add(egl.egmElectronicId, New EgmList(egl))
                    Else
                        _dictByGMD(egl.egmElectronicId).Add(egl)
                    End If
                    If Not _dictByMachineid.ContainsKey(egl.MachineID) Then
                        _dictByMachineid.Add(egl.MachineID, New EgmList(egl))
                    Else
                        _dictByMachineid(egl.MachineID).Add(egl)
                    End If
                End If
            End Sub
            ''' <summary>
            ''' Returns the newest record for the machine id within this site, or Nothing.
            ''' </summary>
            Public Function FindegmFromMachineId(machineid As String) As Overriders.EGMLogic
                If _dictByMachineid.ContainsKey(machineid) Then
                    Return _dictByMachineid(machineid).Last()
                End If
                Return Nothing
            End Function
            ''' <summary>
            ''' Returns the newest record for the electronic id, or Nothing.
            ''' </summary>
            Public Function Findegm(gmid As String) As Overriders.EGMLogic
                If _dictByGMD.ContainsKey(gmid) Then
                    Return _dictByGMD(gmid).Last()
                End If
                Return Nothing
            End Function
            ''' <summary>
            ''' Same lookup as the string overload, taking the key from the message's
            ''' egmElectronicId.
            ''' </summary>
            Public Function Findegm(ByVal msg As ICsvMessage) As Overriders.EGMLogic
                If _dictByGMD.ContainsKey(msg.egmElectronicId) Then
                    Return _dictByGMD(msg.egmElectronicId).Last()
                End If
                Return Nothing
            End Function
            ''' <summary>
            ''' The fallback query result is not stored in _dictMGDefault, so each miss queries the
            ''' database again.
            ''' </summary>
            Public Function GetDefaultMachineGroup(mctype As MachineTypes) As OBJ.MachineGroup
                If _dictMGDefault.ContainsKey(mctype) Then

                    Return _dictMGDefault(mctype)
                Else
                    Return DAL.Serv.MachineGroupSv.Inst.MI_GetDefaultForSite(Me, mctype)
                End If
            End Function

            ''' <summary>
            ''' Builds a Slot-type record in this site's default Slot group, with creation time now
            ''' and updatedTime taken from the message. The save must happen before PrimaryKey is
            ''' read so that msg.EgmPk gets the stored key. The new record is not added to this
            ''' site's dictionaries here.
            ''' </summary>
            Friend Function CreatNewEgmSave(msg As ICsvMessage) As Overriders.EGMLogic

                Dim egm As New Overriders.EGMLogic
                egm.egmElectronicId = msg.egmElectronicId
                egm.MachineType = MachineTypes.Slot
                egm.Site_Parent = Me
                egm.interfaceId = msg.interfaceId
                egm.MachineGroup_Parent = GetDefaultMachineGroup(MachineTypes.Slot)
                egm.CreationTime = Now
                egm.updatedTime = msg.updatedTime


                DAL.Serv.EGMSv.Inst.SaveObject(egm)
                msg.EgmPk = egm.PrimaryKey
                Return egm
            End Function
            ''' <summary>
            ''' Empties the three indexes; parent is left as it is.
            ''' </summary>
            Public Sub clear()
                _dictMGDefault.Clear()
                _dictByGMD.Clear()
                _dictByMachineid.Clear()
            End Sub

            ''' <summary>
            ''' Only the electronic-id lists are re-sorted; the machine-id lists are left unchanged.
            ''' </summary>
            Public Sub SortEgmlists()
                For Each egm In _dictByGMD.Values
                    egm.SortMe()
                Next
            End Sub
            ''' <summary>
            ''' Builds a new list from the dictionary values on every read.
            ''' </summary>
            Public ReadOnly Property lst As List(Of EgmList)
                Get
                    Return _dictByGMD.Values.ToList
                End Get
            End Property
        End Class

    End Class

    ''' <summary>
    ''' Init must run before OnworkerThread, otherwise _lst is empty and nothing is copied.
    ''' </summary>
    Public Class RemoteCopier
        Private _parent As ServiceFuncs
        Private _lst As New List(Of ImportSpecLogic)
        Public Sub New(parent As ServiceFuncs)
            _parent = parent
        End Sub
        Public Sub Init()
            _lst = DAL.Serv.ImportSpecSv.Inst.GetAllOf(Of ImportSpecLogic)
        End Sub

        ''' <summary>
        ''' For each spec, the newest archived time becomes the threshold, then one newer remote
        ''' file is copied according to the spec's import type.
        ''' </summary>
        Public Sub OnworkerThread()
            For Each spec In _lst
                spec.LastModificationDate = FindLastArchived(spec)

                If spec.ImportType = ImportTypes.NewEGMsCleanIt Then
                    CopNewegmFiles(spec)
                Else
                    CopyLinkSpecFile(spec)
                End If
            Next
        End Sub
        ''' <summary>
        ''' NewEGMsCleanIt specs compare creation times and the rest compare last-write times,
        ''' matching the copy method used for each type. Subdirectories count because
        ''' GetFileSystemInfos returns them too. A missing archive gives #1/1/1900#, so any remote
        ''' file qualifies.
        ''' </summary>
        Private Function FindLastArchived(spec As ImportSpecLogic) As Date

            Dim lastwrit As Date = #1/1/1900#

            Dim dirarchive As New IO.DirectoryInfo(spec.ArchiveDirectory)
            If dirarchive.Exists Then
                If spec.ImportType = ImportTypes.NewEGMsCleanIt Then
                    For Each fl As IO.FileSystemInfo In dirarchive.GetFileSystemInfos
                        If fl.CreationTime > lastwrit Then lastwrit = fl.CreationTime
                    Next
                Else
                    For Each fl As IO.FileSystemInfo In dirarchive.GetFileSystemInfos
                        If fl.LastWriteTime > lastwrit Then lastwrit = fl.LastWriteTime
                    Next
                End If
            End If
            Return lastwrit
        End Function
        ''' <summary>
        ''' Copies only the first file, in GetFiles order, created after the threshold, overwriting
        ''' any file of the same name, then returns. For example, with the archive's newest at 10:00
        ''' and remote files at 09:00, 11:00 and 12:00, whichever of the last two is enumerated
        ''' first is copied and the other waits for a later pass. GetFiles throws if the remote
        ''' directory does not exist.
        ''' </summary>
        Public Sub CopNewegmFiles(spec As ImportSpecLogic)
            Dim dirinfo As New IO.DirectoryInfo(spec.RemoteDirectory)
            For Each nfile As IO.FileInfo In dirinfo.GetFiles
                If nfile.CreationTime > spec.LastModificationDate Then
                    IO.File.Copy(nfile.FullName, IO.Path.Combine(spec.ImportDirectory, nfile.Name), True)
                    Return
                End If
            Next

        End Sub
        ''' <summary>
        ''' Same single-file copy as CopNewegmFiles, but compares LastWriteTime, which matches how
        ''' FindLastArchived judges non-NewEGMsCleanIt archives.
        ''' </summary>
        Public Sub CopyLinkSpecFile(spec As ImportSpecLogic)
            Dim dirinfo As New IO.DirectoryInfo(spec.RemoteDirectory)
            For Each nfile As IO.FileInfo In dirinfo.GetFiles
                If nfile.LastWriteTime > spec.LastModificationDate Then
                    IO.File.Copy(nfile.FullName, IO.Path.Combine(spec.ImportDirectory, nfile.Name), True)
                    Return
                End If
            Next
        End Sub


    End Class
    Partial Public Class InputConHandler
        Inherits LoggingClass
        Partial Public Class MappingObject
            Implements DecodeSettings.IUnnaceptable
            ''' <summary>
            ''' MappingObject is a plain holder; its string fields start as empty strings so readers
            ''' never see Nothing from these properties.
            ''' </summary>
            Private _MachineOut As String = ""
            Private _CardString As String = ""
            Private _MemberName As String = ""
            Private _MemberId As String = ""
            Private _MachineId As String = ""
            Private _FirstName As String = ""
            Private _LastName As String = ""
            Private _NotifyChars As String = ""
            Private _TimeCreatedString As String = ""
            Private _IsUnaccepdableLength As Boolean
            ''' <summary>
            ''' Defaults to #1/1/1900#, the same "unset" date used by egmsorter and
            ''' FindLastArchived.
            ''' </summary>
            Private _TimeCreated As Date = #1/1/1900#

            Public Property MachineOut As String
                Get
                    Return _MachineOut
                End Get
                Set(value As String)
                    _MachineOut = value
                End Set
            End Property
            Public Property CardString As String
                Get
                    Return _CardString
                End Get
                Set(value As String)
                    _CardString = value
                End Set
            End Property
            Public Property MemberName As String
                Get
                    Return _MemberName
                End Get
                Set(value As String)
                    _MemberName = value
                End Set
            End Property
            Public Property MemberId As String
                Get
                    Return _MemberId
                End Get
                Set(value As String)
                    _MemberId = value
                End Set
            End Property
            Public Property MachineId As String
                Get
                    Return _MachineId
                End Get
                Set(value As String)
                    _MachineId = value
                End Set
            End Property
            Public Property FirstName As String
                Get
                    Return _FirstName
                End Get
                Set(value As String)
                    _FirstName = value
                End Set
            End Property
            Public Property LastName As String
                Get
                    Return _LastName
                End Get
                Set(value As String)
                    _LastName = value
                End Set
            End Property
            Public Property NotifyChars As String
                Get
                    Return _NotifyChars
                End Get
                Set(value As String)
                    _NotifyChars = value
                End Set
            End Property
            Public Property TimeCreatedString As String
                Get
                    Return _TimeCreatedString
                End Get
                Set(value As String)
                    _TimeCreatedString = value
                End Set
            End Property


        End Class
#Region "fields"

        ''' <summary>
        ''' Created in the constructor, so it exists before Init and before any Logger assignment.
        ''' </summary>
        Private _FileMappingHandler As FileInputHandler
        Protected _parent As ServiceFuncs
        ''' <summary>
        ''' Rebuilt by Init; every start, stop, connect, close and logger call walks this list in
        ''' order.
        ''' </summary>
        Protected _lst As New List(Of IStartStop)
#End Region
        Public ReadOnly Property FMappingHandler As FileInputHandler
            Get
                Return _FileMappingHandler
            End Get
        End Property
#Region "Constr"
        Public Sub New(parent As ServiceFuncs)
            _parent = parent
            _FileMappingHandler = New FileInputHandler(Me)
        End Sub

#End Region
#Region "overrirdables"
        ''' <summary>
        ''' Returns the first InputServerSock in the list, or Nothing when only client sockets
        ''' exist.
        ''' </summary>
        Friend ReadOnly Property Serversock As InputServerSock
            Get
                For Each ent In _lst
                    If TypeOf ent Is InputServerSock Then
                        Return ent
                    End If
                Next
                Return Nothing
            End Get
        End Property
        ''' <summary>
        ''' Starts each connection's queue in list order; the function always returns Nothing.
        ''' </summary>
        Public Function StartQue()
            For Each cl In _lst
                cl.StartQueue()
            Next
            Return Nothing
        End Function
        Public Function StopQue()
            For Each cl In _lst
                cl.Stopque()
            Next
            Return Nothing
        End Function
#End Region
        ''' <summary>
        ''' Only the first connection is considered; it receives the message if it is a ClientSock
        ''' or an InputServerSock, and only the server case is logged.
        ''' </summary>
        Public Sub AddTestMessage(msg As String)
            If _lst.Count > 0 Then

                Dim clientsock As ClientSock = TryCast(_lst(0), ClientSock)
                If clientsock IsNot Nothing Then
                    clientsock.AddTestmessage(msg)
                End If
                Dim serversck As InputConHandler.InputServerSock = TryCast(_lst(0), InputServerSock)

                If serversck IsNot Nothing Then
                    serversck.AddTestmessage(msg)
                    _parent.LogInDebug($"added {msg}")
                End If
            End If


        End Sub
#Region "Logging"

        ''' <summary>
        ''' Setting the logger pushes it to every connection now in _lst and to the file handler.
        ''' Connections built later by Init take _logger directly.
        ''' </summary>
        Public Overrides Property Logger As ALogBase
            Get
                Return MyBase.Logger
            End Get
            Set(value As ALogBase)
                MyBase.Logger = value
                For Each item In _lst
                    item.Logger = value
                Next
                _FileMappingHandler.Logger = value
            End Set
        End Property

#End Region

        ''' <summary>
        ''' The order matters: the file handler is initialised, the list is cleared,
        ''' MapItemHolder.Builder is set, connections are built, and only then is Init called on
        ''' those that are ISplitDecoder. Database inputs get no socket; Server socket types become
        ''' InputServerSock and all other socket types become ClientSock.
        ''' </summary>
        Friend Overridable Sub Init()
            _FileMappingHandler.Init()
            _lst.Clear()
            MapItemHolder.Builder = MapBuilder.Inst
            Dim itmcon As InputConHandler.IStartStop
            Dim decoder As ISplitDecoder
            For Each cn As DAL.OBJ.AMConnection In DAL.Serv.AMConnectionSv.Inst.GetConnections(False)
                If cn.InputType <> ConInputTypes.DataBase Then
                    If cn.SocketType = SocketTypes.Server Then
                        itmcon = New InputServerSock(cn, Me)
                    Else
                        itmcon = New ClientSock(cn, Me)
                    End If
                    If itmcon IsNot Nothing Then
                        itmcon.Logger = Me._logger
                        _lst.Add(itmcon)
                    End If

                End If
            Next


            For Each cn As IStartStop In _lst
                decoder = TryCast(cn, ISplitDecoder)
                If decoder IsNot Nothing Then

                    decoder.Init()

                End If

            Next

        End Sub

        ''' <summary>
        ''' Passes the current time on to the file handler, which does the main-thread work.
        ''' </summary>
        Friend Sub RunonMainThread(dtnow As Date)
            _FileMappingHandler.RunonMainThread(dtnow)
        End Sub

        ''' <summary>
        ''' Calls Connect on every connection in order and returns False whatever the outcome.
        ''' </summary>
        Public Function Connect() As Boolean

            For Each lnk In _lst
                lnk.Connect()
            Next
            Return False
        End Function

        ''' <summary>
        ''' Closes each connection in list order; the list itself is kept.
        ''' </summary>
        Public Sub Close()
            For Each lnk In _lst
                lnk.Close()
            Next
        End Sub
    End Class
End Class
