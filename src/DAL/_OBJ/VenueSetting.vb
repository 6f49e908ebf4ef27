Imports System.ComponentModel.DataAnnotations
Imports DAL.Serv
Imports DAL.OBJ
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject

Namespace OBJ
Partial Public Class VenueSetting
    Inherits BPDRObject

    ''' <summary>
    ''' Shared per class and created lazily: one DBF serves every save and query, and one lProp
    ''' holds the column names.
    ''' </summary>
    Private Shared _dbf As DBF
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property DB As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Callers pick columns from the shared holder, for example
    ''' SaveParamProps(Prop.LastRecordedTime, Prop.StopTicketImport).
    ''' </summary>
    Public Sub SaveParamProps(ParamArray sprops As BuilderProp())
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveProps(sprops As IEnumerable(Of BuilderProp))
        DB.SaveObject(Me, sprops)
    End Sub

    Public Sub SaveoneProperty(sprop As BuilderProp)
        DB.SaveOneproperty(Me, sprop)
    End Sub

    Public Sub SaveMe()
        DB.SaveObject(Me, Nothing)
    End Sub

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

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' CBool reads a Nothing value as False.
    ''' </summary>
    Public Overridable Property StopTicketImport As Boolean
        Get
            Return CBool(MyBase.GetPropertyvalue(Nothing, "StopTicketImport"))
        End Get
        Set(value As Boolean)
            MyBase.Setvalue(value, "StopTicketImport")
        End Set
    End Property

    ''' <summary>
    ''' The seconds settings are Doubles read with CDbl, so a Nothing value reads as 0.0.
    ''' </summary>
    Public Overridable Property MinTicketUpdateSecs As Double
        Get
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "MinTicketUpdateSecs"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "MinTicketUpdateSecs")
        End Set
    End Property

    Public Overridable Property MaxTicketUpdateSecs As Double
        Get
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "MaxTicketUpdateSecs"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "MaxTicketUpdateSecs")
        End Set
    End Property

    Public Overridable Property MinTicketReadSecs As Double
        Get
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "MinTicketReadSecs"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "MinTicketReadSecs")
        End Set
    End Property

    ''' <summary>
    ''' CDate turns Nothing into DateTime.MinValue. GetVenuesetting writes 1 January 1900 into this
    ''' field only when it builds a new row.
    ''' </summary>
    Public Overridable Property LastRecordedTime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "LastRecordedTime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "LastRecordedTime")
        End Set
    End Property

    Public Overridable Property MaxTicketDelaySecs As Double
        Get
            Return CDbl(MyBase.GetPropertyvalue(Nothing, "MaxTicketDelaySecs"))
        End Get
        Set(value As Double)
            MyBase.Setvalue(value, "MaxTicketDelaySecs")
        End Set
    End Property

#Region "DBF"

    Public Class DBF
        Inherits AMDBFGen(Of VenueSetting)

        ''' <summary>
        ''' Reads one row from an unfiltered select. If none comes back, it builds a new t with
        ''' LastRecordedTime of 1 January 1900 and MaxTicketDelaySecs of 300, saves it with SaveMe
        ''' and returns it. The other settings keep whatever a new instance reads them as. For
        ''' example, the first call on an empty VenueSettings table saves and returns a row whose
        ''' MaxTicketDelaySecs is 300.
        ''' </summary>
        Function GetVenuesetting(Of t As {New, VenueSetting})() As t
            Dim q = GetNewSelectquery
            Dim inst = GetOneOf(Of t)(q)
            If inst Is Nothing Then
                inst = New t
                ' A VB date literal is always written month/day/year, so this is 1 January 1900 at
                ' midnight.
                inst.LastRecordedTime = #1/1/1900#
                inst.MaxTicketDelaySecs = 300
                inst.SaveMe()
            End If
            Return inst
        End Function

        Public Function SampleSelecttDictionary(Of t As {New, VenueSetting})() As Dictionary(Of Object, t)
            ' The select is used with no condition added, and the dictionary keys are typed as
            ' Object.
            Dim q As SelectQuery = GetNewSelectquery()
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        Public Sub SampleDelete()
            ' Executes the delete exactly as built; clearing q only drops the local reference.
            Dim q As DeleteQuery = Me.GetNewDeletequery
            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

        Public Sub SampleUpdate()
            ' Takes the builder from the shared VenueSetting.DB rather than from Me.
            Dim q As Updatequery = VenueSetting.DB.GetNewUpdatequery

            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

    End Class

    Partial Public Class lProp
        Inherits BPHolder

        Public LastRecordedTime As BuilderProp
        Public MaxTicketDelaySecs As BuilderProp
        Public MinTicketReadSecs As BuilderProp
        Public MaxTicketUpdateSecs As BuilderProp
        Public MinTicketUpdateSecs As BuilderProp
        Public StopTicketImport As BuilderProp

        Public Sub New()
            ' Passes GetType(VenueSetting) to the base. Each BuilderProp name must equal the
            ' string key used by its typed property.
            MyBase.New(GetType(VenueSetting))
            LastRecordedTime = New BuilderProp("LastRecordedTime")
            MaxTicketDelaySecs = New BuilderProp("MaxTicketDelaySecs")
            MinTicketReadSecs = New BuilderProp("MinTicketReadSecs")
            MaxTicketUpdateSecs = New BuilderProp("MaxTicketUpdateSecs")
            MinTicketUpdateSecs = New BuilderProp("MinTicketUpdateSecs")
            StopTicketImport = New BuilderProp("StopTicketImport")
        End Sub

    End Class
#End Region

End Class
End Namespace
