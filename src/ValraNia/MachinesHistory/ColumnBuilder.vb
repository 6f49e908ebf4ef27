' Builds the ordered list of grid column definitions for machine history rows. Each definition
' pairs a caption with a property name taken from the shared ExtraProp instance. A site-name
' column comes first, and only when more than one site exists. When OnSetColumn receives a built
' column, the builder keeps references to the grouping column and the update-time column, so the
' form can sort and group by them later.
Namespace MachinesHistory


    ''' <summary>
    ''' builds Fundstransfer and games played columns
    ''' </summary>
    Public Class ColumnBuilder
        Inherits CRD.GridUtilities.ColumnBuilderBase
        ''' <summary>
        ''' Shared ExtraProp instance whose members give the property names used in every ColInfo
        ''' here and in the form's Select Case checks on FieldName.
        ''' </summary>
        Protected prop As LorbeZo.ReportObjects.WGD.ExtraProp = LorbeZo.ReportObjects.WGD.EProp
        Public colGroup As DevExpress.XtraGrid.Columns.GridColumn
        Public colUpdateTime As DevExpress.XtraGrid.Columns.GridColumn
        ''' <summary>
        ''' Overridable so a subclass can force or suppress the site column; by default the site
        ''' service decides.
        ''' </summary>
        Protected Overridable ReadOnly Property ShowsiteNames() As Boolean
            Get
                Return DAL.Serv.Sitesv.Inst.HasMultipleSites
            End Get
        End Property

        Public Overrides Function GetColinfos() As System.Collections.Generic.List(Of CRD.GridUtilities.ColumnBuilderBase.ColInfo)
            Dim lst As New System.Collections.Generic.List(Of ColInfo)
            ' The site column has to be added first so it leads the grid when present.
            If ShowsiteNames Then
                lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo(New DAL.LanguagePhrases().SiteNameHeader, prop.SiteName))
            End If
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("time updated", prop.UpdateTime))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Cash In", prop.Cash_InDec, "Cash In"))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("TicketedFundsIn", prop.TicketedFundsInDec, "TicketedFundsIn"))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Electronic Funds In", prop.ElectronicFundsInDec, "Electronic Funds In"))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Funds Out", prop.Funds_OutDec, "Funds Out"))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Turnover", prop.TurnoverDec, "Turnover"))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("GameAndSAPWon", prop.GameAndSAPWonDec, "GameAndSAPWon"))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Cashable", prop.CashableDec, "Cashable"))
            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Games Played", prop.Games_Played, "Games Played"))

            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Wins Meter", prop.WinsMeter))

            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Session No", prop.Session_ID, "Session No"))

            lst.Add(New CRD.GridUtilities.ColumnBuilderBase.ColInfo("Average Bet", prop.AverageBet))
            Return lst
        End Function

        ''' <summary>
        ''' Defaults to the session id. OnSetColumn compares against this value, so an override
        ''' changes which column becomes colGroup.
        ''' </summary>
        Friend Overridable ReadOnly Property GroupField() As String
            Get
                Return prop.Session_ID
            End Get
        End Property
        ''' <summary>
        ''' GroupField is tested first, so if an override made it equal to UpdateTime, colUpdateTime
        ''' would stay Nothing. A field that never matches leaves its reference Nothing, and the
        ''' form checks for that before using colUpdateTime.
        ''' </summary>
        Protected Overrides Sub OnSetColumn(ByVal col As DevExpress.XtraGrid.Columns.GridColumn, ByVal ci As CRD.GridUtilities.ColumnBuilderBase.ColInfo)
            If ci.Name = GroupField Then
                colGroup = col
            ElseIf ci.Name = prop.UpdateTime Then
                colUpdateTime = col
            End If
        End Sub
    End Class
End Namespace
