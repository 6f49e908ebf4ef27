Imports NMPApp
Imports NMPApp.Tickets
Imports SQLLib
Imports System.Data.SqlClient
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Serv

Namespace Serv

#Region "DB"

    ''' <summary>
    ''' Singleton query services build each query by taking a join from the inherited GetNewJoin,
    ''' adding filters, joins and ordering named through the entity's shared prop descriptors, and
    ''' passing jn.GetMe to GetListFromQuery, GetOne or PerformActionQuery. Generic overloads let
    ''' callers receive a subtype t of the entity from the same query shape. A few alert methods
    ''' pass raw SQL fragments or whole statements instead of typed conditions. BPService and
    ''' BPArchService hand out live or archive connection data, and the AMDBF and AMArchDBF classes
    ''' bind the inherited database functions to one of them through GetServ. Each query service is
    ''' reached only through its shared Inst, because its constructor is private.
    ''' </summary>
    Public Class AMCFileMapInfoSv
        Inherits BaseService(Of OBJ.AMCFileMapInfo)

        ''' <summary>
        ''' Holds the one shared instance, created lazily by Inst on first read and then reused for
        ''' the life of the process.
        ''' </summary>
        Private Shared _inst As AMCFileMapInfoSv

        Public Shared ReadOnly Property Inst As AMCFileMapInfoSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New AMCFileMapInfoSv
                End If
                Return _inst
            End Get
        End Property

        ''' <summary>
        ''' Shared column descriptors of the entity, used to name fields in every join this service
        ''' builds.
        ''' </summary>
        Private prop As OBJ.AMCFileMapInfo.lProp = DAL.OBJ.AMCFileMapInfo.Prop

        Private Sub New()

        End Sub

        ''' <summary>
        ''' A join with no conditions, so every AMCFileMapInfo row is returned.
        ''' </summary>
        Function SampleFunction() As List(Of DAL.OBJ.AMCFileMapInfo)
            Dim jn = GetNewJoin()

            Return GetListFromQuery(jn.GetMe)
        End Function

    End Class

    ''' <summary>
    ''' Looks up connection headers by their owning connection, loading the site and connection
    ''' parents through joins.
    ''' </summary>
    Public Class AMConHeaderSv
        Inherits BaseService(Of OBJ.AMConHeader)

        Private Shared _inst As AMConHeaderSv

        Public Shared ReadOnly Property Inst As AMConHeaderSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New AMConHeaderSv
                End If
                Return _inst
            End Get
        End Property

        Private prop As OBJ.AMConHeader.lProp = DAL.OBJ.AMConHeader.Prop

        Private Sub New()

        End Sub

        Function SampleFunction() As List(Of DAL.OBJ.AMConHeader)
            Dim jn = GetNewJoin()

            Return GetListFromQuery(jn.GetMe)
        End Function

        ''' <summary>
        ''' Filters on the connection and outer-joins the site, so a header with no site still comes
        ''' back; GetOne returns a single header.
        ''' </summary>
        Function Getonewithparent(con As OBJ.AMConnection) As OBJ.AMConHeader
            Dim jn = GetNewJoin()
            jn.Where(prop.AMConnection_Parent, con)
            jn.OuterJoin(prop.Site_Parent)
            Return GetOne(jn.GetMe)
        End Function

        ''' <summary>
        ''' Like Getonewithparent, but returns all matching headers as the caller's subtype t and
        ''' also outer-joins the connection row so both parents are populated.
        ''' </summary>
        Function Getwithparent(Of t As {New, DAL.OBJ.AMConHeader})(con As OBJ.AMConnection) As List(Of t)
            Dim jn = GetNewJoin(Of t)
            jn.Where(prop.AMConnection_Parent, con)
            jn.OuterJoin(prop.AMConnection_Parent)
            jn.OuterJoin(prop.Site_Parent)
            Return GetListFromQuery(jn.GetMe)
        End Function

    End Class

    ''' <summary>
    ''' Reads ebet configuration rows together with their event-code parent.
    ''' </summary>
    Public Class EbetConfigSv
        Inherits BaseService(Of OBJ.EbetConfig)

        Private Shared _inst As EbetConfigSv

        Public Shared ReadOnly Property Inst As EbetConfigSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New EbetConfigSv
                End If
                Return _inst
            End Get
        End Property

        Private prop As OBJ.EbetConfig.lProp = DAL.OBJ.EbetConfig.Prop

        Private Sub New()

        End Sub

        Function SampleFunction() As List(Of DAL.OBJ.EbetConfig)
            Dim jn = GetNewJoin()

            Return GetListFromQuery(jn.GetMe)
        End Function

        ''' <summary>
        ''' The outer join keeps configs whose event code is missing; contrast GetparentsOf, whose
        ''' inner join drops them.
        ''' </summary>
        Function Getparents() As List(Of DAL.OBJ.EbetConfig)
            Dim jn = GetNewJoin()
            jn.OuterJoin(prop.EbetEventCode_Parent)
            Return GetListFromQuery(jn.GetMe)
        End Function

        ''' <summary>
        ''' The inner join returns only configs that have a matching event code, typed as t.
        ''' </summary>
        Function GetparentsOf(Of t As {New, DAL.OBJ.EbetConfig})() As List(Of t)
            Dim jn = GetNewJoin(Of t)
            jn.InnerJoin(prop.EbetEventCode_Parent)
            Return GetListFromQuery(Of t)(jn.GetMe)
        End Function

    End Class

    Public Class EbetEventCodeSv
        Inherits BaseService(Of OBJ.EbetEventCode)

        Private Shared _inst As EbetEventCodeSv

        Public Shared ReadOnly Property Inst As EbetEventCodeSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New EbetEventCodeSv
                End If
                Return _inst
            End Get
        End Property

        Private prop As OBJ.EbetEventCode.lProp = DAL.OBJ.EbetEventCode.Prop

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Sorts by EventCode, then by SubType among rows that share the same code.
        ''' </summary>
        Function GetOrdered() As List(Of DAL.OBJ.EbetEventCode)
            Dim jn = GetNewJoin()
            jn.OrderAscending(prop.EventCode)
            jn.OrderAscending(prop.SubType)
            Return GetListFromQuery(jn.GetMe)
        End Function

    End Class

    ''' <summary>
    ''' Reads the column definitions that belong to an EReport; these queries treat a VisibleIndex
    ''' of -1 as a hidden column.
    ''' </summary>
    Public Class ERIColumnSv
        Inherits BaseService(Of OBJ.ERIColumn)

        Private Shared _inst As ERIColumnSv

        Public Shared ReadOnly Property Inst As ERIColumnSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New ERIColumnSv
                End If
                Return _inst
            End Get
        End Property

        Private prop As OBJ.ERIColumn.lProp = DAL.OBJ.ERIColumn.Prop

        Private Sub New()

        End Sub

        Function SampleFunction() As List(Of DAL.OBJ.ERIColumn)
            Dim jn = GetNewJoin()

            Return GetListFromQuery(jn.GetMe)
        End Function

        ''' <summary>
        ''' Returns one column of the report as t; with bonlyvisible (the default), columns whose
        ''' VisibleIndex is -1 are excluded before GetOne picks a row.
        ''' </summary>
        Function GetoneFromRI(Of t As {New, DAL.OBJ.ERIColumn})(ri As OBJ.EReport, Optional bonlyvisible As Boolean = True) As t
            Dim jn = GetNewJoin(Of t)
            jn.Where(prop.EReport_Parent, ri)
            If bonlyvisible Then
                jn.WhereNotEqual(prop.VisibleIndex, -1)
            End If
            Return GetOne(jn.GetMe)
        End Function

        ''' <summary>
        ''' Uses the same filter as GetoneFromRI but returns every matching column.
        ''' </summary>
        Function GetFromRI(Of t As {New, DAL.OBJ.ERIColumn})(ri As OBJ.EReport, Optional bonlyvisible As Boolean = True) As List(Of t)
            Dim jn = GetNewJoin(Of t)
            jn.Where(prop.EReport_Parent, ri)
            If bonlyvisible Then
                jn.WhereNotEqual(prop.VisibleIndex, -1)
            End If
            Return GetListFromQuery(jn.GetMe)
        End Function

        ''' <summary>
        ''' Keys the report's columns by FieldName and also inner-joins the report row.
        ''' </summary>
        Function GetdictFromRI(Of t As {New, DAL.OBJ.ERIColumn})(ri As OBJ.EReport, Optional bonlyvisible As Boolean = True) As Dictionary(Of String, t)
            Dim jn = GetNewJoin(Of t)
            jn.Where(prop.EReport_Parent, ri)
            jn.InnerJoin(prop.EReport_Parent)
            If bonlyvisible Then
                jn.WhereNotEqual(prop.VisibleIndex, -1)
            End If
            Dim lst As List(Of t) = GetListFromQuery(jn.GetMe)
            Dim toreturn As New Dictionary(Of String, t)
            For Each col As t In lst
                ' For a duplicate FieldName only the first row the query returned is kept; no
                ' ordering is set, so which row that is follows the database's row order.
                If Not toreturn.ContainsKey(col.FieldName) Then
                    toreturn.Add(col.FieldName, col)
                End If
            Next
            Return toreturn
        End Function

    End Class

    ''' <summary>
    ''' Queries tgg rows for ticket-out responses.
    ''' </summary>
    Public Class TggSv
        Inherits BaseService(Of OBJ.tgg)

        Private Shared _inst As TggSv

        Public Shared ReadOnly Property Inst As TggSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New TggSv
                End If
                Return _inst
            End Get
        End Property

        Private prop As OBJ.tgg.lProp = DAL.OBJ.tgg.Prop

        Private Sub New()

        End Sub

        Function SampleFunction() As List(Of DAL.OBJ.tgg)
            Dim jn = GetNewJoin()

            Return GetListFromQuery(jn.GetMe)
        End Function


        ''' <summary>
        ''' Finds the latest ticket-out response for a barcode at one venue.
        ''' </summary>
        Function GetTicketoutFromBarcode(Of t As {New, DAL.OBJ.tgg})(barcode As String, venueid As String) As t
            Dim jn = GetNewJoin()
            ' Descending primary key puts the newest row first, so item 0 below is the most recent
            ' match.
            jn.OrderDescending(prop.PrimaryKey)
            jn.Where(prop.TicketOutBarcode, barcode)
            jn.Where(prop.Cmd, Commands.TicketOutResponse)

            jn.Where(prop.VenueId, venueid)


            Dim lst = GetListFromQuery(Of t)(jn.GetMe)
            ' Returns Nothing rather than throwing when no row matches.
            If lst.Count > 0 Then
                Return lst.Item(0)
            Else
                Return Nothing
            End If
        End Function


    End Class

    ''' <summary>
    ''' Reads, updates and deletes alert rows; most queries walk the EGM to machine group to site
    ''' chain.
    ''' </summary>
    Public Class AlertDataSv
        Inherits BaseService(Of OBJ.AlertData)

        Private Shared _inst As AlertDataSv

        Public Shared ReadOnly Property Inst As AlertDataSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New AlertDataSv
                End If
                Return _inst
            End Get
        End Property

        Private prop As OBJ.AlertData.lProp = DAL.OBJ.AlertData.Prop

        Private Sub New()

        End Sub

        ''' <summary>
        ''' Moves every alert row from oldsessionid to newsessionid with one UPDATE whose WHERE
        ''' clause matches the old id.
        ''' </summary>
        Public Overridable Sub UpdateLongsessionIds(ByVal newsessionid As Long, ByVal oldsessionid As Long)
            Dim jn = GetNewJoin()
            jn.Where(prop.LongSession_ID, oldsessionid)
            jn.AddUpdate(prop.LongSession_ID, newsessionid)
            PerformActionQuery(jn.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jn = Nothing
        End Sub

        ''' <summary>
        ''' Returns EFTIFailureWarning alerts where either electronic or total funds in is non-zero,
        ''' newest first.
        ''' </summary>
        Public Function GetIlgaAlerts() As List(Of OBJ.AlertData)
            Dim jn = GetNewJoin()
            jn.Where(prop.Severity, AlertdataSeverity.EFTIFailureWarning)
            jn.OrderDescending(prop.PrimaryKey)
            ' Raw WHERE fragment built by concatenating descriptor names, which lets one condition
            ' combine the two columns with OR.
            jn.Where(prop.ElectronicFundsIn & "<> 0 or " & prop.TotalFundsIn & "<> 0")

            Return GetListFromQuery(jn.GetMe)
        End Function

        Public Function FindIlgaswherefundsinis100Ticketsin() As List(Of DAL.OBJ.AlertData)
            ' Matches rows where TotalFundsIn times 100 lies within 50 of TicketedFundsIn; for
            ' example TotalFundsIn 20 gives 2000, so TicketedFundsIn 1980 matches (gap 20) but
            ' 2100 does not (gap 100). Severity is written as the literal 4.
            Dim st = " (TotalFundsIn > 0 ) AND abs(TotalFundsIn * 100 - TicketedFundsIn) <= 50 AND (Severity = 4) "
            Dim jn = GetNewJoin()

            jn.Where(st)
            Return GetListFromQuery(jn.GetMe)

        End Function

        Public Function FindBadIlgas() As List(Of DAL.OBJ.AlertData)
            ' Selects rows whose TotalFundsIn is between 0 and 90000 exclusive and under 30
            ' percent of TotalFundsOut minus electronic and ticketed funds in; for example out
            ' 1000, electronic 200 and ticketed 300 leave 500, so the limit is 150 and
            ' TotalFundsIn 100 matches while 200 does not.
            Dim st = "(TotalFundsIn > 0 and TotalFundsIn <  90000)  AND (TotalFundsIn < (TotalFundsOut - ElectronicFundsIn - TicketedFundsIn) * .3) AND (Severity = 4)"
            Dim jn = GetNewJoin()
            jn.Where(st)
            Return GetListFromQuery(jn.GetMe)

        End Function

        ''' <summary>
        ''' Loads one alert with its EGM, machine group and site through inner joins, so an alert
        ''' missing any link yields no row; t shapes the join while the result is returned as
        ''' AlertData.
        ''' </summary>
        Public Function GetParents(Of t As {New, DAL.OBJ.AlertData})(ad As OBJ.AlertData) As OBJ.AlertData
            Dim jn = GetNewJoin(Of t)
            jn.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
            jn.Where(prop.PrimaryKey, ad.PrimaryKey)
            Dim toreturn As OBJ.AlertData = GetOne(jn.GetMe)
            If toreturn Is Nothing Then Return Nothing
            ' AMLMiscAlert is fetched in a second query by its id rather than joined.
            toreturn.AMLMiscAlert_Parent = OBJ.AMLMiscAlert.DB.GetOneByPk(Of OBJ.AMLMiscAlert)(toreturn.AMLMiscAlert_ID)
            Return toreturn
        End Function

        ''' <summary>
        ''' Same joins as the generic overload, without loading the AMLMiscAlert parent.
        ''' </summary>
        Public Function GetParents(ad As OBJ.AlertData) As OBJ.AlertData
            Dim jn = GetNewJoin()
            jn.InnerJoin(prop.EGM_Parent).InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
            jn.Where(prop.PrimaryKey, ad.PrimaryKey)
            Return GetOne(jn.GetMe)
        End Function


        ''' <summary>
        ''' Stamps wgdid as LastWgd_ID on every alert whose LastMeterData_ID equals the given meter
        ''' record's key.
        ''' </summary>
        Public Sub UpdateLastWddataid(amc As DAL.OBJ.AACurrentMeterData, wgdid As Long)
            Dim jn = GetNewJoin()
            jn.AddUpdate(prop.LastWgd_ID, wgdid)
            jn.Where(prop.LastMeterData_ID, amc.PrimaryKey)
            PerformActionQuery(jn.GetMe, SqlObject.JoinInfo.queryTypes.update)
            jn = Nothing
        End Sub

        ''' <summary>
        ''' Raw UPDATE that copies Session_ID into SessionPKS only where SessionPKS is still NULL,
        ''' so running it again leaves rows that are already filled untouched.
        ''' </summary>
        Public Sub UpdateAlertDatasessionpks()
            Dim st = "UPDATE       AlertDatas"
            st &= " SET     SessionPKS = Session_ID"
            st &= " WHERE   (SessionPKS IS NULL)"

            PerformsqlNonquery(st)
        End Sub

        ''' <summary>
        ''' Deletes every alert row that belongs to the given EGM.
        ''' </summary>
        Public Sub DeletFromEGM(egm As OBJ.EGM)
            Dim jn = GetNewJoin()
            jn.Where(prop.EGM_Parent, egm)
            PerformActionQuery(jn.GetMe, SqlObject.JoinInfo.queryTypes.delete)
            jn = Nothing
        End Sub

        Public Function GetAlertsAfter(dt As Date) As List(Of OBJ.AlertData)
            Dim jn = GetNewJoin()
            ' Inclusive lower bound: alerts updated exactly at dt are returned.
            jn.WhereGreaterorEqual(prop.updatedTime, dt)
            Return GetListFromQuery(jn.GetMe)
        End Function

        Public Function SampleFunction() As List(Of DAL.OBJ.AlertData)
            Dim jn = GetNewJoin()

            Return GetListFromQuery(jn.GetMe)
        End Function

        ''' <summary>
        ''' Reloads one alert by key with its EGM; the inner join means an alert without an EGM
        ''' returns no row.
        ''' </summary>
        Public Function ZGetMewithParent(ad As OBJ.AlertData) As OBJ.AlertData
            Dim jn = GetNewJoin()
            jn.Where(prop.PrimaryKey, ad.PrimaryKey)
            jn.InnerJoin(prop.EGM_Parent)

            Return GetOne(jn.GetMe)
        End Function


        ''' <summary>
        ''' Returns alerts whose ReadTime lies between startdate and enddate inclusive, inner-joined
        ''' to EGM, machine group and site, ordered by site name and then by newest key first.
        ''' </summary>
        Public Function AlertDataBetweenDesc(Of t As {New, DAL.OBJ.AlertData})(startdate As Date, enddate As Date, Optional lst As List(Of AlertdataReportSeverity) = Nothing, Optional sitepks As List(Of Integer) = Nothing, Optional ViewILGAalerts As Boolean = True) As List(Of t)
            Dim jn = GetNewJoin(Of t)
            Dim egmjn = jn.InnerJoin(prop.EGM_Parent)
            egmjn.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
            With egmjn.InnerJoin(OBJ.EGM.Prop.Site_Parent)
                .OrderAscending(OBJ.Site.Prop.SiteName)
                ' A sitepks that is Nothing or empty applies no site filter.
                If sitepks IsNot Nothing AndAlso sitepks.Count > 0 Then
                    .WhereIn(OBJ.Site.Prop.PrimaryKey, sitepks)
                End If
            End With

            jn.WhereGreaterorEqual(prop.ReadTime, startdate)
            jn.WhereLessorEqual(prop.ReadTime, enddate)
            ' An explicit severity list overrides ViewILGAalerts; only when lst is Nothing does
            ' ViewILGAalerts = False exclude EFTIFailureWarning alerts.
            If lst IsNot Nothing Then
                jn.WhereIn(prop.Severity, lst)
            Else
                If Not ViewILGAalerts Then
                    jn.WhereNotEqual(prop.Severity, AlertdataReportSeverity.EFTIFailureWarning)
                End If
            End If

            jn.OrderDescending(prop.PrimaryKey)
            Return GetListFromQuery(Of t)(jn.GetMe)
        End Function

        ''' <summary>
        ''' Non-generic form of the overload above, with no option to hide EFTIFailureWarning
        ''' alerts.
        ''' </summary>
        Public Function AlertDataBetweenDesc(startdate As Date, enddate As Date, Optional lst As List(Of AlertdataReportSeverity) = Nothing, Optional sitepks As List(Of Integer) = Nothing) As List(Of DAL.OBJ.AlertData)
            Dim jn = GetNewJoin()
            Dim egmjn = jn.InnerJoin(prop.EGM_Parent)
            egmjn.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
            With egmjn.InnerJoin(OBJ.EGM.Prop.Site_Parent)
                .OrderAscending(OBJ.Site.Prop.SiteName)
                If sitepks IsNot Nothing AndAlso sitepks.Count > 0 Then
                    .WhereIn(OBJ.Site.Prop.PrimaryKey, sitepks)
                End If
            End With

            jn.WhereGreaterorEqual(prop.ReadTime, startdate)
            jn.WhereLessorEqual(prop.ReadTime, enddate)
            If lst IsNot Nothing Then
                jn.WhereIn(prop.Severity, lst)
            End If
            jn.OrderDescending(prop.PrimaryKey)
            Return GetListFromQuery(jn.GetMe)
        End Function


        ''' <summary>
        ''' Same joins and inclusive ReadTime range, with no severity or site filters; ordering is
        ''' site name then primary key descending, as in AlertDataBetweenDesc.
        ''' </summary>
        Public Function AlertDataBetweenasc(startdate As Date, enddate As Date) As List(Of DAL.OBJ.AlertData)
            Dim jn = GetNewJoin()
            Dim egmjn = jn.InnerJoin(prop.EGM_Parent)
            egmjn.InnerJoin(OBJ.EGM.Prop.MachineGroup_Parent)
            egmjn.InnerJoin(OBJ.EGM.Prop.Site_Parent).OrderAscending(OBJ.Site.Prop.SiteName)
            jn.WhereGreaterorEqual(prop.ReadTime, startdate)
            jn.WhereLessorEqual(prop.ReadTime, enddate)
            jn.OrderDescending(prop.PrimaryKey)
            Return GetListFromQuery(jn.GetMe)
        End Function

        ''' <summary>
        ''' Returns all alerts that carry one Session_ID.
        ''' </summary>
        Public Function ZGgetBySession(sessionId As Long) As List(Of DAL.OBJ.AlertData)
            Dim jn = GetNewJoin()
            jn.Where(prop.Session_ID, sessionId)
            Return GetListFromQuery(jn.GetMe)
        End Function

    End Class

    ''' <summary>
    ''' Service whose connection data comes from the archive settings.
    ''' </summary>
    Public Class BPArchService
        Inherits BPSqlService
        Private Shared _inst As BPArchService


        Public Shared ReadOnly Property Inst As BPArchService
            Get
                If _inst Is Nothing Then
                    _inst = New BPArchService
                End If
                Return _inst
            End Get
        End Property


        ''' <summary>
        ''' Builds and reads a fresh ArchiveSettings on every call.
        ''' </summary>
        Public Overrides Function FindCondata() As CR.Connections.IConnectionData
            Dim toreturn As New ArchiveSettings
            toreturn.ReadAll()
            Return toreturn
        End Function

    End Class

    Public Class BPService
        Inherits BPSqlService
        Private Shared _inst As BPService


        Public Shared ReadOnly Property Inst As BPService
            Get
                If _inst Is Nothing Then
                    _inst = New BPService
                End If
                Return _inst
            End Get
        End Property


        ''' <summary>
        ''' Returns the live database settings with ShouldWrite set.
        ''' </summary>
        Public Overrides Function FindCondata() As CR.Connections.IConnectionData
            Dim toreturn As New AmRegistry.DataBaseSettings
            toreturn.ShouldWrite = True
            Return toreturn
        End Function

    End Class

    ''' <summary>
    ''' Database functions routed to the archive service.
    ''' </summary>
    Public Class AMArchDBF
        Inherits DBFuncs


        Protected Overrides ReadOnly Property GetServ As IBPSQLService
            Get
                Return BPArchService.Inst
            End Get
        End Property


    End Class

    ''' <summary>
    ''' Typed database functions for t, routed to the archive service.
    ''' </summary>
    Public Class AMArchDBFGen(Of t As {New, ObjectBased.Bpobject})
        Inherits DBFGen(Of t)


        Protected Overrides ReadOnly Property GetServ As IBPSQLService
            Get
                Return BPArchService.Inst
            End Get
        End Property


    End Class


    ''' <summary>
    ''' Database functions routed to the live service.
    ''' </summary>
    Public Class AMDBF
        Inherits DBFuncs


        Protected Overrides ReadOnly Property GetServ As IBPSQLService
            Get
                Return BPService.Inst
            End Get
        End Property


    End Class


    ''' <summary>
    ''' Typed database functions for t, routed to the live service.
    ''' </summary>
    Public Class AMDBFGen(Of t As {New, ObjectBased.Bpobject})
        Inherits DBFGen(Of t)


        Protected Overrides ReadOnly Property GetServ As IBPSQLService
            Get
                Return BPService.Inst
            End Get
        End Property


    End Class

#End Region

End Namespace
