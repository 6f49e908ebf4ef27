' Imports venue ticket records from CSV files for each file connection. Init hands the connection
' settings to the file importer, and every main-thread tick imports new files as GGLogic records
' and removes old archive files at most every 20 minutes. Each imported record is checked for age
' and matched to its ticket-out by barcode and venue. Machine GMIDs are then looked up by machine
' number and venue before the record is saved. AMFileconnection maps the stored connection fields
' onto the importer's settings interface and reads a file's date from its name.
Imports SintDelImport

Partial Public Class ServiceFuncs
    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

    Partial Public Class InputConHandler
        Inherits CR.Logging.LoggingClass

        Partial Public Class FileInputConnecton
            Inherits CR.Logging.LoggingClasswithName
            ''' <summary>
            ''' Settings handed to the importer in Init.
            ''' </summary>
            Private _amcon As AMFileconnection



            ''' <summary>
            ''' Resets the archive-cleanup time to year 1900, so the first RunonMainThread after
            ''' Init deletes old archive files at once.
            ''' </summary>
            Public Sub Init(dtnow As DateTime)
                _fileImporter.Initialise(_amcon)
                _lastDeleteArchiveFiles = New DateTime(1900, 1, 1)
            End Sub

            ''' <summary>
            ''' Each call imports pending files with the same dtnow used for the age checks. Cleanup
            ''' runs once more than 20 minutes have passed since the last run: with the last run at
            ''' 10:00, a call at 10:15 skips it and a call at 10:21 runs it.
            ''' </summary>
            Friend Sub RunonMainThread(dtnow As DateTime)
                _fileImporter.ImportFiles(Of PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic)(dtnow, Function(lst, filename) ProcessImportedGGLogicRecords(lst, dtnow, filename))
                If _lastDeleteArchiveFiles.AddMinutes(20) < dtnow Then
                    _fileImporter.DeleteOldArchiveFiles(dtnow)
                    _lastDeleteArchiveFiles = dtnow
                End If
            End Sub

            ''' <summary>
            ''' Callback for one imported file. Records without RecordedDateTime are logged and
            ''' skipped, records more than 10 hours older than dtnow are skipped silently, and any
            ''' other record is saved only when SI is set. Returns True whatever was saved.
            ''' </summary>
            Private Function ProcessImportedGGLogicRecords(lst As List(Of PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic), dtnow As Date, filename As String) As Boolean
                Dim imported As Integer
                For Each i In lst
                    If i.RecordedDateTime Is Nothing Then
                        LogAlways("GGLogic: " & i.ToString & " has no RecordedDateTime, cannot import")
                    Else

                        ' Example: a record from 01:00 with dtnow at 11:30 is 10.5 hours old and
                        ' skipped, while one from 02:00 is kept.
                        If i.RecordedDateTime.Value.AddHours(10) < dtnow Then Continue For

                        ' Ticket-in records need their ticket-out: the matching one is looked up
                        ' by barcode and venue, and without a match the recorded time is used as
                        ' the ticket-out time.
                        If i.Cmd = NMPApp.Tickets.Commands.TicketIn Then
                            Dim t = DAL.OBJ.TempGlobalGaming.DB.GetTicketoutFromBarcode(Of PMMachineInfoHandler.EGMHolder.ADLHolder.GGLogic)(i.TicketOutBarcode, _VenueId)
                            If t IsNot Nothing Then
                                i.SetTicketOut(t)
                            Else
                                i.TicketOutDateTime = i.RecordedDateTime
                                LogAlways("GGLogic: " & i.ToString & " no matching TicketOut for Barcode VenueId : " & _VenueId & "set it to RecordedDateTime as a guess")
                            End If
                        End If



                        ' The EGM lookups go through SI, so with SI unset nothing is saved and the
                        ' record is logged with the too-old message instead.
                        If SI Is Nothing = False Then


                            ' The in-machine GMID is resolved first and copied to the out side
                            ' when both machine numbers match, which avoids a second lookup.
                            If i.TicketinMachineNo <> "" Then
                                Dim egm = SI._EgmPkGetter.GetegmFromMachineIdAndVenueid(i.TicketinMachineNo, _VenueId)
                                If egm IsNot Nothing Then
                                    i.TicketInGMID = egm.egmElectronicId
                                    If i.TicketOutMachineNo = i.TicketinMachineNo Then
                                        i.TicketOutGMID = i.TicketInGMID
                                    End If
                                Else
                                    LogAlways("GGLogic: " & i.ToString & " but no matching EGM for MachineIn found for VenueId: " & _VenueId)
                                End If

                            End If

                            ' Looked up only when no out GMID has been set by the earlier steps.
                            If i.TicketOutGMID = "" AndAlso i.TicketOutMachineNo <> "" Then
                                Dim egm = SI._EgmPkGetter.GetegmFromMachineIdAndVenueid(i.TicketOutMachineNo, _VenueId)
                                If egm IsNot Nothing Then
                                    i.TicketOutGMID = egm.egmElectronicId
                                Else
                                    LogAlways("GGLogic: " & i.ToString & " but no matching EGM for MachineOut found for VenueId: " & _VenueId)
                                End If
                            End If


                            ' A record with bad GMIDs is only logged, then still counted and
                            ' saved.
                            If i.GMIDsareOk = False Then
                                LogAlways("GMIDs are not OK GGLogic: " & i.ToString)
                            End If

                            ' imported counts saved records only, which feeds the "x of y" log
                            ' line below.
                            imported += 1
                            i.VenueId = _VenueId
                            DAL.OBJ.TempGlobalGaming.DB.SaveObject(i)

                        Else
                            LogAlways("GGLogic: " & i.ToString & " is too old to import")
                        End If
                    End If
                Next
                LogAlways("Imported " & imported & " of " & lst.Count & " GGLogic records from file: " & filename)
                Return True
            End Function

            Public Class AMFileconnection
                Inherits DAL.OBJ.AMConnection
                Implements SintDelImport.ISettings

                ''' <summary>
                ''' Reads the first _8digits_6digits.csv match in the name as yyyyMMddHHmmss. A name
                ''' without that match, or digits that do not form a valid date and time (such as
                ''' month 13), gives the year-1900 placeholder. The match is case-sensitive, so .CSV
                ''' does not match.
                ''' </summary>
                Public Function GetFileDate(sfilename As String) As DateTime
                    ' Example: Filename format "EgmEventData_20250623_145301.csv"
                    ' We need to extract the date and time from the filename
                    Dim pattern As String = "_(\d{8})_(\d{6})\.csv"
                    Dim match As System.Text.RegularExpressions.Match = System.Text.RegularExpressions.Regex.Match(sfilename, pattern)

                    If match.Success Then
                        Dim dateString As String = match.Groups(1).Value ' "yyyyMMdd"
                        Dim timeString As String = match.Groups(2).Value ' "HHmmss"
                        Dim dt As DateTime
                        If DateTime.TryParseExact(dateString & timeString, "yyyyMMddHHmmss", System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt) Then
                            Return dt
                        End If
                    End If
                    Return New DateTime(1900, 1, 1)
                End Function

                ''' <summary>
                ''' Empty when the connection has no file map info or that info has no site.
                ''' </summary>
                Public ReadOnly Property VenueId As String

                    Get
                        If AMCFileMapInfo_Parent IsNot Nothing AndAlso AMCFileMapInfo_Parent.Site_Parent IsNot Nothing Then
                            Return AMCFileMapInfo_Parent.Site_Parent.VenueId
                        Else
                            Return ""
                        End If
                    End Get

                End Property

                Public Shadows Property Delimiter As String = "," Implements ISettings.Delimiter
                ''' <summary>
                ''' Backed by StartLine, so the importer's first line index is the stored start
                ''' line.
                ''' </summary>
                Public Shadows Property FirstLineIndex As Integer Implements ISettings.FirstLineIndex

                Get
                    Return StartLine
                End Get

                Set(value As Integer)
                    StartLine = value
                End Set

                End Property

                Public Overrides Property ImportDirectory As String Implements ISettings.ImportDirectory

                Get
                    Return MyBase.ImportDirectory
                End Get

                Set(value As String)
                    MyBase.ImportDirectory = value
                End Set

                End Property

                ''' <summary>
                ''' Always the Archive folder under the import directory; assigned values are
                ''' discarded.
                ''' </summary>
                Public Shadows Property ArchiveDirectory As String Implements ISettings.ArchiveDirectory

                Get
                    Return IO.Path.Combine(MyBase.ImportDirectory, "Archive")
                End Get

                Set(value As String)

                End Set

                End Property

                Public Shadows Property FilenamePattern As String Implements ISettings.FilenamePattern

                Get
                    Return ImportFilePattern
                End Get

                Set(value As String)
                    ImportFilePattern = value
                End Set

                End Property

                ''' <summary>
                ''' Reports the base AMConnection type rather than this subclass.
                ''' </summary>
                Public Overrides ReadOnly Property GetTypeLookup As Type
                    Get
                        Return GetType(DAL.OBJ.AMConnection)
                    End Get
                End Property


                Public Overrides Property ArchiveDeletionDays As Integer Implements ISettings.ArchiveDeletionDays

                Get
                    Return MyBase.ArchiveDeletionDays
                End Get

                Set(value As Integer)
                    MyBase.ArchiveDeletionDays = value
                End Set

                End Property

                ''' <summary>
                ''' Defaults are one day and 15 minutes unless assigned.
                ''' </summary>
                Public Shadows Property MaximumFileAgeDays As Integer = 1 Implements ISettings.MaximumFileAgeDays
                Public Shadows Property MaxFileAgeMinutes As Integer = 15 Implements ISettings.MaxFileAgeMinutes

            End Class


        End Class

    End Class

End Class
