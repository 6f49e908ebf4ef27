' Imports machine and jackpot-link definitions from delimited text files described by import
' specs, then archives each file. InitRefresh has to load _Lstspec before ImportAllWholeFiles
' runs, because the import sorts and walks that list. For each spec whose directory exists, every
' file matching its extension is read line by line from the spec's start line, and each line is
' handed to UpdateJLCs or UpdateEgmsandEJlevels according to ImportType. After all specs are read,
' ArchiveAll moves each matching file into the spec's archive directory, adding a numbered suffix
' so existing archives are never overwritten.
Imports System.ServiceProcess
Imports Newtonsoft.Json.Linq
Imports NMPApp
Imports NMPDAL
Imports PSDAL

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions
    Implements SULogic.FileClient.IGrandParent
    Implements UpgraderApp.Registration.IRegGrandparent
    Partial Public Class CSVTranslater
        Public Interface IFielddataGetter
            Function GetPk(UniquePath As String, field As String) As Integer
            ReadOnly Property PKName As String
        End Interface
        Public Interface IEgMPKGetter
            ReadOnly Property PKName As String
            Sub GetPkUpdate(msg As NMPApp.ICsvMessage)
            Function FindEGMBy(venueid As String, gmid As String) As DAL.OBJ.EGM
            Function GetegmFromMachineIdAndVenueid(machineid As String, venueid As String) As DAL.OBJ.EGM
            Function GetEGMFromMIdIP(machineid As String, ipaddress As String) As DAL.OBJ.EGM
            Function GetEGMPKFromMachine(machineid As String) As Integer
            Function GetEGMFromMachine(machineid As String) As DAL.OBJ.EGM
        End Interface
    End Class
    Partial Public Class MachineIdImporter2
        Inherits CR.Logging.LoggingClass
        Private _EgmUpdater As EgmUpdater
        Private _EJlUpdater As EJlUpdater
        Private _ControllerUpdater As ControllerUpdater
        Private _JcLinkUpdater As JcLinkUpdater
        Private _Lstspec As List(Of ImportSpecLogic)
        ''' <summary>
        ''' Sentinel date meaning no spec list has been loaded yet.
        ''' </summary>
        Private _lastRefresh As New Date(1900, 1, 1)
        Private _twMachine As MivaLio.STypes.TDWrapper
        Private _twJackpot As MivaLio.STypes.TDWrapper
        ''' <summary>
        ''' Shared across all instances and set on each InitRefresh.
        ''' </summary>
        Private Shared _VenuePrefix As String
        Public Const OPEN_FILE_FAIL As Integer = -999
        Public Sub SetallLinksNofound()
            _JcLinkUpdater.Setallnotfound()

        End Sub
        Public Sub New()
            _EgmUpdater = New EgmUpdater(Me)
            _twMachine = MivaLio.STypes.Discover.GetWrapper(Of ImportSpecLogic.EGMMachine)
            _twJackpot = MivaLio.STypes.Discover.GetWrapper(Of ImportSpecLogic.JackpotLinkMachine)
            _JcLinkUpdater = New JcLinkUpdater(Me)
            _EJlUpdater = New EJlUpdater(Me)
        End Sub
        Public Overrides Property Logger As CR.Logging.ALogBase
            Get
                Return MyBase.Logger
            End Get
            Set(value As CR.Logging.ALogBase)
                MyBase.Logger() = value
            End Set
        End Property

        ''' <summary>
        ''' The first call, while _lastRefresh holds the sentinel, always loads the specs. Later
        ''' calls reload only when _lastRefresh is more than five minutes in the past.
        ''' </summary>
        Public Sub InitRefresh()
            _VenuePrefix = (New NMPApp.AmRegistry).VenuePrefix
            _twMachine = MivaLio.STypes.Discover.GetWrapper(Of ImportSpecLogic.EGMMachine)
            If _lastRefresh = New Date(1900, 1, 1) Then
                _Lstspec = DAL.Serv.ImportSpecSv.Inst.GetChildren(Of ImportSpecLogic)()
            Else
                If _lastRefresh.AddMinutes(5) < Now Then
                    _Lstspec = DAL.Serv.ImportSpecSv.Inst.GetChildren(Of ImportSpecLogic)()
                End If
            End If
        End Sub
        ''' <summary>
        ''' Creates the archive directory if needed and steps the target name until it is unused.
        ''' Failures are logged, and the file stays where it was.
        ''' </summary>
        Private Sub Archivefile(fi As IO.FileInfo, spec As ImportSpecLogic)
            Try
                IO.Directory.CreateDirectory(spec.ArchiveDirectory)
                Dim newfilename As String = IO.Path.Combine(spec.ArchiveDirectory, fi.Name)
                While IO.File.Exists(newfilename)
                    newfilename = GetNewarchivefileName(newfilename)
                End While
                fi.MoveTo(newfilename)
                LogInDebug("archived to " & newfilename)
            Catch ex As Exception
                LogException("error archiving " & fi.Name, ex)
            End Try

        End Sub
        ''' <summary>
        ''' Bumps a trailing numeric "(n)" before the extension, or appends "(1)". Examples:
        ''' report.csv gives report(1).csv, report(3).csv gives report(4).csv, and report(a).csv or
        ''' report().csv gets "(1)" added after the existing brackets.
        ''' </summary>
        Private Function GetNewarchivefileName(path As String) As String
            Dim fi = New System.IO.FileInfo(path)
            Dim newfilename As String = fi.Name.Remove(fi.Name.Length - fi.Extension.Length, fi.Extension.Length)
            Dim str As String = ""
            Dim index As Integer = -1
            If newfilename.EndsWith(")") Then
                index = newfilename.LastIndexOf("(")
                If index <> -1 Then
                    ' Scans only the characters between "(" and the closing ")". Any non-digit
                    ' clears str, so the name is treated as unnumbered.
                    For i As Integer = index + 1 To newfilename.Length - 2
                        If IsNumeric(newfilename(i)) Then
                            str &= newfilename(i)
                        Else
                            str = ""
                            Exit For
                        End If
                    Next
                End If
            End If
            If str = "" Then
                newfilename &= "(1)"
            Else
                If index <> -1 Then
                    newfilename = newfilename.Remove(index)
                End If

                Dim int As Integer = str
                newfilename &= "(" & int + 1 & ")"
            End If
            newfilename &= fi.Extension
            newfilename = IO.Path.Combine(fi.Directory.FullName, newfilename)
            Return newfilename
        End Function


        ''' <summary>
        ''' Any exception stops the remaining specs and skips archiving, and is only logged.
        ''' </summary>
        Public Sub ImportAllWholeFiles()
            Try
                _Lstspec.Sort()
                For Each spec In _Lstspec
                    If IO.Directory.Exists(spec.ImportDirectory) Then
                        If spec.ImportType = ImportTypes.JackpotLink Then
                            ReadWholeFileofAll(spec, AddressOf UpdateJLCs)

                        Else
                            ' Every non-jackpot-link spec resets the link flags before its files
                            ' are read.
                            _JcLinkUpdater.Setallnotfound()
                            ReadWholeFileofAll(spec, AddressOf UpdateEgmsandEJlevels)

                        End If
                    End If
                Next
                ArchiveAll()

            Catch ex As Exception
                LogException("error on import", ex)
            End Try
        End Sub
        ''' <summary>
        ''' Imports one named file. With oneonly, only the first handled line is processed and the
        ''' file is not archived.
        ''' </summary>
        Public Sub ImportAllWholeFile(spec As ImportSpecLogic, filename As String, optional oneonly As Boolean = false)
            Dim fi = New System.IO.FileInfo(filename)
            If fi.Exists Then
                If spec.ImportType = ImportTypes.JackpotLink Then
                    ReadWholeFile(fi, spec, AddressOf UpdateJLCs, oneonly)

                Else
                    ReadWholeFile(fi, spec, AddressOf UpdateEgmsandEJlevels, oneonly)

                End If
                If Not oneonly then
                    Archivefile(fi, spec)

                End if

            Else
                LogInDebug("file does not exist " & fi.FullName)
            End If
        End Sub
        Private Sub ArchiveAll()
            For Each spec In _Lstspec
                If IO.Directory.Exists(spec.ImportDirectory) Then
                    ' Archives every matching file in the import directory, including files that
                    ' were not read.
                    Dim files = New IO.DirectoryInfo(spec.ImportDirectory).GetFiles("*." & spec.FileExtension)
                    For Each fli In files
                        Archivefile(fli, spec)
                    Next
                End If
            Next
        End Sub

        Private Sub ReadWholeFileofAll(spec As ImportSpecLogic, action As Func(Of String, ImportSpecLogic, Integer, Object))
            Dim files = New IO.DirectoryInfo(spec.ImportDirectory).GetFiles("*." & spec.FileExtension)
            For Each fli In files
                ReadWholeFile(fli, spec, action)
            Next
        End Sub
        ''' <summary>
        ''' Line numbers count from zero, and lines below FileStartLine are read but not handed to
        ''' action. A file that cannot be opened is logged and skipped.
        ''' </summary>
        Public Sub ReadWholeFile(fi As IO.FileInfo, spec As ImportSpecLogic, action As Func(Of String, ImportSpecLogic, Integer, Object), Optional oneonly As Boolean = false)

            ImportSpecLogic.EGMMachine._ImportStart = Now
            Dim s As String = ""
            Dim sr As IO.StreamReader = Nothing
            Dim Linecount As Integer
            Try
                sr = (New IO.StreamReader(IO.File.OpenRead(fi.FullName)))

            Catch ex As Exception
                LogException("Readfile2", ex)
                Return
            End Try
            Using sr
            sr.BaseStream.Position = 0
            spec.II.clear()

            ' EJournalLevel imports mark every link machine not found before reading and delete
            ' those still unmarked afterwards. The oneonly early Return skips that delete and the
            ' LastLine save.
            If spec.ImportType = ImportTypes.EJournalLevel Then
                DAL.Serv.JCLinkMachineSv.Inst.MI_SetAllNotfound()
            End If

                While Not sr.EndOfStream
                    s = sr.ReadLine()
                    If Linecount >= spec.FileStartLine Then
                        spec.II.LineHandledCount += 1
                        action.Invoke(s, spec, Linecount)
                        If oneonly Then
                            LogInDebug(spec.II.ToString())
                            ' Returning inside Using still disposes the reader.
                            Return
                        End If
                    End If
                    Linecount += 1
                End While
                If sr.EndOfStream Then
                    spec.LastLine = -1
                    DAL.Serv.ImportSpecSv.Inst.SaveObjectOneProperty(spec, DAL.OBJ.ImportSpec.Prop.LastLine)
                End If
            End Using
            If spec.ImportType = ImportTypes.EJournalLevel Then
                DAL.Serv.JCLinkMachineSv.Inst.MI_deleteAllNotfound()
            End If
            LogInDebug(spec.II.ToString())
        End Sub

    End Class
End Class
