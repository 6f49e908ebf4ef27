' Turns delimited text lines from an import file into machine objects and column descriptions,
' using this spec's delimiter, start line, header index, column list and import type. Each line is
' split on ColDelimiter and its values are matched by position to ImportCol entries. GetEgmMachine
' and GetJackpotLinkMachine copy the matched values into an EGMMachine or a JackpotLinkMachine,
' while the LineCols classes expose each value with its mapping so a column layout can be edited.
' ImportType picks the EGM or jackpot variant throughout. A filled machine then either updates a
' stored EGM through UpdateMachine, which changes only differing fields and appends their property
' names to a list, or fills a new EGM through CopytoEgm.
Imports DAL.OBJ
Imports DAL.Serv
Imports MivaLio
Imports SQLLib
Imports System.IO

Partial Public Class ImportSpecLogic
    Inherits DAL.OBJ.ImportSpec
    ''' <summary>
    ''' Running counters for one import run; the two new-record counters are private and are only
    ''' raised by AddEgm and read by ToString.
    ''' </summary>
    Public Class ImportInfo
        Public LineHandledCount As Integer
        Public LineFailCount As Integer
        Public EGMFoundCount As Integer

        Dim NewEGmCount As Integer
        Dim NewControllerCount As Integer

        ''' <summary>
        ''' Resets all five counters so the same instance can be reused for another run.
        ''' </summary>
        Public Sub clear()
            LineHandledCount = 0
            LineFailCount = 0
            EGMFoundCount = 0
            NewEGmCount = 0
            NewControllerCount = 0
        End Sub

        ''' <summary>
        ''' Sorts a newly created record by its machine type: controllers count separately from
        ''' every other type.
        ''' </summary>
        Friend Sub AddEgm(egm As DAL.OBJ.EGM)
            If egm.MachineType = NMPApp.MachineTypes.Jackpot_Link_Controller Then
                NewControllerCount += 1
            Else
                NewEGmCount += 1
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return "LineHandledCount : " & LineHandledCount & ", LineFailCount : " & LineFailCount & ", EGMFoundCount : " & EGMFoundCount &
                ", NewEGmCount : " & NewEGmCount & ", NewControllerCount : " & NewControllerCount
        End Function
    End Class

    ''' <summary>
    ''' Created on first read of II, so the counters live as long as this spec object.
    ''' </summary>
    Dim _II As ImportInfo
    Public ReadOnly Property II As ImportInfo
        Get
            If _II Is Nothing Then
                _II = New ImportInfo()
            End If
            Return _II
        End Get
    End Property


    ''' <summary>
    ''' True only for line numbers after the last processed line, not before FileStartLine, and
    ''' within maxcount lines of LastLine; e.g. LastLine 10, FileStartLine 1, maxcount 100 accepts
    ''' 11 through 110. Any other value reaches the end of the function and returns the Boolean
    ''' default False.
    ''' </summary>
    Public Function ShouldRead(i As Integer, maxcount As Integer) As Boolean
        If i > LastLine And i >= FileStartLine AndAlso i <= LastLine + maxcount Then
            Return True
        End If
    End Function

    ''' <summary>
    ''' Reports the base ImportSpec type rather than this subclass as the lookup type.
    ''' </summary>
    Public Overrides ReadOnly Property GetTypeLookup As Type
        Get
            Return GetType(DAL.OBJ.ImportSpec)
        End Get
    End Property

    ''' <summary>
    ''' Archive folder is the fixed subfolder ArchiveFiles inside ImportDirectory.
    ''' </summary>
    Public ReadOnly Property ArchiveDirectory As String
        Get
            Return Path.Combine(ImportDirectory, "ArchiveFiles")
        End Get
    End Property

    ''' <summary>
    ''' Holds the most recent line passed to the parsing methods.
    ''' </summary>
    Dim _currentLine As String


#Region "Linecol logic"
    ''' <summary>
    ''' Builds one column wrapper for each configured ImportCol, with no file data; the wrapper
    ''' class follows ImportType, and each wrapper holds the same ImportCol object, so edits through
    ''' it change the spec's own column list.
    ''' </summary>
    Public Function GetlistofLinecols() As List(Of ILineCols)
        Dim lst As New List(Of ILineCols)
        For Each ic In ImportCol_List
            Dim lc As ILineCols
            If ImportType = NMPapp.ImportTypes.EGMimport Then
                lc = New LineColsEGM()
            Else
                lc = New LineColsJackpot()
            End If

            lc.ColIndex = ic.ColIndex
            lc.Importcocol = ic
            lc.ColumnType = ic.ColType

            lst.Add(lc)

        Next
        Return lst
    End Function

    ''' <summary>
    ''' Returns Nothing when no delimiter is set or the line is empty. Chr converts ColDelimiter
    ''' implicitly to a character code, so the setting holds digits, e.g. "44" splits on commas.
    ''' Each value is matched to every ImportCol with the same zero-based index; if several share an
    ''' index, each one is applied and the last one stays on the wrapper.
    ''' </summary>
    Public Function GetEgmMachine(line As String, tw As STypes.TDWrapper, VenuePrefix As String, logger As CR.Logging.LoggingClass) As EGMMachine
        _currentLine = line
        If String.IsNullOrEmpty(ColDelimiter) OrElse String.IsNullOrEmpty(line) Then
            Return Nothing
        End If
        Dim lstlc As New List(Of LineColsEGM)
        Dim vals As String() = line.Split(Chr(ColDelimiter))
        Dim ccount As Integer
        Dim m As New EGMMachine(VenuePrefix, tw)
        For Each Val As String In vals
            Dim lc As New LineColsEGM(Val)
            lstlc.Add(lc)
            For Each ic In ImportCol_List
                If ic.ColIndex = ccount Then
                    lc.Importcocol = ic
                    ' A zero column type is an unmapped column and sets nothing.
                    If ic.ColType Then
                        m.Setvalue(lc, ActiveDescription, ic.ColType, logger)
                    End If
                End If
            Next
            ccount += 1
        Next
        Return m
    End Function

    ''' <summary>
    ''' Same position matching as GetEgmMachine, but the values are applied inline to a
    ''' JackpotLinkMachine; the machine starts active, and only the active column can turn it
    ''' inactive.
    ''' </summary>
    Public Function GetJackpotLinkMachine(line As String, tw As STypes.TDWrapper, VenuePrefix As String, logger As CR.Logging.LoggingClass) As JackpotLinkMachine
        _currentLine = line
        If String.IsNullOrEmpty(ColDelimiter) OrElse String.IsNullOrEmpty(line) Then
            Return Nothing
        End If
        Dim lstlc As New List(Of LineColsJackpot)
        Dim vals As String() = line.Split(Chr(ColDelimiter))
        Dim ccount As Integer
        Dim m As New JackpotLinkMachine(VenuePrefix)
        For Each Val As String In vals
            Dim lc As New LineColsJackpot(Val)
            lstlc.Add(lc)
            For Each ic In ImportCol_List
                If ic.ColIndex = ccount Then
                    lc.Importcocol = ic
                    If ic.ColType Then
                        If ic.ColType = NMPApp.JackpotImportColumns.ActiveInactive Then
                            ' Case-insensitive match against the spec's ActiveDescription; any
                            ' other text, including blank, marks the link inactive.
                            If lc.Coltext.ToUpper() = ActiveDescription.ToUpper() Then
                                m.ActiveInactive = True
                            Else
                                m.ActiveInactive = False
                            End If
                        Else
                            Dim coltype As NMPapp.JackpotImportColumns = ic.ColType
                            If coltype Then
                                ' The column enum's name is passed to the wrapper with the target
                                ' and text; a failure is logged and the rest of the line still
                                ' gets processed.
                                Try
                                    tw.SetValue(coltype.ToString(), m, lc.Coltext)
                                Catch ex As Exception
                                    logger.LogException(" setting properties from  text values " & coltype.ToString(), ex)
                                End Try
                            Else
                                logger.LogAlways(" setting properties from  text value not matched" & ic.ColType)
                            End If
                        End If

                    End If
                End If
            Next
            ccount += 1
        Next
        Return m
    End Function

    ''' <summary>
    ''' Reads the file from the top, counting lines from zero. The header line is captured when the
    ''' count reaches ColumnNameIndex, and the data row is taken at index + FileStartLine, so index
    ''' 0 is the first data row. Returns Nothing when the file is shorter than that.
    ''' </summary>
    Public Function ReadfileLine(path As String, index As Integer, Optional ColList As List(Of DAL.OBJ.ImportCol) = Nothing) As List(Of ILineCols)
        Dim fi As New FileInfo(path)
        Dim i As Integer
        Dim s As String
        Dim colnameline As String = ""
        Using sr As New StreamReader(fi.FullName)
            While Not (sr.EndOfStream)
                s = sr.ReadLine()
                If i = ColumnNameIndex Then
                    colnameline = s
                End If
                ' If the header index is after this row, colnameline is still empty here and every
                ' column name comes out blank.
                If i = index + FileStartLine Then
                    Return GetListOfLinecolsMachine2(s, ColList, colnameline)
                End If
                i += 1
            End While
        End Using
        Return Nothing

    End Function

    ''' <summary>
    ''' Generic core of GetListOfLinecolsMachine2: c is the column enum and t the wrapper class. One
    ''' wrapper is made for each value in the line, holding its text, zero-based index, header name
    ''' at the same position (blank past the header's end), and any ImportCol with that index.
    ''' Unlike GetEgmMachine it does not check for an empty delimiter or line.
    ''' </summary>
    Public Function lGetListOfLinecolsMachine(Of c As Structure, t As {LineColumnsBase(Of c), New})(line As String, Optional ColList As List(Of DAL.OBJ.ImportCol) = Nothing, Optional colnameline As String = Nothing) As List(Of ILineCols)
        _currentLine = line
        Dim lstlc As List(Of ILineCols) = New List(Of ILineCols)()
        Dim vals As String() = line.Split(Chr(Me.ColDelimiter))
        Dim names As String() = New String() {}

        If (Not colnameline Is Nothing) Then
            names = colnameline.Split(Chr(Me.ColDelimiter))
        End If

        ' A missing or empty ColList falls back to the spec's own configured columns.
        If (ColList Is Nothing OrElse ColList.Count = 0) Then
            ColList = Me.ImportCol_List()
        End If

        Dim ccount As Integer = 0
        Dim colname As String = ""

        For Each Val As String In vals
            If names.Count() > ccount Then
                colname = names(ccount)
            Else
                colname = ""
            End If
            Dim iLc = New t() With {
            .Coltext = Val}

            lstlc.Add(iLc)
            iLc.ColIndex = ccount
            iLc.ColumnName = colname

            For Each ic In ColList
                If ic.ColIndex = ccount Then
                    iLc.Importcocol = ic
                End If
            Next

            ccount += 1
        Next

        Return lstlc
    End Function

    ''' <summary>
    ''' Dispatches to the generic parser with the enum and wrapper class that match ImportType.
    ''' </summary>
    Public Function GetListOfLinecolsMachine2(line As String, Optional ColList As List(Of DAL.OBJ.ImportCol) = Nothing, Optional colnameline As String = Nothing) As List(Of ILineCols)
        If ImportType = NMPapp.ImportTypes.EGMimport Then
            Return lGetListOfLinecolsMachine(Of NMPapp.EGMImportColumns, LineColsEGM)(line, ColList, colnameline)
        Else
            Return lGetListOfLinecolsMachine(Of NMPapp.JackpotImportColumns, LineColsJackpot)(line, ColList, colnameline)
        End If
    End Function


    ''' <summary>
    ''' Scans to the header line at ColumnNameIndex and builds columns from it. Any read error is
    ''' returned through serr and yields Nothing; a file with too few lines also yields Nothing,
    ''' with serr untouched.
    ''' </summary>
    Public Function AutoCreateLineColumnsFromFile(path As String, ByRef serr As String) As List(Of DAL.OBJ.ImportCol)
        Dim fi As New FileInfo(path)
        Dim i As Integer
        Dim s As String

        Try
            Using sr As New StreamReader(fi.FullName)
                While Not (sr.EndOfStream)
                    s = sr.ReadLine()
                    If i = ColumnNameIndex Then
                        Return AutoCreateLineColumns(s)
                    End If
                    i += 1
                End While
            End Using
        Catch ex As Exception
            serr = ex.Message
        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Picks the column enum for ImportType and passes the header line to the generic builder.
    ''' </summary>
    Public Function AutoCreateLineColumns(colnameline As String) As List(Of DAL.OBJ.ImportCol)
        If ImportType = NMPapp.ImportTypes.EGMimport Then
            Return lAutoCreateLineColumns(Of NMPapp.EGMImportColumns)(colnameline)
        Else
            Return lAutoCreateLineColumns(Of NMPapp.JackpotImportColumns)(colnameline)
        End If
    End Function


    ''' <summary>
    ''' One value of an import line together with its mapping. The mapping lives in the ImportCol
    ''' held in _icol, which may be shared with the spec's column list, so the setters below write
    ''' through to that shared object. Subclasses supply GetSetColtype to read and write the typed
    ''' column on an ImportCol.
    ''' </summary>
    Public MustInherit Class LineColumnsBase(Of t As Structure)
        Implements ILineCols

        Public Sub New()

        End Sub

        Public Sub New(coltext As String)
            _coltext = coltext
        End Sub

        Protected _coltext As String
        Protected _icol As ImportCol

        Private _ColumnName As String
        Public Property ColumnName As String Implements ILineCols.ColumnName
            Get
                Return _ColumnName
            End Get
            Set(ByVal value As String)
                _ColumnName = value
            End Set
        End Property

        Public Property Importcocol As ImportCol Implements ILineCols.Importcocol
            Get
                Return _icol
            End Get
            Set(value As ImportCol)
                _icol = value
            End Set
        End Property


        Private _ColIndex As Integer
        Public Property ColIndex As Integer Implements ILineCols.ColIndex
            Get
                Return _ColIndex
            End Get
            Set(value As Integer)
                _ColIndex = value
            End Set
        End Property

        ''' <summary>
        ''' Without a mapping, reads are False and writes are dropped.
        ''' </summary>
        Public Property ConvertToInteger As Boolean Implements ILineCols.ConvertToInteger
            Get
                If _icol IsNot Nothing Then
                    Return _icol.ConvertToInteger
                Else
                    Return False
                End If
            End Get
            Set(value As Boolean)
                If _icol IsNot Nothing Then
                    _icol.ConvertToInteger = value
                End If
            End Set
        End Property

        ''' <summary>
        ''' When the mapped column asks for integers and the text is numeric, the text is returned
        ''' rounded to an integer, e.g. "007" gives "7" and "12.0" gives "12"; otherwise it is
        ''' returned as read.
        ''' </summary>
        Public Property Coltext As String Implements ILineCols.Coltext
            Get
                If _icol IsNot Nothing AndAlso _icol.ConvertToInteger AndAlso IsNumeric(_coltext) Then
                    Return CInt(_coltext).ToString()
                End If
                Return _coltext
            End Get
            Set(ByVal value As String)
                _coltext = value
            End Set
        End Property

        ''' <summary>
        ''' Gives the text only for columns mapped to a non-zero type, so unmapped values read as
        ''' blank.
        ''' </summary>
        Public ReadOnly Property ValueString As String Implements ILineCols.ValueString
            Get
                If (_icol IsNot Nothing AndAlso _icol.ColType) Then
                    Return Me.Coltext
                End If
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' With no mapping, the getter returns the enum's default (zero) value.
        ''' </summary>
        Public Overridable Property ColType As t
            Get
                If (_icol IsNot Nothing) Then
                    Return Me.GetSetColtype(_icol)
                Else
                    Return Nothing
                End If
            End Get
            Set(value As t)

                ' Setting the default value removes the mapping. Any other value creates an
                ' ImportCol when none exists, or updates the existing one. Either way the current
                ' ColIndex is copied in, so ColIndex must be set before ColType.
                If (value.Equals(New t())) Then  ' So that if the coltype is blank then we delete the icol
                    _icol = Nothing
                    Exit Property
                End If

                If (_icol Is Nothing) Then  ' create the import col if it  is missing
                    _icol = New ImportCol()
                    _icol.ColIndex = Me.ColIndex()
                    Me.GetSetColtype(_icol) = value
                    Exit Property
                End If

                _icol.ColIndex = Me.ColIndex()
                Me.GetSetColtype(_icol) = value

            End Set
        End Property

        ''' <summary>
        ''' True when the value maps to a non-zero column type.
        ''' </summary>
        Public ReadOnly Property isSet As Boolean Implements ILineCols.isSet
            Get
                Return Not Me.ColType.Equals(New t())
            End Get
        End Property

        ''' <summary>
        ''' Untyped access for code that only sees ILineCols; the setter relies on implicit
        ''' conversion from Object to the column enum.
        ''' </summary>
        Public Property ColumnType As Object Implements ILineCols.ColumnType
            Get
                Return ColType
            End Get
            Set(value As Object)
                ColType = value
            End Set
        End Property

        ''' <summary>
        ''' Lets each subclass read and write the typed ColType field on an ImportCol.
        ''' </summary>
        Protected MustOverride Property GetSetColtype(Icol As ImportCol) As t

    End Class

    ''' <summary>
    ''' EGM column wrapper; its ColType override compares against literal 0 but follows the same
    ''' rules as the base property.
    ''' </summary>
    Public Class LineColsEGM
        Inherits LineColumnsBase(Of NMPapp.EGMImportColumns)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(coltext As String)
            MyBase.New(coltext)
        End Sub

        Protected Overrides Property GetSetColtype(Icol As ImportCol) As NMPapp.EGMImportColumns
            Get
                Return Icol.ColType
            End Get
            Set(value As NMPapp.EGMImportColumns)
                Icol.ColType = value
            End Set
        End Property

        Public Overrides Property ColType As NMPapp.EGMImportColumns
            Get
                If (_icol IsNot Nothing) Then
                    Return Me.GetSetColtype(_icol)
                Else
                    Return 0
                End If
            End Get
            Set(value As NMPapp.EGMImportColumns)

                If (value.Equals(CType(0, NMPapp.EGMImportColumns))) Then  ' So that if the coltype is blank then we delete the icol
                    _icol = Nothing
                    Exit Property
                End If

                If (_icol Is Nothing) Then  ' create the import col if it  is missing
                    _icol = New ImportCol()
                    _icol.ColIndex = Me.ColIndex()
                    Me.GetSetColtype(_icol) = value
                    Exit Property
                End If

                _icol.ColIndex = Me.ColIndex()
                Me.GetSetColtype(_icol) = value

            End Set
        End Property
    End Class

    ''' <summary>
    ''' Jackpot column wrapper; ColType behaviour comes from the base class.
    ''' </summary>
    Public Class LineColsJackpot
        Inherits LineColumnsBase(Of NMPapp.JackpotImportColumns)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(coltext As String)
            MyBase.New(coltext)
        End Sub

        Protected Overrides Property GetSetColtype(Icol As ImportCol) As NMPapp.JackpotImportColumns
            Get
                Return Icol.ColType
            End Get
            Set(value As NMPapp.JackpotImportColumns)
                Icol.ColType = value
            End Set
        End Property
    End Class


    ''' <summary>
    ''' Non-generic view of a line column, so EGM and jackpot wrappers can share one list.
    ''' </summary>
    Public Interface ILineCols
        Property ColIndex As Integer
        Property ColumnName As String
        Property Importcocol As ImportCol
        Property ConvertToInteger As Boolean
        Property Coltext As String
        ReadOnly Property ValueString As String
        ReadOnly Property isSet As Boolean
        Property ColumnType As Object
    End Interface
#End Region

#Region "map Lines to machines"

    ''' <summary>
    ''' Common contract for a parsed line, whether it is a gaming machine or a jackpot link
    ''' controller.
    ''' </summary>
    Public Interface IMachine
        Property Venue_ID As String
        Sub UpdateMachine(egm As EGM, site As Site, mgg As EGMMachine.IMachineGroupGetter, lstprops As List(Of String), ByRef breload As Boolean, logger As CR.Logging.LoggingClass)
        Function GetMT() As NMPapp.MachineTypes
        Sub CopytoEgm(egm As EGM)
        Property GMID As String
        Function GetLevelName(level As Integer) As String
        Function GetMaximum(level As Integer) As Double
    End Interface

    ''' <summary>
    ''' Default machine: active, no level data (GetMaximum 0, GetLevelName Nothing), type 0, and
    ''' update methods that do nothing.
    ''' </summary>
    Public Class MachineBase
        Implements IMachine

        ''' <summary>
        ''' Stored record linked to this parsed machine, used by UpdateLinkname when no EGM is
        ''' passed.
        ''' </summary>
        Public EGM As EGM

        Public Property ActiveInactive As Boolean = True
        ''' <summary>
        ''' Inactive rows and rows without a venue or GMID are rejected.
        ''' </summary>
        Public Overridable ReadOnly Property IsOk As Boolean
            Get
                If Not ActiveInactive Then
                    Return False
                End If
                If Venue_ID = "" OrElse GMID = "" Then
                    Return False
                End If
                Return True
            End Get
        End Property

        Public Overridable Property Venue_ID As String Implements IMachine.Venue_ID

        Public Overridable Property GMID As String Implements IMachine.GMID
        Public Overridable Sub UpdateMachine(egm As EGM, site As Site, mgg As EGMMachine.IMachineGroupGetter, lstprops As List(Of String), ByRef breload As Boolean, logger As CR.Logging.LoggingClass) Implements IMachine.UpdateMachine

        End Sub
        Public Overridable Sub CopytoEgm(egm As EGM) Implements IMachine.CopytoEgm

        End Sub

        ''' <summary>
        ''' Syncs one jackpot level of an EGM with this machine's name and maximum. The dictionary
        ''' is keyed by EGM primary key and level. A missing level is created, saved and added to
        ''' the dictionary only when the name is non-empty; a Nothing name compares equal to "" in
        ''' VB, so it also creates nothing. An existing level is saved only for the fields that
        ''' changed.
        ''' </summary>
        Friend Sub AddUpdateEjl(egm As EGM, dictejl As CR.Dicts.TwokeyDictionary(Of Integer, Integer, EGMJackpotLevel), level As Integer, logger As CR.Logging.LoggingClass)
            If egm Is Nothing Then
                Exit Sub
            End If
            Dim lname = Me.GetLevelName(level)
            Dim max = Me.GetMaximum(level)
            Dim i As EGMJackpotLevel = Nothing

            If Not dictejl.TryGetValue(egm.PrimaryKey, level, i) Then
                If lname <> "" Then
                    i = New EGMJackpotLevel()
                    i.EGM_Parent = egm
                    i.Link_Parent = Nothing
                    i.JackpotLevel = level
                    i.LevelName = lname
                    i.MaxJackpot = max
                    EGMJackpotLevelSv.Inst.SaveObject(i)
                    logger.LogInDebug(egm.ToString & " create new ejl " & i.ToString)
                    dictejl.AddItem(egm.PrimaryKey, level, i)
                End If
                Exit Sub
            Else
                Dim lst As New List(Of String)
                ' Only changed fields go into the property list, so the save writes just those
                ' columns and an unchanged level is not saved.
                If i.LevelName <> lname Then
                    i.LevelName = lname
                    lst.Add(EGMJackpotLevel.Prop.LevelName)
                    logger.LogInDebug(egm.ToString & " ejl updating SAP level name " & i.ToString)
                End If
                If i.MaxJackpot <> max Then
                    i.MaxJackpot = max
                    lst.Add(EGMJackpotLevel.Prop.MaxJackpot)
                    logger.LogInDebug(egm.ToString & " ejl updating MaxJackpot " & i.ToString)
                End If
                If lst.Count > 0 Then
                    EGMJackpotLevelSv.Inst.SaveObjectWithPropertyList(i, lst)
                End If
            End If
        End Sub

        Public Overridable Function GetMT() As NMPapp.MachineTypes Implements IMachine.GetMT
            Return 0
        End Function

        Public Overridable Function GetLevelName(level As Integer) As String Implements IMachine.GetLevelName
            Return Nothing
        End Function
        Public Overridable Function GetMaximum(level As Integer) As Double Implements IMachine.GetMaximum
            Return 0
        End Function

        Public Overridable Function GetLinkType(index As Integer) As NMPapp.LinkTypes
            Return 0
        End Function
    End Class
    ''' <summary>
    ''' Parsed gaming machine row. Column values arrive as text into the public properties through
    ''' Setvalue. UpdateMachine then merges them into a stored EGM, and CopytoEgm fills a new one.
    ''' </summary>
    Public Class EGMMachine
        Inherits MachineBase

        ''' <summary>
        ''' Compares strings through byte buffers while ignoring non-printable positions.
        ''' </summary>
        Private Class Bacompare
            Inherits CR.Bytes.ByteAppender

            Public Sub New(str As String)
                MyBase.New(str)
            End Sub

            ''' <summary>
            ''' Requires equal lengths. Then, at each position where this buffer's byte is printable
            ''' (32 to 126), the other buffer's byte must match; bytes outside that range are not
            ''' compared. UpdateMachine uses this so such byte differences alone do not count as a
            ''' change.
            ''' </summary>
            Public Function CompareReadable(str As String) As Boolean
                Dim b As New CR.Bytes.ByteAppender(str)
                If Length <> b.Length Then
                    Return False
                End If
                Dim bytein As Byte
                For i = 0 To _buff.Length - 1
                    bytein = _buff(i)
                    If b.Buff.Length > i Then
                        If bytein > 31 AndAlso bytein < 127 AndAlso
                            bytein <> b.Buff(i) Then
                            Return False
                        End If
                    Else
                        Return False
                    End If
                Next
                Return True
            End Function
        End Class

        Dim _sitePrefix As String
        Public Sub New(sitePrefix As String, tw As STypes.TDWrapper)
            _sitePrefix = sitePrefix
            _tw = tw
        End Sub

        ''' <summary>
        ''' The active column is compared with ActiveDescription case-insensitively. Any other
        ''' non-zero column passes its enum name, this machine and the text to the wrapper; a
        ''' failure is logged rather than stopping the line.
        ''' </summary>
        Public Sub Setvalue(lc As LineColsEGM, ActiveDescription As String, coltype As NMPapp.EGMImportColumns, logger As CR.Logging.LoggingClass)

            If coltype = NMPapp.EGMImportColumns.DeviceActive_Inactive_Yes_No_ Then
                If lc.Coltext.ToUpper() = ActiveDescription.ToUpper() Then
                    Me.ActiveInactive = True
                Else
                    Me.ActiveInactive = False
                End If
            Else
                If coltype Then
                    Try
                        _tw.SetValue(coltype.ToString(), Me, lc.Coltext)
                    Catch ex As Exception
                        logger.LogException(" setting properties from  text values " & coltype.ToString(), ex)
                    End Try
                Else
                    logger.LogAlways(" setting properties from  text value not matched" & coltype)
                End If
            End If
        End Sub


        Dim _VenueId As String = ""
        Dim _tw As STypes.TDWrapper

        ''' <summary>
        ''' Returns -1 for a non-numeric maximum or a level outside 1 to 4, e.g. SAP_Level_2_Max
        ''' "250.5" gives 250.5 while "" gives -1.
        ''' </summary>
        Public Overrides Function GetMaximum(level As Integer) As Double
            Select Case level
                Case 1
                    If IsNumeric(SAP_Level_1_Max) Then
                        Return CDbl(SAP_Level_1_Max)
                    End If
                Case 2
                    If IsNumeric(SAP_Level_2_Max) Then
                        Return CDbl(SAP_Level_2_Max)
                    End If
                Case 3
                    If IsNumeric(SAP_Level_3_Max) Then
                        Return CDbl(SAP_Level_3_Max)
                    End If
                Case 4
                    If IsNumeric(SAP_Level_4_Max) Then
                        Return CDbl(SAP_Level_4_Max)
                    End If
            End Select
            Return -1
        End Function

        ''' <summary>
        ''' Level 2 reads Link2_ID; every other level falls back to Link1_ID.
        ''' </summary>
        Public Function GetlinkedGMID(level As Integer) As String
            Select Case level
                Case 1
                    Return Link1_ID
                Case 2
                    Return Link2_ID
                Case Else
                    Return Link1_ID
            End Select
        End Function

        Public Property Tag_Number As String
        Public Property Tag_Location As String
        Dim _GMID As String = ""
        Public Overrides Property GMID() As String
            Get
                Return _GMID
            End Get
            Set(value As String)
                _GMID = value
            End Set
        End Property
        Public Property Floor_Number As String = ""
        Public Property Game_Name As String = ""
        Public Property Serial_Number As String = ""
        Public Property Device_Type As String = "EGM"
        ''' <summary>
        ''' The getter prefixes the site prefix when it is missing and stores the result, e.g.
        ''' prefix "AB" and value "12" give "AB12", and later reads return the same. With a
        ''' non-empty prefix an empty value becomes the prefix itself, so the getter never returns
        ''' an empty string.
        ''' </summary>
        Public Overrides Property Venue_ID() As String
            Get
                If Not _VenueId.StartsWith(_sitePrefix) Then
                    _VenueId = _sitePrefix & _VenueId
                End If
                Return _VenueId
            End Get
            Set(value As String)
                _VenueId = value
            End Set
        End Property
        Public Property Game_Type As String = ""
        Public Property SitePk As Integer
        Public Property Link1_Serial As String = ""
        Public Property Link1_ID As String = ""
        Public Property Link1_Name As String = ""
        Public Property Link1_Type As String = ""
        Public Property Link2_Serial As String = ""
        Public Property Link2_ID As String = ""
        Public Property Link2_Name As String = ""
        Public Property Link2_Type As String = ""
        Public Property SAP_Level_1_Name As String = ""
        Public Property SAP_Level_2_Name As String = ""
        Public Property SAP_Level_3_Name As String = ""
        Public Property SAP_Level_4_Name As String = ""
        Public Property Jackpot_Level_1_Name As String = ""
        Public Property Jackpot_Level_2_Name As String = ""
        Public Property Jackpot_Level_3_Name As String = ""
        Public Property Jackpot_Level_4_Name As String = ""
        Public Property SAP_Level_1_Max As String = ""
        Public Property SAP_Level_2_Max As String = ""
        Public Property SAP_Level_3_Max As String = ""
        Public Property SAP_Level_4_Max As String = ""

        ''' <summary>
        ''' 1/1/1900 marks "not yet set"; UpdateMachine replaces it with the time of its first call.
        ''' </summary>
        Public Shared _ImportStart As Date = #1/1/1900#


        ''' <summary>
        ''' Integer form of the SAP maximum, -1 when the text is not numeric or the level is outside
        ''' 1 to 4.
        ''' </summary>
        Public Function GetSAPMax(level As Integer) As Long
            Dim s As String = ""
            Select Case level
                Case 1
                    s = SAP_Level_1_Max
                Case 2
                    s = SAP_Level_2_Max
                Case 3
                    s = SAP_Level_3_Max
                Case 4
                    s = SAP_Level_4_Max
            End Select
            If IsNumeric(s) Then
                Return CLng(s)
            Else
                Return -1
            End If
        End Function

        ''' <summary>
        ''' Levels outside 1 to 4 return Nothing.
        ''' </summary>
        Friend Function GetJackpotLevelName(index As Integer) As String
            Select Case index
                Case 1
                    Return Jackpot_Level_1_Name
                Case 2
                    Return Jackpot_Level_2_Name
                Case 3
                    Return Jackpot_Level_3_Name
                Case 4
                    Return Jackpot_Level_4_Name
            End Select
        End Function

        Public Overrides Function GetLevelName(index As Integer) As String
            Select Case index
                Case 1
                    Return SAP_Level_1_Name
                Case 2
                    Return SAP_Level_2_Name
                Case 3
                    Return SAP_Level_3_Name
                Case 4
                    Return SAP_Level_4_Name
            End Select
        End Function
        ''' <summary>
        ''' Any index other than 1 reads the second link.
        ''' </summary>
        Public Function GetLinkName(index As Integer) As String
            If index = 1 Then
                Return Link1_Name
            Else
                Return Link2_Name
            End If
        End Function

        Public Function GetControllerid(index As Integer) As String
            If index = 1 Then
                Return Link1_ID
            Else
                Return Link2_ID
            End If
        End Function

        ''' <summary>
        ''' Exact, case-sensitive match of the type text; anything else, blank included, gives 0.
        ''' </summary>
        Public Overrides Function GetLinkType(index As Integer) As NMPapp.LinkTypes
            Dim s As String
            If index = 1 Then
                s = Link1_Type
            Else
                s = Link2_Type
            End If
            Select Case s
                Case "LPJS"
                    Return NMPapp.LinkTypes.LPJS
                Case "Random Link"
                    Return NMPapp.LinkTypes.Random_Link
                Case Else
                    Return 0
            End Select
        End Function

        Public Sub UdateLink(index As Integer, lnk As DAL.OBJ.Link)
            If index = 1 Then
                lnk.LinkName = Link1_Name
                lnk.LinkSerial = Link1_Serial
                lnk.LinkType = Link1_Type
            Else
                lnk.LinkName = Link2_Name
                lnk.LinkSerial = Link2_Serial
                lnk.LinkType = Link2_Type
            End If
        End Sub

        Public Interface IMachineGroupGetter
            Function GetDefaultMachineGroup(site As Site, mtype As NMPapp.MachineTypes) As DAL.OBJ.MachineGroup
        End Interface

        ''' <summary>
        ''' Merges this row into a stored EGM. Each changed field is assigned, logged and its
        ''' property name appended to lstprops. breload is set only when the machine id changes.
        ''' </summary>
        Public Overrides Sub UpdateMachine(egm As EGM, site As Site, mgg As IMachineGroupGetter, lstprops As List(Of String), ByRef breload As Boolean, logger As CR.Logging.LoggingClass)
            ' Shared across all instances, so every EGM updated after the first call carries the
            ' same import time.
            If _ImportStart = #1/1/1900# Then
                _ImportStart = Now()
            End If

            ' The import time is always written and listed, even when nothing else changed.
            egm.LastImportFileTime = _ImportStart
            lstprops.Add(EGM.Prop.LastImportFileTime)

            If egm.MachineID <> Floor_Number Then
                logger.LogInDebug(egm.ToString() & " change machine id to  " & Floor_Number)
                egm.MachineID = Floor_Number
                lstprops.Add(EGM.Prop.MachineID)
                breload = True
            End If

            Dim mt = Me.GetMT()
            ' A zero type is skipped. The type changes only when a default group exists for it at
            ' the site; otherwise the EGM keeps its old group and type.
            If mt AndAlso mt <> egm.GroupParentMachineType Then
                logger.LogInDebug(egm.ToString() & " changed machine type to  " & mt)
                Dim mg = mgg.GetDefaultMachineGroup(site, mt)
                If mg IsNot Nothing Then
                    egm.MachineGroup_Parent = mg
                    egm.MachineType = mt
                    lstprops.Add(EGM.Prop.MachineType)
                    lstprops.Add(EGM.Prop.MachineGroup_Parent)
                End If
            End If

            ' A blank game name never clears the stored one, and a value that matches on its
            ' printable bytes is not treated as a change.
            If Game_Name <> "" AndAlso
                    egm.GameName <> Game_Name AndAlso
                        Not New Bacompare(Game_Name).CompareReadable(egm.GameName) Then
                logger.LogInDebug(egm.ToString() & " changed game name " & Game_Name)
                egm.GameName = Game_Name
                lstprops.Add(EGM.Prop.GameName)
            End If
            If Serial_Number <> "" AndAlso egm.SerialNo <> Serial_Number Then
                egm.SerialNo = Serial_Number
                logger.LogInDebug(egm.ToString() & " changed serial no " & Serial_Number)
                lstprops.Add(EGM.Prop.SerialNo)
            End If
            If Game_Type <> "" AndAlso egm.GameType <> Game_Type AndAlso Not New Bacompare(Game_Type).CompareReadable(egm.GameType) Then
                egm.GameType = Game_Type
                logger.LogInDebug(egm.ToString() & " changed Gametype " & Game_Type)
                lstprops.Add(EGM.Prop.GameType)
            End If

            If Tag_Location <> "" AndAlso egm.Tag_Location <> Tag_Location Then
                egm.Tag_Location = Tag_Location
                logger.LogInDebug(egm.ToString() & " changed Tag_Location " & Tag_Location)
                lstprops.Add(EGM.Prop.Tag_Location)
            End If
            ' A non-numeric Tag_Number leaves the stored tag unchanged.
            If IsNumeric(Tag_Number) AndAlso
                    egm.Tag_Number <> CInt(Tag_Number) Then
                egm.Tag_Number = CInt(Tag_Number)
                logger.LogInDebug(egm.ToString() & " changed Tag_Number " & Tag_Number)
                lstprops.Add(EGM.Prop.Tag_Number)
            End If

        End Sub

        ''' <summary>
        ''' Fills a new EGM from this row and clears interfaceId.
        ''' </summary>
        Public Overrides Sub CopytoEgm(egm As EGM)
            egm.interfaceId = ""
            egm.egmElectronicId = GMID
            egm.MachineID = Floor_Number
            egm.GameName = Game_Name
            egm.SerialNo = Serial_Number
            egm.MachineType = Me.GetMT()
            egm.GameType = Game_Type
            ' CInt can still throw on a numeric string that overflows an Integer, so such a tag
            ' also falls back to 0.
            Try
                If IsNumeric(Tag_Number) Then
                    egm.Tag_Number = CInt(Tag_Number)
                Else
                    egm.Tag_Number = 0
                End If
            Catch ex As Exception
                egm.Tag_Number = 0
            End Try

            egm.Tag_Location = Tag_Location

        End Sub

        ''' <summary>
        ''' Enum.TryParse matches Device_Type against member names, case-sensitively, and also
        ''' accepts numeric text; anything else, blank included, gives the EGM type.
        ''' </summary>
        Public Overrides Function GetMT() As NMPapp.MachineTypes
            Dim mt As NMPapp.MachineTypes
            If System.Enum.TryParse(Of NMPapp.MachineTypes)(Device_Type, mt) Then
                Return mt
            Else
                Return NMPapp.MachineTypes.EGM
            End If
        End Function
        ''' <summary>
        ''' Unlike the base check, a floor number is also required.
        ''' </summary>
        Public Overrides ReadOnly Property IsOk As Boolean
            Get
                If Not ActiveInactive Then Return False
                If Venue_ID <> "" AndAlso Floor_Number <> "" AndAlso GMID <> "" Then
                    Return True
                End If
                Return False
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return "MachineType : " & Device_Type.GetNullorvalue & ", Machine Id  : " & Floor_Number.GetNullorvalue &
                ", GMID  : " & GMID.GetNullorvalue & ", Game_Name  : " & Game_Name.GetNullorvalue &
                ", Serial_Number  : " & Serial_Number.GetNullorvalue
        End Function

        ''' <summary>
        ''' Compares only machine id, game name, serial, type and game type; tags, location and
        ''' venue are not compared.
        ''' </summary>
        Public Function IsTheSame(egm As EGM) As Boolean
            If egm.MachineID = Floor_Number AndAlso
                egm.GameName = Game_Name AndAlso egm.SerialNo = Serial_Number AndAlso
                    egm.MachineType = GetMT() AndAlso egm.GameType = Game_Type Then
                    Return True
                End If
            Return False
        End Function

        Public Function MachineTypeChanged(egm As EGM) As Boolean
            If egm.MachineType <> GetMT() Then
                Return True
            Else
                Return False
            End If
        End Function

    End Class

    ''' <summary>
    ''' Parsed jackpot link controller row; its GMID is the link id, and its type is always
    ''' Jackpot_Link_Controller.
    ''' </summary>
    Public Class JackpotLinkMachine
        Inherits MachineBase


        Dim _sitePrefix As String
        Public Sub New(sitePrefix As String)
            _sitePrefix = sitePrefix
        End Sub

        Dim _VenueId As String = ""
        ''' <summary>
        ''' Same prefix handling as EGMMachine.Venue_ID: the getter adds the site prefix when
        ''' missing and stores it.
        ''' </summary>
        Public Overrides Property Venue_ID As String
            Get
                If Not _VenueId.StartsWith(_sitePrefix) Then
                    _VenueId = _sitePrefix & _VenueId
                End If
                Return _VenueId
            End Get
            Set(value As String)
                _VenueId = value
            End Set
        End Property

        ''' <summary>
        ''' Appends the Link property names that changed to lstprop so the caller can save only
        ''' those.
        ''' </summary>
        Public Sub UpdateProperties(level As Integer, lnk As DAL.OBJ.Link, lstprop As List(Of String))
            If lnk.LinkName <> Link_Name Then
                lnk.LinkName = Link_Name
                lstprop.Add(DAL.OBJ.Link.Prop.LinkName)
            End If
            If lnk.LinkType <> Link_Type Then
                lnk.LinkType = Link_Type
                lstprop.Add(DAL.OBJ.Link.Prop.LinkType)
            End If
            If lnk.LinkName <> Link_Name Then
                lnk.LinkName = Link_Name
                lstprop.Add(DAL.OBJ.Link.Prop.LinkName)
            End If
            Dim max = GetMaximum(level)
            If lnk.MaxJackpot <> max Then
                lstprop.Add(DAL.OBJ.Link.Prop.MaxJackpot)
                lnk.MaxJackpot = max
            End If

        End Sub

        ''' <summary>
        ''' A level counts as present when it has a numeric maximum or a non-empty name; e.g.
        ''' Level_2_Maximum "500" with a blank name still counts.
        ''' </summary>
        Friend Function HasLevel(level As Integer) As Boolean
            If GetMaximum(level) > -1 Then
                Return True
            ElseIf GetLevelName(level) <> "" Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Overwrites every link field from this row regardless of current values.
        ''' </summary>
        Public Sub UdateLink(level As Integer, lnk As DAL.OBJ.Link)
            lnk.LinkName = Link_Name
            lnk.LinkSerial = Link_Serial
            lnk.LinkType = Link_Type
            lnk.JackpotLevel = level
            lnk.MaxJackpot = GetMaximum(level)
        End Sub


        ''' <summary>
        ''' Same rules as EGMMachine.GetMaximum, read from the Level_n_Maximum columns: -1 when the
        ''' text is not numeric or the level is outside 1 to 4.
        ''' </summary>
        Public Overrides Function GetMaximum(level As Integer) As Double
            Select Case level
                Case 1
                    If IsNumeric(Level_1_Maximum) Then
                        Return CDbl(Level_1_Maximum)
                    End If
                Case 2
                    If IsNumeric(Level_2_Maximum) Then
                        Return CDbl(Level_2_Maximum)
                    End If
                Case 3
                    If IsNumeric(Level_3_Maximum) Then
                        Return CDbl(Level_3_Maximum)
                    End If
                Case 4
                    If IsNumeric(Level_4_Maximum) Then
                        Return CDbl(Level_4_Maximum)
                    End If
            End Select
            Return -1
        End Function

        Public Overrides Function GetMT() As NMPapp.MachineTypes
            Return NMPapp.MachineTypes.Jackpot_Link_Controller
        End Function

        Public Overrides Function GetLevelName(level As Integer) As String
            Select Case level
                Case 1
                    Return Jackpot_Level_1
                Case 2
                    Return Jackpot_Level_2
                Case 3
                    Return Jackpot_Level_3
                Case 4
                    Return Jackpot_Level_4
            End Select
        End Function

        ''' <summary>
        ''' Fills a new controller record: the link id becomes the electronic id, and game type is
        ''' blanked.
        ''' </summary>
        Public Overrides Sub CopytoEgm(egm As EGM)
            egm.interfaceId = ""
            egm.egmElectronicId = Link_ID
            egm.LinkName = Link_Name
            egm.SerialNo = Link_Serial
            egm.MachineType = NMPapp.MachineTypes.Jackpot_Link_Controller
            egm.GameType = ""
        End Sub
        Public Overrides Property GMID() As String
            Get
                Return Link_ID
            End Get
            Set(value As String)
                Link_ID = value
            End Set
        End Property


        Dim _Link_ID As String = ""
        ''' <summary>
        ''' A trailing "000" marks the link inactive and is removed, e.g. "4521000" stores "4521"
        ''' and sets ActiveInactive to False.
        ''' </summary>
        Public Property Link_ID() As String
            Get
                Return _Link_ID
            End Get
            Set(value As String)
                If value.EndsWith("000") Then
                    ActiveInactive = False
                    _Link_ID = value.Remove(value.Length - 3, 3)
                Else
                    _Link_ID = value
                End If
            End Set
        End Property

        Public Property Link_Type As String
        Public Property Link_Name As String
        Public Property Link_Serial As String
        Public Property Jackpot_Level_1 As String
        Public Property Level_1_Maximum As String
        Public Property Jackpot_Level_2 As String
        Public Property Level_2_Maximum As String
        Public Property Jackpot_Level_3 As String
        Public Property Level_3_Maximum As String
        Public Property Jackpot_Level_4 As String
        Public Property Level_4_Maximum As String


        Public ReadOnly Property Device_Type As String
            Get
                Return "Jackpot Link Controller"
            End Get
        End Property

        ''' <summary>
        ''' Controller version of the merge: moves the record into the controller group when its
        ''' group type differs and a default group exists, always blanks the machine id, and updates
        ''' serial and link name only when the new value is non-empty and different.
        ''' </summary>
        Public Overrides Sub UpdateMachine(egm As EGM, site As Site, mgg As EGMMachine.IMachineGroupGetter, lstprops As List(Of String), ByRef breload As Boolean, logger As CR.Logging.LoggingClass)
            Dim mt = NMPapp.MachineTypes.Jackpot_Link_Controller
            If mt AndAlso mt <> egm.GroupParentMachineType Then
                logger.LogInDebug(egm.ToString & " changed machine type to  " & mt)
                Dim mg = mgg.GetDefaultMachineGroup(site, mt)
                If mg IsNot Nothing Then
                    egm.MachineGroup_Parent = mg
                    egm.MachineType = mt
                    lstprops.Add(EGM.Prop.MachineGroup_Parent)
                    lstprops.Add(EGM.Prop.MachineType)
                End If
            End If
            If Link_Serial <> "" Then
                If egm.SerialNo <> Link_Serial Then
                    egm.SerialNo = Link_Serial
                    logger.LogInDebug(egm.ToString & " changed serial no " & Link_Serial)
                    lstprops.Add(EGM.Prop.SerialNo)
                End If
            End If
            If egm.MachineID <> "" Then
                egm.MachineID = ""
                logger.LogInDebug(egm.ToString & " changed Machine id to blank ")
                lstprops.Add(EGM.Prop.MachineID)
            End If
            If Link_Name <> "" Then
                If egm.LinkName <> Link_Name Then
                    egm.LinkName = Link_Name
                    logger.LogInDebug(egm.ToString & " changed LinkName " & Link_Name)
                    lstprops.Add(EGM.Prop.LinkName)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Unlike UpdateMachine, this saves the link name immediately, and only when it differs;
        ''' with no EGM passed it falls back to the EGM field and does nothing when that is also
        ''' Nothing.
        ''' </summary>
        Public Sub UpdateLinkname(logger As CR.Logging.LoggingClass, Optional egm As EGM = Nothing)
            If egm Is Nothing Then
                egm = Me.EGM
            End If
            If egm IsNot Nothing Then
                If egm.LinkName <> Link_Name Then
                    egm.LinkName = Link_Name
                    logger.LogInDebug("Saving linkName " & Link_Name & " " & egm.ToString)
                    DAL.Serv.EGMSv.Inst.SaveObjectOneProperty(egm, EGM.Prop.LinkName)
                End If
            End If
        End Sub

        Public Overrides Function ToString() As String
            Return "MachineType : " & Device_Type.GetNullorvalue & ", GMID  : " & GMID.GetNullorvalue & ", Active  : " & ActiveInactive.ToString.GetNullorvalue & ", Link_Name : " & Link_Name.GetNullorvalue
        End Function

        ''' <summary>
        ''' The index is ignored, since a controller has one link type.
        ''' </summary>
        Public Overrides Function GetLinkType(index As Integer) As NMPapp.LinkTypes
            Dim s As String
            s = Link_Type
            Select Case s
                Case "LPJS"
                    Return NMPapp.LinkTypes.LPJS
                Case "Random Link"
                    Return NMPapp.LinkTypes.Random_Link
                Case Else
                    Return 0
            End Select
        End Function
    End Class

#End Region


End Class
