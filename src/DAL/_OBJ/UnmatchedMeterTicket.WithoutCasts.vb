' Maps one row of the UnmatchedMeterTickets table, keyed by MeterData_ID, onto an object with
' eight typed properties read and written by column name through the BPDRObject base. Unlike
' MultiTicket and UnMatchedTicket, it overrides ShouldInsert and IncludePKInInsert to return True.
' As in those classes, a DBF created on first access and shared by the class issues the queries
' and saves. Prop's BuilderProp fields pick the columns for the partial save methods.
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
Public Class UnmatchedMeterTicket
    Inherits BPDRObject

    
    ''' <summary>
    ''' Backing field for DB. It is set once, on first access, and every instance then shares it.
    ''' </summary>
    Private Shared _dbf As DBF
    Public Shared ReadOnly Property DB() As DBF
        Get
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Columns are chosen by BuilderProp, as in SaveParamProps(Prop.WatchGroupData_ID,
    ''' Prop.ReadTime). The array reaches DB.SaveObject unchanged.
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

    Class DBF
        Inherits AMDBFGen(Of UnmatchedMeterTicket)

        ''' <summary>
        ''' Runs a fresh, unfiltered select on srv and returns the rows as t objects keyed by
        ''' Object.
        ''' </summary>
        Function SampleSelecttDictionary(Of t As {UnmatchedMeterTicket, New})() As Dictionary(Of Object, t)
            Dim oq = GetNewSelectquery()
            Return DirectCast(oq, Bpobject.BPQuery).GetDictFromQuery(Of t)(srv, Nothing)
        End Function
        Public Sub SampleDelete()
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
    ''' <summary>
    ''' Returns a constant True to the base class for every instance, whatever its state; the other
    ''' ticket classes here keep the inherited value.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldInsert As Boolean
        Get
            Return True
        End Get
    End Property
    ''' <summary>
    ''' Returns a constant True. The key column MeterData_ID has no lProp field or typed property in
    ''' this class.
    ''' </summary>
    Public Overrides ReadOnly Property IncludePKInInsert As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "UnmatchedMeterTickets"
        End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "MeterData_ID"
        End Get
    End Property

    Public Overrides Function GetNewBPholder() As BPHolder
        Return New lProp
    End Function

    Shared _Prop As lProp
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
            MyBase.New(GetType(UnmatchedMeterTicket))
        End Sub
        ''' <summary>
        ''' These names must match the property key strings exactly, including the lowercase first
        ''' letter of egmElectronicId.
        ''' </summary>
        Public ReadTime As New BuilderProp("ReadTime")
        Public UpdateTime As New BuilderProp("UpdateTime")
        Public MachineID As New BuilderProp("MachineID")
        Public Debit_Non_Electronic As New BuilderProp("Debit_Non_Electronic")
        Public TicketedFundsIn As New BuilderProp("TicketedFundsIn")
        Public egmElectronicId As New BuilderProp("egmElectronicId")
        Public EGM_ID As New BuilderProp("EGM_ID")
        Public WatchGroupData_ID As New BuilderProp("WatchGroupData_ID")
    End Class
    Public Overridable Property ReadTime As Date
        Get
            ' VB's implicit conversion turns the stored value into Date, and a value that cannot
            ' convert raises InvalidCastException on read.
            Return GetPropertyvalue(Nothing, "ReadTime")
        End Get
        Set(value As Date)
            Setvalue(value, "ReadTime")
        End Set
    End Property
    Public Overridable Property UpdateTime As Date
        Get
            Return GetPropertyvalue(Nothing, "UpdateTime")
        End Get
        Set(value As Date)
            Setvalue(value, "UpdateTime")
        End Set
    End Property
    Public Overridable Property MachineID As String
        Get
            Return GetPropertyvalue(Nothing, "MachineID")
        End Get
        Set(value As String)
            Setvalue(value, "MachineID")
        End Set
    End Property
    Public Overridable Property Debit_Non_Electronic As Long
        Get
            ' The property is a Long, so VB rounds a fractional stored value to the nearest even
            ' number; 3.5 reads back as 4.
            Return GetPropertyvalue(Nothing, "Debit_Non_Electronic")
        End Get
        Set(value As Long)
            Setvalue(value, "Debit_Non_Electronic")
        End Set
    End Property
    Public Overridable Property TicketedFundsIn As Long
        Get
            Return GetPropertyvalue(Nothing, "TicketedFundsIn")
        End Get
        Set(value As Long)
            Setvalue(value, "TicketedFundsIn")
        End Set
    End Property
    Public Overridable Property egmElectronicId As String
        Get
            Return GetPropertyvalue(Nothing, "egmElectronicId")
        End Get
        Set(value As String)
            Setvalue(value, "egmElectronicId")
        End Set
    End Property
    Public Overridable Property EGM_ID As Integer
        Get
            ' EGM_ID is an Integer while WatchGroupData_ID is a Long, so only EGM_ID overflows on
            ' a stored value above 2147483647.
            Return GetPropertyvalue(Nothing, "EGM_ID")
        End Get
        Set(value As Integer)
            Setvalue(value, "EGM_ID")
        End Set
    End Property
    Public Overridable Property WatchGroupData_ID As Long
        Get
            Return GetPropertyvalue(Nothing, "WatchGroupData_ID")
        End Get
        Set(value As Long)
            Setvalue(value, "WatchGroupData_ID")
        End Set
    End Property
End Class
End Namespace
