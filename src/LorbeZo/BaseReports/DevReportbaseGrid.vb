' Report-maker base that takes its columns and filter from a stored report definition (`_ri`) and
' a machine dictionary. The constructor stores both, creates a dictionary when none is given, and
' initialises it if required. `BuidColsFromRi` loads the definition's column records and passes
' its active filter to the column builder. `Filter` reads and writes the definition's filter when
' there is a definition, and a local field when there is not.
Imports DAL.Serv
Imports DevExpress.XtraReports.UI
Imports DevReport

Namespace BaseReports
Public MustInherit Class DevReportbaseGrid(Of t As XtraReport, c As Class)
    Inherits DevReports.ReportmakerGrid(Of t, c)

    Protected _ri As DAL.OBJ.EReport
    Protected _egmdict As Egmdict

    Sub New(ri As DAL.OBJ.EReport, dict As Egmdict)
        _ri = ri
        _egmdict = dict

        If _egmdict Is Nothing Then
            _egmdict = New Egmdict
        End If
        _egmdict.InitifRequired()
    End Sub


    ''' <summary>
    ''' This constructor leaves `_ri` Nothing, so `BuidColsFromRi` does nothing and `Filter` uses
    ''' only `_Activefilter`.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Overridable Sub BuidColsFromRi()

        ' Without a definition no columns are loaded and the builder keeps its current columns and
        ' filter.
        If _ri IsNot Nothing Then
            Dim ris As List(Of DAL.OBJ.ERIColumn) = ERIColumnSv.Inst.GetFromRI(Of DAL.OBJ.ERIColumn)(_ri, False)
            MyBase.SetColumns(Of DAL.OBJ.ERIColumn)(ris)
            Dim tcbb As DevReports.Columns.TableColumnBuilder = _tcb
            If tcbb IsNot Nothing Then
                tcbb.SetFilter(_ri.ActiveFilter)
            End If

        End If

    End Sub

    Public Overrides Property Filter As String
        Get
            If _ri IsNot Nothing Then
                Return _ri.ActiveFilter
            Else
                Return _Activefilter
            End If

        End Get
        Set(value As String)

            If _ri IsNot Nothing Then
                _ri.ActiveFilter = value
            End If


            ' The value is also kept locally and pushed to any existing column builder, so columns
            ' that are already built filter by the new value.
            _Activefilter = value
            Dim tcbb As DevReports.Columns.TableColumnBuilder = _tcb
            If tcbb IsNot Nothing Then
                tcbb.SetFilter(value)
            End If

        End Set

    End Property


End Class
End Namespace
