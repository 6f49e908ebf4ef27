' Persists settings objects as values under a key of HKEY_LOCAL_MACHINE that each subclass
' supplies through RegPath. RegLm works property by property: ReadAll and SaveAll have the type
' wrapper walk every property and call back into ActionObject. On read, ActionObject converts
' registry strings to each property's type; on write, it encrypts the properties named in
' EncryptedProperties into binary values. RegAccesslm instead offers typed Read and Write helpers
' whose value name defaults to the calling member's name, and when ShouldWrite is False it holds
' values in two dictionaries until WriteAll flushes them. The site variants tie encryption to
' SiteName, so SiteName has to be loaded before any encrypted value is read or written.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices
Imports MivaLio.Encryption
Imports INT = System.Int32
Imports Microsoft.Win32
Imports System.ComponentModel.DataAnnotations
Imports STR = System.String

Namespace Reg
    Public MustInherit Class RegLm
        Inherits CR.ValidatingObject
        Implements STypes.TDWrapper.IActionDoer
        ''' <summary>
        ''' Passed as the action argument to ActionAllProperties and cast back in ActionObject;
        ''' Write takes the next value, 2.
        ''' </summary>
        Protected Enum RW
            Read = &H1
            Write
        End Enum

        ''' <summary>
        ''' Shared across all RegLm instances, so each kind of key-access failure is logged once per
        ''' process rather than on every read.
        ''' </summary>
        Private Shared _failCreateLogged As Boolean
        Private Shared _failOpenLogged As Boolean

        Protected MustOverride ReadOnly Property RegPath() As STR
        ''' <summary>
        ''' Names of properties stored as encrypted binary values; SaveOne, ReadOne and ActionObject
        ''' all consult this list.
        ''' </summary>
        Protected MustOverride ReadOnly Property EncryptedProperties() As String()
        ' Told of every value written: (reg, value name, before, after, encrypted).
        Public Shared WriteObserver As Action(Of RegLm, String, Object, Object, Boolean)
        Public ReadOnly Property RegistryPath As String
            Get
                Return RegPath
            End Get
        End Property
        Public Sub RefreshSettings()
            ReadAll()
        End Sub

        ''' <summary>
        ''' True only when the key exists and holds at least one value; an empty key, a missing key
        ''' or any exception all count as no settings.
        ''' </summary>
        Public Function HasSettings() As Boolean
            Try
                Dim key = Registry.LocalMachine.OpenSubKey(RegPath, False)
                If key Is Nothing Then Return False
                If key.ValueCount > 0 Then Return True Else Return False
            Catch e As Exception
                Return False
            End Try
        End Function

        Protected Overridable Function GetEncryptedBytes(ByVal value As STR) As Byte()
            Return New NonSiteencrypter().EncryptAsBytes(value)
        End Function

        ''' <summary>
        ''' Returns Nothing when the value is absent. Binary values are decrypted as bytes, and any
        ''' other registry type is decrypted from its string form.
        ''' </summary>
        Protected Overridable Function DecryptFromReg(ByVal KeyName As String) As String
            Dim val = ReadFromReg(KeyName)
            Dim sit As New Encryption.NonSiteencrypter
            If val IsNot Nothing Then
                If val.GetType Is GetType(Byte()) Then
                    Return sit.DecryptBytestoString(CType(val, Byte()))
                Else
                    Return sit.DecryptStringtoString(val.ToString)
                End If

            Else
                Return Nothing
            End If

        End Function
        ''' <summary>
        ''' solved the problem of key not readable after writing to it.
        ''' </summary>
        ''' <param name="defaultvalue">The default value.</param>
        Protected Overridable Function ReadFromReg(ByVal KeyName As String, Optional ByVal defaultvalue As Object = Nothing) As Object
            ' Tries CreateSubKey first, which opens the key with write access and creates it if
            ' absent; only if that throws does it fall back to a read-only OpenSubKey. Each kind
            ' of failure is logged once, and if no key is obtained, defaultvalue is returned just
            ' as for a missing value.
            Dim key As Microsoft.Win32.RegistryKey = Nothing
            Try
                key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath)
            Catch ex As Exception
                If Not _failCreateLogged Then
                    My.Application.Log.WriteEntry("registry CreateSubKey fail " + RegPath + ex.Message)
                    _failCreateLogged = True
                End If
            End Try
            If key Is Nothing Then
                Try
                    key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, False)
                Catch ex As Exception
                    If Not _failOpenLogged Then
                        My.Application.Log.WriteEntry("registry OpenSubKey fail " + RegPath + ex.Message)
                        _failOpenLogged = True
                    End If
                End Try
            End If
            If key IsNot Nothing Then Return key.GetValue(KeyName, defaultvalue) Else Return defaultvalue

        End Function

        ''' <summary>
        ''' Nothing is stored as an empty string, byte arrays as binary, dates through
        ''' CR.DateFMT.GetLongDate and everything else via ToString. Apart from encrypted bytes,
        ''' every value therefore ends up as a string that GetValueFromString later parses back.
        ''' </summary>
        Protected Sub Writetoreg(ByVal KeyName As String, ByVal Value As Object)

            Dim key As RegistryKey = Registry.LocalMachine.CreateSubKey(RegPath)
            ' Captured before SetValue so WriteObserver can be given both the old and the new
            ' value; it is Nothing if the value did not exist yet.
            Dim before = key.GetValue(KeyName)
            If Value IsNot Nothing Then
                If Value.GetType Is GetType(Byte()) Then
                    key.SetValue(KeyName, Value)

                ElseIf Value.GetType Is GetType(Date) Then
                    Dim strval = CR.DateFMT.GetLongDate(CDate(Value))
                    key.SetValue(KeyName, strval)
                Else
                    key.SetValue(KeyName, Value.ToString)

                End If
            Else
                key.SetValue(KeyName, "")
            End If
            ' The observer receives the value read back after the write, not the argument. The
            ' last flag is True only for byte arrays, which is how encrypted properties arrive
            ' here.
            If WriteObserver IsNot Nothing Then WriteObserver(Me, KeyName, before, key.GetValue(KeyName), TypeOf Value Is Byte())

        End Sub
        ''' <summary>
        ''' Loads every property through ActionObject with RW.Read; properties for which ShouldRead
        ''' returns False are left untouched.
        ''' </summary>
        Public Overridable Sub ReadAll()
            STypes.Discover.GetWrapper(Me.GetType).ActionAllProperties(Me, Me, RW.Read)
        End Sub

        ''' <summary>
        ''' Saves one property by name with the same rules as SaveAll: a listed encrypted property
        ''' with a value is stored as encrypted bytes, and a Nothing value falls through to
        ''' Writetoreg, which stores an empty string.
        ''' </summary>
        Public Sub SaveOne(sprop As String)
            Dim oval = STypes.Discover.GetWrapper(Me.GetType).GetValue(sprop, Me)
            If EncryptedProperties.Contains(sprop) AndAlso oval IsNot Nothing Then
                Writetoreg(sprop, GetEncryptedBytes(oval.ToString))
                Return
            End If
            Writetoreg(sprop, oval)

        End Sub
        ''' <summary>
        ''' Callback for ActionAllProperties, run once per property of this object; read-only
        ''' properties are skipped in both directions.
        ''' </summary>
        Sub ActionObject(ByVal pd As System.ComponentModel.PropertyDescriptor, ByVal parentObject As Object, ByVal actiontype As Object) Implements STypes.TDWrapper.IActionDoer.ActionObject
            Dim readOrWrite = CType(actiontype, RW)
            Dim aEncryptProperties As String() = EncryptedProperties
            If Not pd.IsReadOnly Then
                Dim prevaluefromobject As Object
                If readOrWrite = RW.Write Then

                    prevaluefromobject = pd.GetValue(parentObject)
                    If prevaluefromobject Is Nothing Then
                        ' This check comes before the encryption check, so an encrypted property
                        ' with no value is stored as a plain empty string.
                        Writetoreg(pd.Name, "")
                        Return
                    Else
                        If aEncryptProperties.Contains(pd.Name) Then

                            Writetoreg(pd.Name, GetEncryptedBytes(prevaluefromobject.ToString))
                            Return
                        End If
                    End If
                    Writetoreg(pd.Name, prevaluefromobject)

                Else
                    ' Me(pd.Name) calls the default ShouldRead property, which lets subclasses
                    ' exclude properties from loading.
                    If readOrWrite = RW.Read AndAlso Me(pd.Name) Then
                        If aEncryptProperties.Contains(pd.Name) Then

                            pd.SetValue(Me, DecryptFromReg(pd.Name))
                            Return
                        End If
                        ' A value of any type other than string, such as a binary or DWORD value,
                        ' is assigned unchanged.
                        prevaluefromobject = ReadFromReg(pd.Name)
                        If prevaluefromobject IsNot Nothing Then
                            If prevaluefromobject.GetType Is GetType(STR) Then
                                prevaluefromobject = GetValueFromString(pd, CStr(prevaluefromobject))
                            End If
                        Else
                            ' When the value is missing, the property is set to its own current
                            ' value, so whatever it held before is kept.
                            prevaluefromobject = pd.GetValue(parentObject)
                        End If
                        pd.SetValue(Me, prevaluefromobject)

                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Turns a stored string into the property's type. For an Integer property, "42" gives 42,
        ''' while "abc" fails IsNumeric and gives Nothing. Enum and Boolean conversions throw on
        ''' text they cannot parse, and types not listed here come back as the original string.
        ''' </summary>
        Private Function GetValueFromString(ByVal pdesc As PropertyDescriptor, ByVal propval As STR) As Object

            Dim kval As Object = Nothing
            If pdesc.PropertyType.IsEnum Then
                kval = [Enum].Parse(pdesc.PropertyType, propval.ToString)

            ElseIf pdesc.PropertyType Is GetType(INT) Then

                If IsNumeric(propval) Then kval = CType(propval, Integer)

            ElseIf pdesc.PropertyType Is GetType(Long) Then
                If IsNumeric(propval) Then kval = CType(propval, Long)

            ElseIf pdesc.PropertyType Is GetType(Boolean) Then
                kval = CType(propval, Boolean)

            ElseIf pdesc.PropertyType Is GetType(Date) Then
                ' Starts at 1/1/1900, which is the value returned if CR.DateFMT.ConvertLongDate
                ' leaves dval unchanged.
                Dim dval As Date = #1/1/1900#
                CR.DateFMT.ConvertLongDate(propval, dval)
                kval = dval
            Else
                Return propval
            End If
            Return kval


        End Function

        ''' <summary>
        ''' Default property that ActionObject calls as Me(name) to decide whether a property is
        ''' loaded; the base class loads all of them.
        ''' </summary>
        Default Protected Overridable ReadOnly Property ShouldRead(sprop As String) As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>
        ''' Saves every writable property through ActionObject with RW.Write.
        ''' </summary>
        Public Overridable Sub SaveAll()
            STypes.Discover.GetWrapper(Me.GetType).ActionAllProperties(Me, Me, RW.Write)
        End Sub

        ''' <summary>
        ''' Returns the stored value, converted as in ActionObject, without assigning it to the
        ''' property; for a missing plain value it returns the property's current value.
        ''' </summary>
        Public Function ReadOne(sprop As String) As Object
            Dim wrap = STypes.Discover.GetWrapper(Me.GetType)
            Dim oval = wrap.GetValue(sprop, Me)
            Dim pd = wrap.GetPD(sprop)
            If EncryptedProperties.Contains(sprop) Then

                Return DecryptFromReg(sprop)
            Else

                Dim val = ReadFromReg(sprop)
                If val IsNot Nothing Then
                    If val.GetType Is GetType(STR) Then
                        val = GetValueFromString(pd, CStr(val))
                    End If
                Else
                    val = wrap.GetValue(sprop, Me)
                End If
                Return val
            End If

        End Function

    End Class


    ''' <summary>
    ''' Variant of RegLm whose encryption is keyed on SiteName; SiteName itself is stored as a plain
    ''' value so it can be read before anything is decrypted.
    ''' </summary>
    Public MustInherit Class ReglmwithSite
        Inherits RegLm
        Implements MivaLio.Encryption.ISiteNameHolder
        <Required(AllowEmptyStrings:=False, ErrorMessage:="Please enter the Site Name")>
        Public Property SiteName As String Implements ISiteNameHolder.SiteName

        ''' <summary>
        ''' The second argument is an empty string whose value after the call is not used.
        ''' </summary>
        Protected Overrides Function GetEncryptedBytes(ByVal value As String) As Byte()
            Dim throwaway = ""
            Return MivaLio.Encryption.MarCrypt.EncryptAsByte(value, throwaway, SiteName)

        End Function

        ''' <summary>
        ''' Unlike the base version, a missing value gives an empty string rather than Nothing.
        ''' </summary>
        Protected Overloads Overrides Function DecryptFromReg(ByVal KeyName As String) As STR

            Dim val = ReadFromReg(KeyName)
            If val Is Nothing Then Return ""
            Dim pword As String = ""
            If val.GetType Is GetType(Byte()) Then
                Return Encryption.MarCrypt.DecryptasString(val, pword, SiteName)
            Else
                Return Encryption.MarCrypt.DecryptasString(val.ToString, pword, SiteName)
            End If

        End Function

        ''' <summary>
        ''' SiteName is read first because decrypting the encrypted properties depends on it;
        ''' ShouldRead then keeps the property walk from overwriting it.
        ''' </summary>
        Public Overrides Sub ReadAll()

            Dim wrap = STypes.Discover.GetWrapper(Me.GetType)
            ' CStr of a missing value gives Nothing.
            SiteName = CStr(ReadFromReg("SiteName"))
            wrap.ActionAllProperties(Me, Me, RW.Read)

        End Sub

        ''' <summary>
        ''' Excludes SiteName from the property walk, since ReadAll has already set it.
        ''' </summary>
        Default Protected Overrides ReadOnly Property ShouldRead(sprop As String) As Boolean
            Get
                Return sprop <> "SiteName"
            End Get

        End Property


    End Class

    ''' <summary>
    ''' Call-based variant whose SiteName lives in the registry or the cache like any other string,
    ''' and whose encryption goes through a SiteEncrypter built around this object.
    ''' </summary>
    Public MustInherit Class RegwithSite
        Inherits RegAccesslm
        Implements MivaLio.Encryption.ISiteNameHolder
        <Required(AllowEmptyStrings:=False, ErrorMessage:="Please enter the Site Name")>
        Public Property SiteName As STR Implements ISiteNameHolder.SiteName
            Get
                ' With ShouldWrite False, both get and set go through dirObject, so a SiteName
                ' that is set but not yet flushed is still seen here and is written by WriteAll
                ' along with the other values.
                Return ReadString(, "SiteName")
            End Get
            Set(ByVal value As String)
                Write(value, "SiteName")
            End Set
        End Property

        Protected Overloads Overrides Function DecryptFromReg(ByVal KeyName As String) As STR

            Dim val = ReadFromReg(KeyName)
            If val Is Nothing Then Return ""

            Dim crypter As New SiteEncrypter(Me)
            If val.GetType Is GetType(STR) Then
                Return crypter.DecryptStringtoString(val.ToString)
            ElseIf val.GetType Is GetType(Byte()) Then
                Return crypter.DecryptBytestoString(CType(val, Byte()))
            End If

        End Function

        Protected Overrides Function GetEncryptedBytes(ByVal value As STR) As Byte()

            Dim crypter As New SiteEncrypter(Me)
            Return crypter.EncryptAsBytes(value)

        End Function

        ''' <summary>
        ''' Refuses to flush when SiteName is empty and reports why through serr; otherwise it
        ''' writes the plain cached values first, then encrypts and writes the cached plain texts.
        ''' </summary>
        Public Function WriteAll(ByRef serr As STR) As Boolean
            If SiteName = "" Then
                serr = "Please enter a Site Name for encryption purposes"
                Return False
            Else

                For Each s In dirObject.Keys
                    Writetoreg(s, dirObject(s))
                Next
                For Each s In dirobjShouldEncrypt.Keys
                    Dim stoencrypt = dirobjShouldEncrypt(s)
                    Writetoreg(s, GetEncryptedBytes(stoencrypt))
                Next
                Return True
            End If
        End Function

    End Class


    ''' <summary>
    ''' Base for call-based settings classes. Derived properties call the typed Read and Write
    ''' helpers, whose CallerMemberName parameter makes the calling property's name the value name;
    ''' for example, a property Port reads and writes the value "Port".
    ''' </summary>
    Public MustInherit Class RegAccesslm
        Inherits CR.ValidatingObject
        ''' <summary>
        ''' True writes straight to the registry and reads it on every call; False routes writes
        ''' into dirObject and dirobjShouldEncrypt and caches reads until WriteAll runs.
        ''' </summary>
        Public ShouldWrite As Boolean = True

        Private CurrentKey As Microsoft.Win32.RegistryKey

        ''' <summary>
        ''' Cache of plain values by value name, filled by Write, SetObject and cached reads.
        ''' </summary>
        Protected dirObject As Generic.Dictionary(Of STR, Object) = New Generic.Dictionary(Of STR, Object)
        ''' <summary>
        ''' Encrypted values are cached as plain text and only encrypted when WriteAll writes them.
        ''' </summary>
        Protected dirobjShouldEncrypt As Generic.Dictionary(Of STR, STR) = New Generic.Dictionary(Of STR, String)

        Private Shared _failCreateLogged As Boolean
        Private Shared _failOpenLogged As Boolean

        Protected MustOverride ReadOnly Property RegPath() As STR
        Protected MustOverride Function GetEncryptedBytes(ByVal value As STR) As Byte()
        Protected MustOverride Function DecryptFromReg(ByVal KeyName As String) As STR
        ''' <summary>
        ''' Checks only that the key can be opened read-only; the key may still hold no values.
        ''' </summary>
        Public Function RegPathExists() As Boolean
            Dim k = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, False)
            Return If(k Is Nothing, False, True)
        End Function
        ''' <summary>
        ''' solved the problem of key not readable after writing to it.
        ''' </summary>
        Protected Overridable Function ReadFromReg(ByVal KeyName As String) As Object
            ' Same fallback as RegLm.ReadFromReg: CreateSubKey first, then a read-only OpenSubKey,
            ' with each failure logged once. It returns Nothing when neither yields a key or when
            ' the value is missing.
            Dim key As Microsoft.Win32.RegistryKey = Nothing
            Try
                key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath)
            Catch ex As Exception
                If Not _failCreateLogged Then
                    My.Application.Log.WriteEntry("registry CreateSubKey fail " + RegPath + ex.Message)
                    _failCreateLogged = True
                End If
            End Try
            If key Is Nothing Then
                Try
                    key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegPath, False)
                Catch ex As Exception
                    If Not _failOpenLogged Then
                        My.Application.Log.WriteEntry("registry OpenSubKey fail " + RegPath + ex.Message)
                        _failOpenLogged = True
                    End If
                End Try
            End If
            If key IsNot Nothing Then Return key.GetValue(KeyName) Else Return Nothing

        End Function

        ''' <summary>
        ''' In cache mode, a value is read from the registry once and then kept. A missing value is
        ''' cached as Nothing on the first call; on a later call it is read again, and defaultval is
        ''' cached and returned. For example, with no "Port" value, the first Read returns Nothing
        ''' and the second returns defaultval.
        ''' </summary>
        Protected Function Read(ByVal KeyName As String, ByVal defaultval As Object) As Object
            If ShouldWrite Then
                Return ReadFromReg(KeyName)


            Else
                Dim Value As Object
                If Not dirObject.ContainsKey(KeyName) Then
                    Value = ReadFromReg(KeyName)
                    If Not dirObject.ContainsKey(KeyName) Then
                        dirObject.Add(KeyName, Value)
                    End If

                Else
                    If dirObject(KeyName) Is Nothing Then

                        Value = ReadFromReg(KeyName)
                        If Value Is Nothing Then Value = defaultval
                        dirObject(KeyName) = Value
                    Else
                        Value = dirObject(KeyName)

                    End If
                End If
                Return Value
            End If

        End Function

        ''' <summary>
        ''' Cached entries are plain text set by WriteEncrypted, so they are returned without
        ''' decryption; an empty result falls back to defaultval only in cache mode.
        ''' </summary>
        Protected Function ReadEncrypted(Optional defaultval As STR = "", <CallerMemberName>
                Optional ByVal KeyName As STR = Nothing) As STR
            Dim Value As STR = ""
            If ShouldWrite Then
                Return DecryptFromReg(KeyName)

            Else
                If dirobjShouldEncrypt.ContainsKey(KeyName) Then
                    Value = dirobjShouldEncrypt(KeyName)

                Else
                    Value = DecryptFromReg(KeyName)
                End If
                If Value = "" Then Return defaultval
                Return Value
            End If

        End Function

        Protected Function ReadString(Optional defaultval As STR = "", <CallerMemberName>
                Optional ByVal KeyName As STR = Nothing) As STR
            ' CStr of Nothing is Nothing, which compares equal to "" here, so a missing value
            ' returns defaultval.
            Dim Value = CStr(Read(KeyName, defaultval))
            If Value <> "" Then Return Value Else Return defaultval
        End Function


        ''' <summary>
        ''' Default for the date readers when a value is missing or does not match the expected
        ''' format.
        ''' </summary>
        Private Const DateNotSet As Date = #1/1/1900#

        Protected Function ReadLongDate(Optional defaultval As Date = DateNotSet, <CallerMemberName>
                Optional KeyName As STR = Nothing) As Date
            ' Parsed with TryParseExact against CR.DateFMT.LongDate in the invariant culture, the
            ' same pattern WriteLongDate formats with, so any other layout falls back to
            ' defaultval.
            Dim Value = CStr(Read(KeyName, defaultval))
            If Value <> "" Then
                Dim newdateval As Date
                If DateTime.TryParseExact(Value, CR.DateFMT.LongDate, System.Globalization.CultureInfo.InvariantCulture,
                    Globalization.DateTimeStyles.None, newdateval) Then

                    Return newdateval
                Else
                    Return defaultval
                End If

            Else
                Return defaultval
            End If
        End Function

        Protected Function ReadShortDate(Optional defaultval As DateTime = DateNotSet,
          <CallerMemberName> Optional KeyName As STR = Nothing) As Date
            Dim Value = CStr(Read(KeyName, defaultval))
            If Value <> "" Then
                Dim newdateval As Date
                If DateTime.TryParseExact(Value, CR.DateFMT.ShortDate, System.Globalization.CultureInfo.InvariantCulture,
                 Globalization.DateTimeStyles.None, newdateval) Then

                    Return newdateval
                Else
                    Return defaultval
                End If

            Else
                Return defaultval
            End If
        End Function

        ''' <summary>
        ''' Stored as a time-of-day string in CR.DateFMT.ShortTime format; the TimeOfDay of the
        ''' parsed DateTime is returned, and the default is a zero TimeSpan.
        ''' </summary>
        Protected Function ReadShortTime(Optional defaultval As TimeSpan = CType(Nothing, TimeSpan),
          <CallerMemberName> Optional KeyName As STR = Nothing) As TimeSpan
            Dim Value = CStr(Read(KeyName, defaultval))
            If Value <> "" Then
                Dim newdateval As Date
                If DateTime.TryParseExact(Value, CR.DateFMT.ShortTime, System.Globalization.CultureInfo.InvariantCulture,
                 Globalization.DateTimeStyles.None, newdateval) Then

                    Return newdateval.TimeOfDay
                Else
                    Return defaultval
                End If

            Else
                Return defaultval
            End If

        End Function

        ''' <summary>
        ''' Any string that CType cannot turn into a Long, including out-of-range numbers, returns
        ''' defaultval, which is -1 unless another default is given.
        ''' </summary>
        Protected Function ReadLong(Optional defaultval As Long = -1, <CallerMemberName>
                Optional KeyName As STR = Nothing) As Long
            Dim Value = CStr(Read(KeyName, defaultval))
            If Value <> "" Then
                Try
                    Return CType(Value, Long)
                Catch ex As Exception
                    Return defaultval
                End Try
            Else
                Return defaultval
            End If
        End Function

        ''' <summary>
        ''' CType from String accepts "True" and "False" as well as numeric strings, where any
        ''' nonzero number is True; anything else returns the default.
        ''' </summary>
        Protected Function ReadBool(Optional defaulval As Boolean = False,
             <CallerMemberName> Optional KeyName As STR = Nothing) As Boolean
            Dim Value = CStr(Read(KeyName, defaulval))
            If Value <> "" Then
                Try
                    Return CType(Value, Boolean)
                Catch ex As Exception
                    Return defaulval
                End Try
            Else
                Return defaulval
            End If
        End Function
        Protected Overridable Function ReadSingle(Optional defaulval As Single = -1,
                <CallerMemberName>
             Optional KeyName As STR = Nothing) As Single
            Dim Value = CStr(Read(KeyName, defaulval))
            If IsNumeric(Value) Then
                Try
                    Return CType(Value, Single)
                Catch ex As Exception
                    Return defaulval
                End Try
            Else
                Return defaulval
            End If
        End Function
        ''' <summary>
        ''' IsNumeric screens out non-numbers, and the Try catches numbers that do not fit. For
        ''' example, "3000000000" passes IsNumeric but overflows Integer, so -1 is returned unless
        ''' another default is given.
        ''' </summary>
        Protected Overridable Function ReadInt(Optional defaulval As Integer = -1, <CallerMemberName>
                Optional KeyName As STR = Nothing) As INT
            Dim Value = CStr(Read(KeyName, defaulval))
            If IsNumeric(Value) Then
                Try
                    Return CType(Value, Integer)
                Catch ex As Exception
                    Return defaulval
                End Try
            Else
                Return defaulval
            End If
        End Function

        ''' <summary>
        ''' Parses the enum name written by WriteEnum. A missing value gives an empty string,
        ''' Enum.Parse throws, and defaulval is returned.
        ''' </summary>
        Protected Overridable Function ReadEnum(Of t)(
                Optional defaulval As Object = Nothing,
            <CallerMemberName> Optional KeyName As STR = Nothing) As Object
            Dim Value = CStr(Read(KeyName, defaulval))
            Try
                Return CType([Enum].Parse(GetType(t), Value), t)
            Catch ex As Exception
                Return defaulval
            End Try
        End Function

        ''' <summary>
        ''' Inserts or overwrites, so the latest Write for a name is the one WriteAll stores.
        ''' </summary>
        Private Sub SetObject(ByVal keyName As STR, ByVal Value As Object)

            If dirObject.ContainsKey(keyName) Then
                dirObject(keyName) = Value
            Else
                dirObject.Add(keyName, Value)
            End If
        End Sub

        ''' <summary>
        ''' Nothing values are skipped, so a cached entry that still holds Nothing leaves the
        ''' registry unchanged.
        ''' </summary>
        Protected Sub Writetoreg(ByVal KeyName As String, ByVal Value As Object)

            CurrentKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath)
            If Value IsNot Nothing Then CurrentKey.SetValue(KeyName, Value)

        End Sub

        Protected Sub WriteShortTime(ByVal Value As System.TimeSpan, <CallerMemberName>
                                Optional ByVal Keyname As STR = Nothing)
            ' Today + Value yields a DateTime whose time of day is Value; for example, 9:30
            ' becomes today at 09:30, formatted with the pattern ReadShortTime parses.
            Dim strval = Format(Today + Value, CR.DateFMT.ShortTime)
            Write(strval, Keyname)

        End Sub

        Protected Sub WriteLongDate(ByVal Value As Date, <CallerMemberName>
                                Optional ByVal Keyname As STR = Nothing)
            Dim strval = Format(Value, CR.DateFMT.LongDate)
            Write(strval, Keyname)

        End Sub

        Protected Sub WriteShortDate(ByVal Value As Date, <CallerMemberName>
                                 Optional ByVal Keyname As STR = Nothing)
            Dim strval = Format(Value, CR.DateFMT.ShortDate)
            Write(strval, Keyname)

        End Sub


        Protected Sub WriteString(ByVal Value As STR, <CallerMemberName>
                           Optional ByVal Keyname As STR = Nothing)
            Write(Value, Keyname)
        End Sub


        ''' <summary>
        ''' Writes immediately when ShouldWrite is True; otherwise it only records the value for
        ''' WriteAll.
        ''' </summary>
        Protected Sub Write(ByVal Value As STR, <CallerMemberName>
                           Optional ByVal Keyname As STR = Nothing)
            If ShouldWrite Then
                CurrentKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath)
                CurrentKey.SetValue(Keyname, Value)
            Else
                SetObject(Keyname, Value)
            End If

        End Sub

        ''' <summary>
        ''' Stores the enum's name via ToString, which ReadEnum parses back.
        ''' </summary>
        Protected Sub WriteEnum(ByVal Value As Object, <CallerMemberName>
                                 Optional ByVal Keyname As STR = Nothing)
            Write(Value.ToString, Keyname)
        End Sub

        ''' <summary>
        ''' Binary counterpart of Write; in direct mode the value is stored as a binary registry
        ''' value.
        ''' </summary>
        Protected Sub Write(ByVal Value() As Byte, <CallerMemberName>
                            Optional ByVal Keyname As STR = Nothing)

            If ShouldWrite Then
                CurrentKey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(RegPath)
                CurrentKey.SetValue(Keyname, Value)
            Else
                SetObject(Keyname, Value)
            End If

        End Sub

        ''' <summary>
        ''' Keeps the value as a string; encryption happens later, in WriteAll.
        ''' </summary>
        Protected Overridable Sub SetEncryptedObject(ByVal keyName As STR, ByVal Value As Object)
            If dirobjShouldEncrypt.ContainsKey(keyName) Then
                dirobjShouldEncrypt(keyName) = CStr(Value)
            Else
                dirobjShouldEncrypt.Add(keyName, CStr(Value))
            End If

        End Sub


        ''' <summary>
        ''' Writes plain entries first and encrypted ones second; neither dictionary is cleared
        ''' afterward.
        ''' </summary>
        Public Overridable Sub WriteAll()

            For Each s In dirObject.Keys

                Writetoreg(s, dirObject(s))
            Next
            For Each s In dirobjShouldEncrypt.Keys
                Dim stoencrypt = dirobjShouldEncrypt(s)
                Writetoreg(s, GetEncryptedBytes(stoencrypt))
            Next
        End Sub

        ''' <summary>
        ''' In direct mode the value is encrypted and written now; in cache mode the plain text is
        ''' stored, and ReadEncrypted returns it as is.
        ''' </summary>
        Protected Overridable Sub WriteEncrypted(ByVal Value As String, <CallerMemberName>
                        Optional ByVal Keyname As String = Nothing)
            If ShouldWrite Then
                Writetoreg(Keyname, GetEncryptedBytes(Value))
            Else
                SetEncryptedObject(Keyname, Value)
            End If
        End Sub
    End Class


End Namespace
