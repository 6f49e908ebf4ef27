Imports System.ComponentModel.DataAnnotations
Imports DAL.Serv
Imports DAL.OBJ
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject

Namespace OBJ
Partial Public Class UnmatchedMeterTicket
    Inherits BPDRObject

    ''' <summary>
    ''' The DBF and lProp are held once per class, built lazily by DB and Prop, and shared by every
    ''' UnmatchedMeterTicket instance.
    ''' </summary>
    Private Shared _dbf As DBF
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property DB As DBF
        Get
            ' Created on first access only; all save methods then route through this one DBF.
            If _dbf Is Nothing Then
                _dbf = New DBF
            End If
            Return _dbf
        End Get
    End Property

    ''' <summary>
    ''' Columns come from the shared holder, for example SaveParamProps(Prop.TicketedFundsIn,
    ''' Prop.WatchGroupData_ID).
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

    ''' <summary>
    ''' Overridden to return True on every call. The other three classes here leave both
    ''' ShouldInsert and IncludePKInInsert at their base values.
    ''' </summary>
    Public Overrides ReadOnly Property ShouldInsert As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Also always True. The key it is paired with, MeterData_ID, has no typed property or
    ''' BuilderProp declared in this class.
    ''' </summary>
    Public Overrides ReadOnly Property IncludePKInInsert As Boolean
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' These literals reach the base class through overrides and must match the SQL Server table
    ''' and key column.
    ''' </summary>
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

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

    ''' <summary>
    ''' The key is spelled ReadTime here, while UnMatchedTicket uses Readtime. Each class's keys
    ''' match only its own lProp names.
    ''' </summary>
    Public Overridable Property ReadTime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "ReadTime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "ReadTime")
        End Set
    End Property

    Public Overridable Property UpdateTime As DateTime
        Get
            Return CDate(MyBase.GetPropertyvalue(Nothing, "UpdateTime"))
        End Get
        Set(value As DateTime)
            MyBase.Setvalue(value, "UpdateTime")
        End Set
    End Property

    Public Overridable Property MachineID As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "MachineID"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "MachineID")
        End Set
    End Property

    ''' <summary>
    ''' CLng reads Nothing as 0. A DBNull or non-numeric value throws InvalidCastException, and an
    ''' out-of-range value throws OverflowException.
    ''' </summary>
    Public Overridable Property Debit_Non_Electronic As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "Debit_Non_Electronic"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "Debit_Non_Electronic")
        End Set
    End Property

    Public Overridable Property TicketedFundsIn As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "TicketedFundsIn"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "TicketedFundsIn")
        End Set
    End Property

    Public Overridable Property egmElectronicId As String
        Get
            Return CStr(MyBase.GetPropertyvalue(Nothing, "egmElectronicId"))
        End Get
        Set(value As String)
            MyBase.Setvalue(value, "egmElectronicId")
        End Set
    End Property

    ''' <summary>
    ''' EGM_ID is read with CInt into an Integer, while WatchGroupData_ID below is read with CLng
    ''' into a Long, so each has its own range limit.
    ''' </summary>
    Public Overridable Property EGM_ID As Integer
        Get
            Return CInt(MyBase.GetPropertyvalue(Nothing, "EGM_ID"))
        End Get
        Set(value As Integer)
            MyBase.Setvalue(value, "EGM_ID")
        End Set
    End Property

    Public Overridable Property WatchGroupData_ID As Long
        Get
            Return CLng(MyBase.GetPropertyvalue(Nothing, "WatchGroupData_ID"))
        End Get
        Set(value As Long)
            MyBase.Setvalue(value, "WatchGroupData_ID")
        End Set
    End Property

#Region "DBF"

    Public Class DBF
        Inherits AMDBFGen(Of UnmatchedMeterTicket)

        Public Function SampleSelecttDictionary(Of t As {New, UnmatchedMeterTicket})() As Dictionary(Of Object, t)
            ' The select has no condition added. The type t may be a subclass with a parameterless
            ' constructor, and the keys come back typed as Object.
            Dim q As SelectQuery = GetNewSelectquery()
            Return q.GetDictFromQuery(Of t)(srv, Nothing)
        End Function

        Public Sub SampleDelete()
            Dim q As DeleteQuery = Me.GetNewDeletequery
            ' Executes the delete as returned by GetNewDeletequery; setting q to Nothing only
            ' clears the local variable.
            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

        Public Sub SampleUpdate()
            ' Builds the update from the shared UnmatchedMeterTicket.DB, not from Me.
            Dim q As Updatequery = UnmatchedMeterTicket.DB.GetNewUpdatequery

            srv.ExecuteCommand(q.GetComand)
            q = Nothing
        End Sub

    End Class

    Public Class lProp
        Inherits BPHolder

        Public ReadTime As BuilderProp
        Public UpdateTime As BuilderProp
        Public MachineID As BuilderProp
        Public Debit_Non_Electronic As BuilderProp
        Public TicketedFundsIn As BuilderProp
        Public egmElectronicId As BuilderProp
        Public EGM_ID As BuilderProp
        Public WatchGroupData_ID As BuilderProp

        Public Sub New()
            ' Passes GetType(UnmatchedMeterTicket) to the base. Each BuilderProp name must match
            ' the string key used by the typed property of the same name.
            MyBase.New(GetType(UnmatchedMeterTicket))
            ReadTime = New BuilderProp("ReadTime")
            UpdateTime = New BuilderProp("UpdateTime")
            MachineID = New BuilderProp("MachineID")
            Debit_Non_Electronic = New BuilderProp("Debit_Non_Electronic")
            TicketedFundsIn = New BuilderProp("TicketedFundsIn")
            egmElectronicId = New BuilderProp("egmElectronicId")
            EGM_ID = New BuilderProp("EGM_ID")
            WatchGroupData_ID = New BuilderProp("WatchGroupData_ID")
        End Sub

    End Class
#End Region

End Class
End Namespace
