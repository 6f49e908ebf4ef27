' Base class for report makers whose grid columns for WGDMS rows are stored as ERIColumn records
' of an EReport that each subclass supplies. Init loads those records once and uses them, or falls
' back to the default player columns when there are none.
Imports DevReports.Columns.TableColumnBuilder
Imports DevReports.CSVAttachments.TableColbuilderCSAtachCreatorWithHiddenvalues
Imports DevReports.Columns
Imports DevReports

Namespace Reportmakers.BaseERReport
''' <summary>
''' columns defined as DB record for base er report here
''' </summary>
''' <remarks></remarks>
Public MustInherit Class ErColumnReportMaker(Of t As DevExpress.XtraReports.UI.XtraReport, c As Class)
    Inherits ReportmakerGrid(Of t, c)

    Public Property ERColDict As Dictionary(Of String, DAL.OBJ.ERIColumn)
    Protected MustOverride Function GetEr() As DAL.OBJ.EReport

    Protected Overridable Sub GetErColdictifnull()
        ' Loads only once: a dictionary already set, even by a caller, is kept and GetEr is not
        ' called. If GetEr returns Nothing, the property stays Nothing.
        If ERColDict Is Nothing Then
            Dim erp As DAL.OBJ.EReport = GetEr()
            If erp IsNot Nothing Then
                ERColDict = DAL.Serv.ERIColumnSv.Inst.GetdictFromRI(Of DAL.OBJ.ERIColumn)(erp, True)
            End If
        End If
    End Sub

    Public Overrides Sub Init()
        Dim wid As Integer = 0
        GetErColdictifnull()

        ' An empty dictionary is treated the same as a missing one.
        If ERColDict Is Nothing OrElse ERColDict.Count = 0 Then
            Dim lstcl As List(Of LorbeZo.Columm.ColInfo) = Columm.DefaultPlayerWGColumnBuilder.GetColinfos(Of Columm.ColInfo)(GetType(LorbeZo.ReportObjects.MemberSessions.WGDMS), wid)
            _tcb = New TableColumnBuilder(GetType(LorbeZo.ReportObjects.MemberSessions.WGDMS))
            _tcb.SetColumns(Of Columm.ColInfo)(lstcl)
        Else
            _tcb = New TableColumnBuilder(GetType(LorbeZo.ReportObjects.MemberSessions.WGDMS))
            _tcb.SetColumns(ERColDict.Values.ToList)
        End If

    End Sub

End Class
End Namespace
