' Wraps one card-event row read from a DataRow, together with its venue and EGM, and turns it into
' the list of fields the base saver writes to the EbetCardDatas table. Most exposed values are
' read through GetPropvalue using a FieldNames key. SetMVTAmount must run before GetLstFields,
' because it is the only code that sets CardDataType and the amount; otherwise those fields go out
' as their defaults. The parameterless constructor leaves no row, so only the row-based
' constructor can build the field list.
Imports CR.Logging
Imports SQLLib
Imports NMPApp.Ebet
Imports SQLLib.ObjectBased
Public Class EbetCardData
    Inherits Ebet.ObjectsaverBase

#Region "internal declarations"

    ''' <summary>
    ''' Source row. Columns are looked up by FieldNames member name, so the row's column names must
    ''' match the enum names.
    ''' </summary>
    Private _dr As DataRow
    Private _egm As DAL.OBJ.EGM

    Public Property VenueId As String
    ''' <summary>
    ''' Holds the amount in hundredths, because both assignment paths multiply by 100. Nothing means
    ''' no usable amount was found.
    ''' </summary>
    Private _MVTAmount As Double?

    Private _CardDataType As NMPApp.Ebet.SelteToEventTypes
    Private _ReadTime As Date
#End Region 'internal declarations

#Region "constructors"

    Public Sub New(dr As DataRow, venueid As String, egm As DAL.OBJ.EGM)
        _dr = dr
        _egm = egm
        Me.VenueId = venueid
        ' Records when this object was created, not when the event happened; EventTime comes from
        ' the row.
        _ReadTime = Now

    End Sub

    Public Sub New()
        _ReadTime = Now
    End Sub

#End Region 'constructors

#Region "exposed methods"

    Property CardDataType As NMPApp.Ebet.SelteToEventTypes
        Get
            Return _CardDataType
        End Get
        Set(value As NMPApp.Ebet.SelteToEventTypes)
            _CardDataType = value
        End Set
    End Property


    ReadOnly Property ReadTime As Date
        Get
            Return _ReadTime
        End Get
    End Property


    ReadOnly Property EventTime As Date?
        Get
            Return GetPropvalue(FieldNames.EventTime)
        End Get
    End Property
    ''' <summary>
    ''' CardDataType is set from the config before the row check, so it is filled in even when there
    ''' is no row. If the config names FieldNames.DUMMY, the amount is cleared.
    ''' </summary>
    Public Sub SetMVTAmount(efg As DAL.OBJ.EbetConfig, logger As CR.Logging.ALogBase)
        Try
            CardDataType = efg.SelteToEventType
            If _dr IsNot Nothing Then
                Dim fn As FieldNames = efg.AmountField
                If fn = FieldNames.DUMMY Then
                    _MVTAmount = Nothing
                    Return
                End If
                ' Indexing by a column name that is not in the row throws ArgumentException. The
                ' Catch below logs that when a logger is given.
                Dim obj As Object = _dr(fn.ToString)
                If obj Is DBNull.Value Then
                    _MVTAmount = Nothing
                    Return
                Else
                    ' String values are trimmed and keep their sign, so " -5.5 " becomes -550.
                    ' Non-string values take the absolute value first, so -5.5 becomes 550. CLng
                    ' rounds halves to the even number.
                    If obj.GetType Is GetType(String) Then
                        obj = obj.ToString.Trim
                        If IsNumeric(obj) Then
                            Dim d As Double = Double.Parse(obj)
                            _MVTAmount = CLng(d * 100)
                        Else
                            ' On non-numeric input the earlier value of _MVTAmount is kept, not
                            ' cleared.
                            logger.Logindebug("non nummeric amount field " & efg.AmountField.ToString())
                        End If
                    Else 'must be object
                        If IsNumeric(obj) Then
                            _MVTAmount = CLng(Math.Abs(obj * 100))
                        Else
                            logger.Logindebug("non nummeric amount field " & efg.AmountField.ToString())
                        End If
                    End If


                End If

            End If
        Catch ex As Exception
            If logger IsNot Nothing Then logger.LogException("setMVTAmount", ex)
        End Try
    End Sub

