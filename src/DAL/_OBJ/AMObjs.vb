Imports SQLLib
Imports SQLLib.ObjectBased
Imports NMPApp.Trax
Imports NMPApp.Ebet
Imports NMPApp

Namespace OBJ
''' <summary>
''' A header key/value pair stored in the AMConHeaders table and linked to both an AMConnection and
''' a Site. Reads and writes go through the shared AMConHeaderSv instance returned by Srv.
''' </summary>
Public Class AMConHeader
    Inherits SQLLib.SqlObject

    ''' <summary>
    ''' Shared across every AMConHeader. It is built on first use by Prop and then reused, so all
    ''' instances hand out the same property-name strings.
    ''' </summary>
    Private Shared _Prop As lProp
    Private _Site_Parent As Site

    Public Sub New()

    End Sub

#Region "Properties"

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "AMConHeaders"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "AMConHeader_ID"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Lazy creation: the first call builds the lProp and later calls return that same object. Code
    ''' that passes Prop fields to SaveProperty depends on these strings matching the property
    ''' names.
    ''' </summary>
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property

    Protected _HeaderKey As String

    Public Overridable Property HeaderKey() As String
        Get
            Return _HeaderKey
        End Get
        Set(ByVal value As String)
            _HeaderKey = value
        End Set
    End Property

    Protected _HeaderValue As String

    Public Overridable Property HeaderValue() As String
        Get
            Return _HeaderValue
        End Get
        Set(ByVal value As String)
            _HeaderValue = value
        End Set
    End Property

    Protected _AMConnection_Parent As AMConnection

    Public Overridable Property AMConnection_Parent() As AMConnection
        Get
            Return _AMConnection_Parent
        End Get
        Set(ByVal value As AMConnection)
            _AMConnection_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' Site_Parent is the only setter in this class that calls OnValueChanged. The name it passes
    ''' matches lProp.Site_Parent, so listeners see the same key used for saving, while changes to
    ''' HeaderKey, HeaderValue or AMConnection_Parent raise nothing.
    ''' </summary>
    Public Property Site_Parent As Site
        Get
            Return _Site_Parent
        End Get
        Set(value As Site)
            _Site_Parent = value
            OnValueChanged("Site_Parent")
        End Set
    End Property

