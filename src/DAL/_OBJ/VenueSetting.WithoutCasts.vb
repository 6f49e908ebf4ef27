' Maps the VenueSettings table, keyed by VenueSettings_ID, onto VenueSetting, whose six typed
' properties are read and written by column name through the BPDRObject base. GetVenuesetting, in
' the other part of this partial class, uses the same DBF to load or create the row. DB and Prop
' each create one object on first access and reuse it for the whole class. The save methods route
' through DB. LastRecordedTimeString renders LastRecordedTime as text in a fixed pattern.
Imports SQLLib
Imports SQLLib.Bpcollection
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject
Imports SQLLib.Utility
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports DAL.Serv

Namespace OBJ
Public Partial Class VenueSetting
    Inherits BPDRObject

    
    ''' <summary>
    ''' Creates the DBF into _dbf on first access and returns that same object afterwards. The
    ''' SaveMe call in GetVenuesetting also goes through here.
    ''' </summary>
    Public Shared ReadOnly Property DB() As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Columns are chosen by BuilderProp, as in SaveParamProps(Prop.StopTicketImport), and the
    ''' array is passed to DB.SaveObject unchanged.
    ''' </summary>
    Public Sub SaveParamProps(ParamArray sprops() As BuilderProp)
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub
    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        ' Passing Nothing rather than a column list leaves the choice of columns to DB.SaveObject.
        DB.SaveObject(Me, Nothing)
    End Sub

    Partial Class DBF
        Inherits AMDBFGen(Of VenueSetting)

        ''' <summary>
        ''' Runs a fresh, unfiltered select on srv and returns every row it yields as a t object
        ''' keyed by Object.
        ''' </summary>
        Function SampleSelecttDictionary(Of t As {VenueSetting, New})() As Dictionary(Of Object, t)
            Dim oq = GetNewSelectquery()
            Return DirectCast(oq, Bpobject.BPQuery).GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Sub SampleDelete()
            ' The delete query runs exactly as GetNewDeletequery returns it, with no conditions
            ' added here.
            Dim query As Bpobject.DeleteQuery = GetNewDeletequery()
            srv.ExecuteCommand(query.GetComand)
            query = Nothing
        End Sub

        Public Sub SampleUpdate()
            Dim query As Bpobject.Updatequery = GetNewUpdatequery()
            srv.ExecuteCommand(query.GetComand)
            query = Nothing
        End Sub
    End Class
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "VenueSettings"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "VenueSettings_ID"
        End Get
    End Property

    Public Overrides Function GetNewBPholder() As BPHolder
        Return New lProp
    End Function

    ''' <summary>
    ''' Creates the lProp into _Prop on first access and reuses it afterwards; GetNewBPholder, by
    ''' contrast, always returns a new one.
    ''' </summary>
    Public Shared ReadOnly Property Prop() As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property
    Public Class lProp
        Inherits BPHolder
        Public Sub New()
            MyBase.New(GetType(VenueSetting))
        End Sub
        ''' <summary>
        ''' Each name here must match the key string used by the property of the same name below.
        ''' </summary>
        Public LastRecordedTime As New BuilderProp("LastRecordedTime")
        Public MaxTicketDelaySecs As New BuilderProp("MaxTicketDelaySecs")
        Public MinTicketReadSecs As New BuilderProp("MinTicketReadSecs")
        Public MaxTicketUpdateSecs As New BuilderProp("MaxTicketUpdateSecs")
        Public MinTicketUpdateSecs As New BuilderProp("MinTicketUpdateSecs")
        Public StopTicketImport As New BuilderProp("StopTicketImport")
    End Class
    Public Overridable Property StopTicketImport As Boolean
        Get
            ' VB's Boolean conversion reads any non-zero stored number as True and 0 as False.
            Return GetPropertyvalue(Nothing, "StopTicketImport")
        End Get
        Set(value As Boolean)
            Setvalue(value, "StopTicketImport")
        End Set
    End Property
    Public Overridable Property MinTicketUpdateSecs As Double
        Get
            ' The seconds are a Double, so fractions such as 0.5 are kept and integer column
            ' values convert without loss.
            Return GetPropertyvalue(Nothing, "MinTicketUpdateSecs")
        End Get
        Set(value As Double)
            Setvalue(value, "MinTicketUpdateSecs")
        End Set
    End Property
    Public Overridable Property MaxTicketUpdateSecs As Double
        Get
            Return GetPropertyvalue(Nothing, "MaxTicketUpdateSecs")
        End Get
        Set(value As Double)
            Setvalue(value, "MaxTicketUpdateSecs")
        End Set
    End Property
    Public Overridable Property MinTicketReadSecs As Double
        Get
            Return GetPropertyvalue(Nothing, "MinTicketReadSecs")
        End Get
        Set(value As Double)
            Setvalue(value, "MinTicketReadSecs")
        End Set
    End Property
    Public Overridable Property LastRecordedTime As Date
        Get
            Return GetPropertyvalue(Nothing, "LastRecordedTime")
        End Get
        Set(value As Date)
            Setvalue(value, "LastRecordedTime")
        End Set
    End Property
    Public Overridable Property MaxTicketDelaySecs As Double
        Get
            Return GetPropertyvalue(Nothing, "MaxTicketDelaySecs")
        End Get
        Set(value As Double)
            Setvalue(value, "MaxTicketDelaySecs")
        End Set
    End Property

    Public ReadOnly Property LastRecordedTimeString As String
        Get
            ' Custom format with a two-digit day and month, a four-digit year and a 24-hour clock.
            ' The "/" and ":" are replaced by the current culture's date and time separators, so
            ' the text can differ between cultures.
            Return LastRecordedTime.ToString("dd/MM/yyyy HH:mm:ss")
        End Get
    End Property

End Class
End Namespace