#Region "overriden methods"

    Public Overrides ReadOnly Property ShouldInsert As Boolean
        Get
            Return True
        End Get
    End Property

    Public Overrides ReadOnly Property TableName As String
        Get
            Return "EbetCardDatas"
        End Get
    End Property

    ''' <summary>
    ''' With no key object, the base saver gets no primary-key field for this record.
    ''' </summary>
    Public Overrides ReadOnly Property PKObject As FieldnameObject
        Get
            'im going to ignore this record as a filter
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Copies six row columns under their enum names, then adds VenueId, EGM_ID, MVTAmount
    ''' (possibly Nothing), CardDataType and ReadTime. getfno throws if _dr is Nothing.
    ''' </summary>
    Public Overrides Function GetLstFields() As List(Of IFieldnameObject)
        Dim ret As New List(Of IFieldnameObject)
        With ret

            .Add(getfno(FieldNames.EventTime))
            .Add(getfno(FieldNames.Badge))
            .Add(getfno(FieldNames.MemberName))
            .Add(getfno(FieldNames.MachineLocation))
            .Add(getfno(FieldNames.EventCode))
            .Add(getfno(FieldNames.SubType))
            .Add(New FieldnameObject("VenueId", VenueId))
            If _egm IsNot Nothing Then
                ' The EGM must derive from SqlObject to supply its PrimaryKey, otherwise this cast
                ' throws. When no EGM is given, 0 is stored instead.
                .Add(New FieldnameObject("EGM_ID", CType(_egm, SqlObject).PrimaryKey))
            Else
                .Add(New FieldnameObject("EGM_ID", 0))
            End If

            .Add(New FieldnameObject("MVTAmount", _MVTAmount))
            .Add(New FieldnameObject("CardDataType", CardDataType))
            .Add(New FieldnameObject("ReadTime", _ReadTime))

        End With
        Return ret
    End Function

#End Region 'overriden methods
    Public ReadOnly Property MVTAmount As Double?
        Get
            Return _MVTAmount
        End Get
    End Property

#End Region 'exposed methods

#Region "exposed properties"

    Public ReadOnly Property MembName As String
        Get
            Return GetPropvalue(FieldNames.MemberName)
        End Get
    End Property


    Public ReadOnly Property Badge As String
        Get
            Return GetPropvalue(FieldNames.Badge)
        End Get
    End Property

    Public ReadOnly Property MchnLocn As String
        Get
            Return GetPropvalue(FieldNames.MachineLocation)
        End Get
    End Property

    Public ReadOnly Property EventCode As String
        Get
            Return GetPropvalue(FieldNames.EventCode)
        End Get
    End Property

    Public ReadOnly Property SubType As String
        Get
            Return GetPropvalue(FieldNames.SubType)
        End Get
    End Property

#End Region 'exposed properties

#Region "Internal methods"
    Private Function getfno(fn As FieldNames) As FieldnameObject
        ' Builds one field from the row column of the same name, with the raw value as stored in
        ' the row.
        Return New FieldnameObject(fn.ToString, _dr(fn.ToString))
    End Function

#End Region 'Internal methods

#Region "Overriden methods"

	Public Overrides Function ToString() As String
		Dim ret As String = "CardDataType " & CardDataType.ToString
		If EventTime IsNot Nothing Then
			' Only the short date is appended, right after the type name with no space between
			' them.
			ret += EventTime.Value.ToShortDateString
		End If
		ret += " " & MembName
		ret += "  MVTAmount " & _MVTAmount
		ret += "  MchnLocn " & MchnLocn
		ret += " EventCode " & EventCode
		ret += " SubType " & SubType
		Return ret
	End Function
#End Region 'Overriden methods


End Class