#Region "Database"

    Public Shared ReadOnly Property Srv() As Serv.AMConHeaderSv
        Get
            Return Serv.AMConHeaderSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Writes every mapped property of this row through the service singleton. Use SaveProperty
    ''' when only one column changed.
    ''' </summary>
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    ''' <summary>
    ''' sprop is expected to be one of the lProp strings, for example AMConHeader.Prop.HeaderValue,
    ''' so only that column is written.
    ''' </summary>
    Public Sub SaveProperty(ByVal sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
#End Region

    ''' <summary>
    ''' Gives the parent connection's AMName, or an empty string when no connection is assigned.
    ''' Display code therefore always gets text, never Nothing.
    ''' </summary>
    Public ReadOnly Property ConnectionName As String
        Get
            If AMConnection_Parent IsNot Nothing Then
                Return AMConnection_Parent.AMName
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Each field's value equals its own name and the name of the matching property. Passing these
    ''' fields, instead of typed literals, keeps the names used by SaveProperty and OnValueChanged
    ''' in one place.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase

        Public HeaderKey As String = "HeaderKey"
        Public HeaderValue As String = "HeaderValue"
        Public AMConnection_Parent As String = "AMConnection_Parent"
        Public Site_Parent As String = "Site_Parent"

    End Class

End Class

''' <summary>
''' Links a SelteToEventType to one EbetEventCode. It also records which FieldNames member supplies
''' the amount and which supplies the bar code, and saves through the EbetConfigSv singleton.
''' </summary>
Public Class EbetConfig
    Inherits SQLLib.SqlObject

    Private Shared _Prop As lProp
    Private _AmountField As FieldNames
    Private _BarCodeField As FieldNames

#Region "Properties"

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "EbetConfigs"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "EbetConfig_ID"
        End Get
    End Property
#End Region

    ''' <summary>
    ''' A new config starts with AmountField set to FieldNames.Amount. BarCodeField is not set here,
    ''' so it keeps the enum's zero value until assigned.
    ''' </summary>
    Public Sub New()
        AmountField = FieldNames.Amount
    End Sub

    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property

    Public Property AmountField As FieldNames
        Get
            Return _AmountField
        End Get
        Set(value As FieldNames)
            _AmountField = value
        End Set
    End Property

    Public Property BarCodeField As FieldNames
        Get
            Return _BarCodeField
        End Get
        Set(value As FieldNames)
            _BarCodeField = value
        End Set
    End Property

    ''' <summary>
    ''' Held as a Short and only read through the enum-typed property below. That property has no
    ''' setter, so this class offers no public way to change it.
    ''' </summary>
    Protected _SelteToEventType As Short

    Public Overridable ReadOnly Property SelteToEventType() As SelteToEventTypes
        Get
            ' CType from Short to an enum does no range check. A stored number with no matching
            ' SelteToEventTypes member is returned as that raw number.
            Return CType(_SelteToEventType, SelteToEventTypes)
        End Get
    End Property

    Protected _EbetEventCode_Parent As EbetEventCode

    Public Overridable Property EbetEventCode_Parent() As EbetEventCode
        Get
            Return _EbetEventCode_Parent
        End Get
        Set(ByVal value As EbetEventCode)
            _EbetEventCode_Parent = value
        End Set
    End Property

#Region "Database"

    Public Shared ReadOnly Property Srv() As Serv.EbetConfigSv
        Get
            Return Serv.EbetConfigSv.Inst
        End Get
    End Property

    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    Public Sub SaveProperty(ByVal sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
#End Region

    ''' <summary>
    ''' Read-through to the parent code's DBVal. With no parent assigned it returns 0, so a missing
    ''' parent and a real code of 0 look the same to callers.
    ''' </summary>
    Public Overridable ReadOnly Property EventCode() As Double
        Get
            If _EbetEventCode_Parent IsNot Nothing Then
                Return _EbetEventCode_Parent.DBVal
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same rule as EventCode: the parent's SubType, or 0 when no parent is linked.
    ''' </summary>
    Public Overridable ReadOnly Property SubType() As Double
        Get
            If _EbetEventCode_Parent IsNot Nothing Then
                Return _EbetEventCode_Parent.SubType
            Else
                Return 0
            End If
        End Get
    End Property

    Public Class lProp
        Inherits PropListBase

        Public SelteToEventType As String = "SelteToEventType"
        Public EbetEventCode_Parent As String = "EbetEventCode_Parent"
        Public BarCodeField As String = "BarCodeField"
        Public AmountField As String = "AmountField"

    End Class

End Class

''' <summary>
''' One entry from the event code list: a numeric code, a numeric sub type, and short and long
''' descriptions. Through IOBJwithdbval, other code reads and writes the event code as DBVal.
''' </summary>
Public Class EbetEventCode
    Inherits SQLLib.SqlObject
    Implements CR.DoubleWrapper.IOBJwithdbval

    Private Shared _Prop As lProp
    Protected _EventCode As Double
    Protected _SubType As Double
    Protected _ShortDesc As String
    Protected _LongDesc As String

#Region "Properties"

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "EbetEventCodes"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "EbetEventCode_ID"
        End Get
    End Property
#End Region

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Parses one comma-separated line laid out as code,subtype,short,long. Problems are appended
    ''' to serr instead of thrown, so callers must check serr afterwards, and fields whose part is
    ''' missing or not numeric keep their earlier values. Example: "12,3,Win,Winning bet" sets 12,
    ''' 3, "Win" and "Winning bet" and leaves serr unchanged. "12,3" sets the code and sub type and
    ''' appends " bad array count" twice. A line with no comma appends it three times and changes
    ''' nothing.
    ''' </summary>
    Public Sub setline(sline As String, ByRef serr As String)
        ' A plain split that does not handle quotes. A comma inside a description shifts every
        ' later part, and parts after the fourth are ignored.
        Dim a = sline.Split(",")
        If a.Count > 1 Then
            If IsNumeric(a(0)) Then
                ' The IsNumeric test above guards this implicit string-to-Double conversion, which
                ' would otherwise throw on text such as "abc".
                _EventCode = a(0)
            Else
                serr &= " no numeric event code"
            End If
        Else
            serr &= " bad array count"
        End If
        ' The sub type is only read when the line has at least two parts. With a single part the
        ' error was already recorded once above, so no extra message is added here.
        If a.Count > 1 Then
            If IsNumeric(a(1)) Then
                _SubType = a(1)
            Else
                serr &= " no numeric sub type"
            End If
        End If
        ' The short description is taken as-is, without trimming, so a leading space after the
        ' comma stays in the value.
        If a.Count > 2 Then
            _ShortDesc = a(2)
        Else
            serr &= " bad array count"
        End If
        If a.Count > 3 Then
            _LongDesc = a(3)
        Else
            serr &= " bad array count"
        End If
    End Sub

    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property

    Public Overrides Function Equals(obj As Object) As Boolean
        Return MyBase.Equals(obj)

    End Function

#Region "PeroperteeDBVAL Syype"
    ''' <summary>
    ''' DBVal is the interface view of _EventCode, so setting DBVal changes the event code itself.
    ''' EbetConfig.EventCode reads the code through this property.
    ''' </summary>
    Public Overridable Property DBVal As Double Implements CR.DoubleWrapper.IOBJwithdbval.DBVal
        Get
            Return _EventCode
        End Get
        Set(value As Double)
            _EventCode = value
        End Set
    End Property
#End Region

    Public Overridable Property SubType() As Double
        Get
            Return _SubType
        End Get
        Set(ByVal value As Double)
            _SubType = value
        End Set
    End Property

    Public Overridable Property ShortDesc() As String
        Get
            Return _ShortDesc
        End Get
        Set(ByVal value As String)
            _ShortDesc = value
        End Set
    End Property

    Public Overridable Property LongDesc() As String
        Get
            Return _LongDesc
        End Get
        Set(ByVal value As String)
            _LongDesc = value
        End Set
    End Property

#Region "Database"

    ''' <summary>
    ''' Shared service instance used by SaveMe and SaveProperty for the EbetEventCodes table.
    ''' </summary>
    Public Shared ReadOnly Property Srv() As Serv.EbetEventCodeSv
        Get
            Return Serv.EbetEventCodeSv.Inst
        End Get
    End Property

    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    Public Sub SaveProperty(ByVal sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
#End Region

    Public Class lProp
        Inherits PropListBase

        Public EventCode As String = "EventCode"
        Public SubType As String = "SubType"
        Public ShortDesc As String = "ShortDesc"
        Public LongDesc As String = "LongDesc"

    End Class

End Class

Public Class AMCFileMapInfo
    Inherits SQLLib.SqlObject


    Private Shared _Prop As lProp
    ''' <summary>
    ''' The 5 applies to new objects only; any assigned value replaces it.
    ''' </summary>
    Private _ArchiveDeletionDays As Integer = 5
    Private _Site_Parent As OBJ.Site

#Region "Properties"

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "AMCFileMapInfos"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "AMCFileMapInfo_ID"
        End Get
    End Property
#End Region

#Region "Constructor"
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property

#End Region


    Public Property ArchiveDeletionDays As Integer
        Get
            Return _ArchiveDeletionDays
        End Get
        Set(value As Integer)
            _ArchiveDeletionDays = value
        End Set
    End Property

    Public Property Site_Parent As Site
        Get
            Return _Site_Parent
        End Get
        Set(value As Site)
            _Site_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so callers can compare or concatenate it
    ''' without a null check. The same holds for ImportDirectory.
    ''' </summary>
    Private _CurrentFile As String = ""
    Public Property CurrentFile As String
        Get
            Return _CurrentFile
        End Get
        Set(value As String)
            _CurrentFile = value
        End Set
    End Property

    ''' <summary>
    ''' Kept beside CurrentFile as a separate value. The two are not linked in this class, so
    ''' changing one does not update the other.
    ''' </summary>
    Private _CurrentFileIndex As Integer = 0

    Public Property CurrentFileIndex As Integer
        Get
            Return _CurrentFileIndex
        End Get
        Set(value As Integer)
            _CurrentFileIndex = value
        End Set
    End Property

    Private _StartLine As Integer = 1

    Public Property StartLine As Integer
        Get
            Return _StartLine
        End Get
        Set(value As Integer)
            _StartLine = value
        End Set
    End Property

    Protected _ImportDirectory As String = ""

    Public Overridable Property ImportDirectory() As String
        Get
            Return _ImportDirectory
        End Get
        Set(ByVal value As String)
            _ImportDirectory = value
        End Set
    End Property

    Protected _ImportFilePattern As String = "*.csv"

    Public Overridable Property ImportFilePattern() As String
        Get
            Return _ImportFilePattern
        End Get
        Set(ByVal value As String)
            _ImportFilePattern = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to NotifyTypes.All, so a new mapping uses that notify type unless one is set.
    ''' </summary>
    Protected _DefaultNotifyType As NotifyTypes = NotifyTypes.All
    Public Overridable Property DefaultNotifyType() As NotifyTypes
        Get
            Return _DefaultNotifyType
        End Get
        Set(ByVal value As NotifyTypes)
            _DefaultNotifyType = value
        End Set
    End Property

#Region "Database"


    Public Shared ReadOnly Property Srv() As Serv.AMCFileMapInfoSv

        Get
            Return Serv.AMCFileMapInfoSv.Inst
        End Get
    End Property

    ''' <summary>
    ''' Writes the whole object through the AMCFileMapInfoSv singleton. The progress fields
    ''' CurrentFile, CurrentFileIndex and StartLine can instead be written one at a time with
    ''' SaveProperty and their lProp names.
    ''' </summary>
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    Public Sub SaveProperty(ByVal sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
#End Region

    ''' <summary>
    ''' Names of the eight stored properties. Each value equals its property name, so it can be
    ''' passed straight to SaveProperty.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase

        Public ImportDirectory As String = "ImportDirectory"
        Public ImportFilePattern As String = "ImportFilePattern"
        Public DefaultNotifyType As String = "DefaultNotifyType"
        Public StartLine As String = "StartLine"
        Public CurrentFile As String = "CurrentFile"
        Public CurrentFileIndex As String = "CurrentFileIndex"
        Public Site_Parent As String = "Site_Parent"
        Public ArchiveDeletionDays As String = "ArchiveDeletionDays"

    End Class


End Class

''' <summary>
''' One column of a saved report layout, stored in ERIColumns and linked to an EReport. It
''' implements DevReportSettings.IColumn, so report code can read, format and save columns without
''' knowing this class or its table.
''' </summary>
Public Class ERIColumn
    Inherits SQLLib.SqlObject
    Implements DevReportSettings.IColumn

#Region "Constructor And Property Holder"
    Private Shared _Prop As lProp
    Public Property SortOrder As DevReportSettings.ColSortOrder Implements DevReportSettings.IColumn.SortOrder
    ''' <summary>
    ''' GroupIndex and VisibleIndex start at -1 rather than 0, so a new column does not claim index
    ''' 0 by default.
    ''' </summary>
    Public Property GroupIndex As Integer = -1 Implements DevReportSettings.IColumn.GroupIndex
    Public Property SFormat As String = "" Implements DevReportSettings.IColumn.SFormat

    Public Sub New()

    End Sub

    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "ERIColumns"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "ERColumn_ID"
        End Get
    End Property

    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property


#End Region


    Protected _Caption As String = ""

    ''' <summary>
    ''' Falls back to FieldName while no caption is set. For example, FieldName "Amount" with an
    ''' empty caption reads as "Amount", and setting the caption back to "" brings the fallback
    ''' back.
    ''' </summary>
    Public Overridable Property Caption() As String Implements DevReportSettings.IColumn.Caption
        Get
            If _Caption = "" Then
                Return _FieldName
            Else
                Return _Caption
            End If

        End Get
        Set(ByVal value As String)
            _Caption = value
        End Set
    End Property

    Protected _FieldName As String

    Public Overridable Property FieldName() As String Implements DevReportSettings.IColumn.FieldName
        Get
            Return _FieldName
        End Get
        Set(ByVal value As String)
            _FieldName = value
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Single while the property is a Double, so assigned values lose precision. For
    ''' example, 0.1 reads back as about 0.100000001490116.
    ''' </summary>
    Protected _RelativeWidth As Single

    Public Overridable Property RelativeWidth() As Double Implements DevReportSettings.IColumn.RelativeWidth
        Get
            Return _RelativeWidth
        End Get
        Set(ByVal value As Double)
            _RelativeWidth = value
        End Set
    End Property

    Protected _SumType As Short

    ''' <summary>
    ''' The Short field is converted to SummaryItemType on each read.
    ''' </summary>
    Public Overridable Property SumType() As DevReportSettings.SummaryItemType Implements DevReportSettings.IColumn.SumType
        Get
            Return _SumType
        End Get
        Set(ByVal value As DevReportSettings.SummaryItemType)
            _SumType = value
        End Set
    End Property


    Protected _EReport_Parent As EReport

    Public Overridable Property EReport_Parent() As EReport
        Get
            Return _EReport_Parent
        End Get
        Set(ByVal value As EReport)
            _EReport_Parent = value
        End Set
    End Property

    ''' <summary>
    ''' Shared ERIColumnSv instance used by all of the Save methods in this class.
    ''' </summary>
    Public Shared ReadOnly Property Srv() As Serv.ERIColumnSv
        Get
            Return Serv.ERIColumnSv.Inst
        End Get
    End Property

    Public Property FormatType As MivaLio.Columns.FormatType Implements DevReportSettings.IColumn.FormatType


    Public Property VisibleIndex As Integer = -1 Implements DevReportSettings.IColumn.VisibleIndex

    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub
    Public Sub SaveProperty(ByVal sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub

    ''' <summary>
    ''' The IColumn version of saving. When Obj is an EReport it becomes the parent before the
    ''' write; any other object, or Nothing, leaves the current parent unchanged. The whole column
    ''' is then saved.
    ''' </summary>
    Public Sub Saveme(Obj As Object) Implements DevReportSettings.IColumn.Saveme

        Dim ereport = TryCast(Obj, EReport)
        If ereport IsNot Nothing Then
            EReport_Parent = ereport
        End If
        Srv.SaveObject(Me)
    End Sub

    ''' <summary>
    ''' Joins nine values with commas in a fixed order: field, caption, sort, visible index, group
    ''' index, format string, format type, sum type and width. Caption already applies the FieldName
    ''' fallback, and commas inside any value are not escaped, so splitting the result on commas
    ''' only works when no value contains one.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return FieldName & "," & Caption & "," &
             SortOrder.ToString & "," &
             VisibleIndex.ToString & "," &
             GroupIndex.ToString() & "," &
             SFormat.ToString & "," &
            FormatType.ToString() & "," &
            SumType.ToString() & "," &
             RelativeWidth.ToString



    End Function

    ''' <summary>
    ''' Does nothing at this level. It is Overridable, so any formatting behaviour for IColumn has
    ''' to come from a derived class.
    ''' </summary>
    Public Overridable Sub SetFormat(pdcol As System.ComponentModel.PropertyDescriptorCollection) Implements DevReportSettings.IColumn.SetFormat

    End Sub

    Public Class lProp
        Inherits PropListBase

        Public Caption As String = "Caption"
        Public FieldName As String = "FieldName"
        Public RelativeWidth As String = "RelativeWidth"
        Public SumType As String = "SumType"
        Public EReport_Parent As String = "EReport_Parent"
        Public SFormat As String = "SFormat"
        Public FormatType As String = "FormatType"
        Public GroupIndex As String = "GroupIndex"
        Public VisibleIndex As String = "VisibleIndex"
        Public SortOrder As String = "SortOrder"


    End Class


End Class

''' <summary>
''' Cycle timing statistics for one site, stored in SiteStats. Unlike the other classes, it keeps
''' its values in the BPDRObject property store, reading and writing them by string name. It saves
''' through the shared DBF helper, either whole or limited to chosen BuilderProp entries from lProp.
''' </summary>
Public Class SiteStat
    Inherits SQLLib.ObjectBased.BPDRObject

    Private Shared _Prop As lProp
    ''' <summary>
    ''' Created on first use by DB and then shared by every SiteStat.
    ''' </summary>
    Private Shared _dbf As DBF

    Public Sub New()

    End Sub


    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp()
            End If
            Return _Prop
        End Get
    End Property

#Region "Overrides"
    ''' <summary>
    ''' Each call builds a new lProp and calls Getdict on it before returning. The holder returned
    ''' here is separate from the shared Prop instance.
    ''' </summary>
    Public Overrides Function GetNewBPholder() As Bpobject.BPHolder
        Dim bph As New lProp()
        bph.Getdict(Nothing, Nothing, False)
        Return bph
    End Function
#End Region


#Region "Properties"
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "SiteStats"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "SiteStat_ID"
        End Get
    End Property


    ''' <summary>
    ''' Every property below reads and writes the base store using a string that must exactly match
    ''' the BuilderProp name in lProp. The spelling "GamngDiffCount" is the same in both places. The
    ''' CBool, CLng, CDbl and CInt calls convert whatever object the store returns.
    ''' </summary>
    Public Overridable Property FirstCycleCountComplete As Boolean
        Get
            Return CBool(MyBase.GetPropertyvalue(Nothing, "FirstCycleCountComplete"))
        End Get
        Set(value As Boolean)
            MyBase.Setvalue(value, "FirstCycleCountComplete")
        End Set
    End Property


    Public Overridable Property TotalCycleSeconds As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "TotalCycleSeconds"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "TotalCycleSeconds")
        End Set
    End Property


    Public Overridable Property CycleCount As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "CycleCount"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "CycleCount")
        End Set
    End Property


    ''' <summary>
    ''' Nothing in this class derives this value from TotalCycleSeconds and CycleCount; it holds
    ''' whatever was last set. The same applies to AverageGamingDiff.
    ''' </summary>
    Public Overridable Property AverageCycleSeconds As Double
        Get
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "AverageCycleSeconds"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "AverageCycleSeconds")
        End Set
    End Property


    Public Overridable Property GamingDiffSeconds As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "GamingDiffSeconds"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "GamingDiffSeconds")
        End Set
    End Property


    Public Overridable Property GamngDiffCount As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "GamngDiffCount"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "GamngDiffCount")
        End Set
    End Property


    Public Overridable Property AverageGamingDiff As Double
        Get
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "AverageGamingDiff"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "AverageGamingDiff")
        End Set
    End Property


    Public Overridable Property Site_ID As Integer
        Get
            Return CInt(MyBase.GetPropertyvalue(Nothing, "Site_ID"))
        End Get
        Set(value As Integer)
            MyBase.Setvalue(value, "Site_ID")
        End Set
    End Property


#End Region

#Region "Database"


    ''' <summary>
    ''' Reads the column named by prop.DrColumnName from the current data row Dr. A DBNull is
    ''' replaced with Dr.GetDefaultValue for the property's type, so the property getters never
    ''' receive DBNull, which CLng or CBool would reject with an InvalidCastException.
    ''' </summary>
    Public Overrides Function GetDBObject(prop As Bpobject.BuilderProp) As Object

        Select Case prop.PropName
            Case "Site_ID"

        End Select
        Dim val = Dr.Item(prop.DrColumnName)
        If val Is DBNull.Value Then
            val = Dr.GetDefaultValue(prop.PD.PropertyType, val)
        End If
        Return val
    End Function

    ''' <summary>
    ''' Built on first access and reused, so every SiteStat saves through one DBF.
    ''' </summary>
    Public Shared ReadOnly Property DB() As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF()
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Writes only the listed properties, for example SaveMyProps(SiteStat.Prop.CycleCount,
    ''' SiteStat.Prop.TotalCycleSeconds).
    ''' </summary>
    Public Sub SaveMyProps(ByVal ParamArray sprops() As Bpobject.BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub

    ''' <summary>
    ''' Same as SaveMyProps, but takes any enumerable of BuilderProp, such as a list built up at run
    ''' time.
    ''' </summary>
    Public Sub SaveProps(ByVal sprops As System.Collections.Generic.IEnumerable(Of SQLLib.ObjectBased.Bpobject.BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveoneProperty(ByVal sprop As Bpobject.BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub
    ''' <summary>
    ''' Passes Nothing in place of a property list, unlike SaveMyProps and SaveProps, which name the
    ''' properties to write.
    ''' </summary>
    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub
#End Region

    ''' <summary>
    ''' One BuilderProp per stored property. Each name must match the string used in the matching
    ''' property above, and the constructor ties the holder to the SiteStat type.
    ''' </summary>
    Public Class lProp
        Inherits Bpobject.BPHolder
        Public TotalCycleSeconds As New Bpobject.BuilderProp("TotalCycleSeconds")
        Public CycleCount As New Bpobject.BuilderProp("CycleCount")
        Public AverageCycleSeconds As New Bpobject.BuilderProp("AverageCycleSeconds")
        Public GamingDiffSeconds As New Bpobject.BuilderProp("GamingDiffSeconds")
        Public GamngDiffCount As New Bpobject.BuilderProp("GamngDiffCount")
        Public AverageGamingDiff As New Bpobject.BuilderProp("AverageGamingDiff")
        Public Site_ID As New Bpobject.BuilderProp("Site_ID")
        Public FirstCycleCountComplete As New Bpobject.BuilderProp("FirstCycleCountComplete")


        Public Sub New()
            MyBase.New(GetType(SiteStat))
        End Sub


    End Class


    ''' <summary>
    ''' Data-access helper for SiteStat, built on the generic AMDBFGen base. The shared DB property
    ''' holds one instance.
    ''' </summary>
    Public Class DBF
        Inherits DAL.Serv.AMDBFGen(Of SiteStat)
        Public Sub New()

        End Sub
        ''' <summary>
        ''' t may be SiteStat or a subclass with a parameterless constructor, so the same select
        ''' query can return derived instances. The query runs against srv, which comes from the
        ''' AMDBFGen base.
        ''' </summary>
        Public Overloads Function GetDict(Of t As {New, SiteStat})() As Dictionary(Of Object, t)
            Dim q = Bpobject.BPQuery.GetNewSelectquery(Of t)()
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

    End Class

End Class


End Namespace
