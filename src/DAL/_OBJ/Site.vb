' Holds one site record, mapped to the "Sites" table with "Site_ID" as its key, and exposes its
' name through both name interfaces. The shared Prop object supplies each property's name as a
' string. getmachineGroups fills MachineGroups with a comma-joined list of the site's groups, and
' MGCount counts that list. MGCount is only meaningful after getmachineGroups has run; before
' that, MachineGroups is empty and the count is 0.
Imports SQLLib
Imports System.ComponentModel.DataAnnotations
Imports CR

Namespace OBJ

    Public Class Site
        Inherits SqlObject

        Implements INameObject, NMPApp.PlaySafe.ISite


        Private Shared _Prop As lProp

        ''' <summary>
        ''' Built on first access, then the same instance is returned to every caller and every
        ''' Site.
        ''' </summary>
        Public Shared ReadOnly Property Prop() As lProp
            Get
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property


        ''' <summary>
        ''' Each field's value matches its property's name, so callers can name a column without a
        ''' literal. NameProperty reads SiteName from here.
        ''' </summary>
        Public Class lProp : Inherits PropListBase
            Public SiteName As String = "SiteName"
            Public IpAddress As String = "IpAddress"
            Public VenueId As String = "VenueId"
            Public CherryCheckVenueId As String = "CherryCheckVenueId"
            Public NonElectronicFundsInAreCash As String = "NonElectronicFundsInAreCash"
            Public JackpotWarnPercent As String = "JackpotWarnPercent"
            Public GamingImportType As String = "GamingImportType"
            Public TicketingImport As String = "TicketingImport"
        End Class

        ''' <summary>
        ''' A new Site starts with KAWGS ticketing, no gaming import, a 0.95 jackpot warning and an
        ''' empty CherryCheckVenueId.
        ''' </summary>
        Public Property TicketingImport As NMPApp.Tickets.TicketImportTypes = NMPApp.Tickets.TicketImportTypes.KAWGS
        Public Property GamingImportType As NMPApp.Tickets.GamingImportTypes = NMPApp.Tickets.GamingImportTypes.None
        Public Property JackpotWarnPercent As Single = 0.95
        Public Property NonElectronicFundsInAreCash As Boolean
        Public Property CherryCheckVenueId As String = ""


        Protected _SiteName As String
        ''' <summary>
        ''' One backing field answers both INameObject.Name and ISite.SiteName, so setting either
        ''' changes both.
        ''' </summary>
        Public Overridable Property SiteName As String Implements INameObject.Name, NMPApp.PlaySafe.ISite.SiteName
            Get
                Return _SiteName
            End Get
            Set(value As String)
                _SiteName = value
            End Set
        End Property

        Protected _IpAddress As String
        Public Overridable Property IpAddress As String
            Get
                Return _IpAddress
            End Get
            Set(value As String)
                _IpAddress = value
            End Set
        End Property
        Protected _VenueId As String
        Public Overridable Property VenueId As String
            Get
                Return _VenueId
            End Get
            Set(value As String)
                _VenueId = value
            End Set
        End Property


        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "Sites"
            End Get
        End Property

        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "Site_ID"
            End Get
        End Property

        Public ReadOnly Property NameProperty() As String Implements INameObject.NameProperty
            Get
                Return Prop.SiteName
            End Get
        End Property

        Public ReadOnly Property Caption As String Implements INameObject.Caption
            Get
                Return "Site"
            End Get
        End Property

        ''' <summary>
        ''' Starts True, and nothing in this class changes it.
        ''' </summary>
        Public wasfound As Boolean = True

        Public Property MachineGroups As String = ""

        Sub getmachineGroups()
            ' Counts groups already appended, only to tell the first one from the rest.
            Dim s As Integer
            ' One join serves both views. If the service yields no groups, the loop never runs and
            ' MachineGroups stays empty. Otherwise the first group overwrites
            ' it, so repeated calls never double up. Two groups A and B give "A,B".
            MachineGroups = ""
            For Each mg In DAL.Serv.MachineGroupSv.Inst.ZGetSiteMGS(Me)
                If s = 0 Then
                    MachineGroups = mg.Name
                Else
                    MachineGroups &= "," & mg.Name
                End If
                s += 1
            Next


        End Sub

        ''' <summary>
        ''' Gives Nothing if SiteName was never set.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return SiteName
        End Function


        Public ReadOnly Property MGCount As Integer
            Get
                Dim t As Integer
                ' Splitting "A,B" on commas gives 2. The empty case is checked first because
                ' splitting "" would yield one empty element and report 1.
                If MachineGroups = "" Then Return 0 Else t = MachineGroups.Split(","c).Count
                Return t
            End Get
        End Property

    End Class

End Namespace
