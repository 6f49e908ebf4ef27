' Holds what a clicked history grid cell refers to: the row's record, the column's field name and,
' for fund columns, the amount. It uses these to look up counterpart transactions. A click on a
' funds-in field searches funds-out records, and a click on Funds_OutDec searches funds-in
' records. Live searches scale the amount by 100 and take a time window and a variance percentage
' from the site configuration.
Imports System.Collections.Generic
Imports LorbeZo
Imports LorbeZo.ReportObjects

Namespace MachinesHistory
Public Class ItemClickInfo
    Public FundAmount As Double
    Public FieldName As String
    ''' <summary>
    ''' Defaults to the shared property set; the grid constructor replaces it with the prop it is
    ''' given.
    ''' </summary>
    Dim prop As WGD.ExtraProp = WGD.EProp
    Public Sub New(rowhandle As Integer, col As DevExpress.XtraGrid.Columns.GridColumn, gvGroupData As DevExpress.XtraGrid.Views.Grid.GridView, prop As WGD.ExtraProp)
        Me.prop = prop
        Wd = gvGroupData.GetRow(rowhandle)
        Dim obj = (gvGroupData.GetRowCellValue(rowhandle, col))
        ' The field name is passed in explicitly because FieldName is only assigned below.
        ' FundAmount stays 0 for non-fund columns and for values that are not numeric.
        If ShouldShow(col.FieldName) AndAlso IsNumeric(obj) Then
            FundAmount = obj
        End If
        FieldName = col.FieldName
    End Sub
    Public Sub New(fundAmount As Double, fieldName As String, wd As WGD)
        Me.FundAmount = fundAmount
        Me.FieldName = fieldName
        Me.Wd = wd
    End Sub
    ''' <summary>
    ''' An empty argument falls back to FieldName; only the three funds-in fields and Funds_OutDec
    ''' return True.
    ''' </summary>
    Public Function ShouldShow(Optional fname As String = "") As Boolean
        If fname = "" Then fname = FieldName
        Select Case fname
            Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                Return True
            Case prop.Funds_OutDec
                Return True
            Case Else
                Return False
        End Select
    End Function

    Public ReadOnly Property NosimilarMessage As String
        Get
            Select Case FieldName
                Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                    Return "no similar funds out found"
                Case prop.Funds_OutDec
                    Return "no similar funds in found"
            End Select
            Return ""
        End Get
    End Property
    Public ReadOnly Property FundmultAmt As Double
        Get
            ' Scales the amount by 100 for the searches, e.g. 12.34 becomes 1234.
            Return FundAmount * 100
        End Get
    End Property

    Function GetVariance(scf As DAL.OBJ.SiteConfigSetting) As Double
        ' Search tolerance in the same scaled units, e.g. an amount of 20 with a setting of 0.05
        ' gives 20 × 100 × 0.05 = 100.
        Return FundAmount * 100 * scf.SearchVariancePcntForSimilarFunds
    End Function

    Function GetWatchSearchAmounts(egmddict As frmhistoryBuilder.Egmdict, scf As DAL.OBJ.SiteConfigSetting) As List(Of DAL.OBJ.PMWatchDataDirect)
        Dim wlist As List(Of DAL.OBJ.PMWatchDataDirect)
        Select Case FieldName
            Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                wlist = DAL.Serv.PmWatchdataDirectSv.Inst.ZSearchWatchAmountFundsOut(Wd.UpdateTime, FundmultAmt, scf.SearchMinutesForSimilarFunds, GetVariance(scf), Wd.Site_ID)
            Case prop.Funds_OutDec
                wlist = DAL.Serv.PmWatchdataDirectSv.Inst.ZSearchWatchAmountFundsin(Wd.UpdateTime, FundmultAmt, scf.SearchMinutesForSimilarFunds, GetVariance(scf), Wd.Site_ID)
            Case Else
                wlist = New List(Of DAL.OBJ.PMWatchDataDirect)
        End Select
        Dim filteredlist As New List(Of DAL.OBJ.PMWatchDataDirect)
        ' Drops matches from the same EGM with the same ResetNo as the clicked row, keeping those
        ' from other machines or other resets.
        For Each watchData As DAL.OBJ.PMWatchDataDirect In wlist
            If watchData.EGM_ID <> Wd.EGM_ID Then
                filteredlist.Add(watchData)
            ElseIf watchData.ResetNo <> Wd.ResetNo Then
                filteredlist.Add(watchData)
            End If

        Next
        egmddict.UpdatAllParents(filteredlist)
        Return filteredlist
    End Function

    Function GetWGDSearchAmounts(egmddict As frmhistoryBuilder.Egmdict, scf As DAL.OBJ.SiteConfigSetting) As List(Of WGD)
        ' Uses the archived group data instead of the live watch service. The result is not
        ' filtered, and fields that are not fund fields get an empty list.
        Select Case FieldName
            Case prop.ElectronicFundsInDec, prop.TicketedFundsInDec, prop.Cash_InDec
                Return TempMainArchived.AllWatchGroupData.Inst.SearchWatchAmountFundsOut(Wd, FundmultAmt)
            Case prop.Funds_OutDec
                Return TempMainArchived.AllWatchGroupData.Inst.SearchWatchAmountFundsin(Wd, FundmultAmt)
        End Select
        Return New List(Of WGD)
    End Function
    ''' <summary>
    ''' The record of the clicked row, set by both constructors and read by the searches for time,
    ''' site, EGM and reset.
    ''' </summary>
    Public Wd As WGD

End Class

End Namespace
