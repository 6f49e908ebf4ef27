' Shows every EGM record in a grid and plugs into a shared grid helper through IGridForm. On load,
' the nested Fgh helper is built and loaded; it fetches the list from EGMSv.Inst.ZGetwithsite. A
' background check runs over the grid's current data rows and sets each EGM's DataFound flag,
' reporting progress as it goes. When that check finishes without error, BarRunDelete is enabled.
' The delete action then picks stale rows without data and passes them to frmEGMDelete. The CSV
' export writes either all rows or only those with a blank MachineID, sorted by electronic id.
Imports NMPApp
Imports CRD
Imports CRD.GridForm
Imports LorbeZo.TempMainArchived
Public Class frmAllEgms


    Implements IGridForm

    'REGION IGridForm
    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property

    Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property
    Public ReadOnly Property GridView As DevExpress.XtraGrid.Views.Grid.GridView Implements IGridForm.GridView
        Get
            Return GridView1
        End Get
    End Property
    Public ReadOnly Property BindingSource As System.Windows.Forms.BindingSource Implements IGridForm.BindingSource
        Get
            Return PMSiteEGMBindingSource
        End Get
    End Property
    Public ReadOnly Property Form As System.Windows.Forms.Form Implements IGridForm.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Created in the Load handler, and BarRunDelete uses it to refresh the grid, so it has to
    ''' exist before any toolbar action runs.
    ''' </summary>
    Dim _FormgridH As FormGridH(Of DAL.OBJ.EGM)

    Private Class Fgh
        Inherits FormGridH(Of DAL.OBJ.EGM)

        Sub New(ByVal frm As frmAllEgms)
            ' Hands the base helper this form, the EGM service instance, an editor builder with no
            ' setup of its own, and False.
            MyBase.New(frm, DAL.Serv.EGMSv.Inst, New eb, False)

        End Sub

        Private ReadOnly Property frmlb As frmAllEgms
            Get
                ' The cast holds because the constructor only accepts a frmAllEgms as the form.
                Return CType(_frm, frmAllEgms)
            End Get
        End Property

        Protected Overrides Function GetDataSource() As IList
            ' Every reload also rewrites the count caption, so a list of 42 items shows "Total
            ' count  = 42".
            Dim _workList As List(Of DAL.OBJ.EGM) = DAL.Serv.EGMSv.Inst.ZGetwithsite
            frmlb.BarCount.Caption = "Total count  = " & _workList.Count

            Return _workList

        End Function


        Protected Overrides Sub OnValueChangedSave(ByVal obj As DAL.OBJ.EGM)
            MyBase.OnValueChangedSave(obj)


        End Sub

        Protected Overrides Sub GridView1_CellValueChanged(sender As Object, e As DevExpress.XtraGrid.Views.Base.CellValueChangedEventArgs)
            ' Reference base class implementation
            MyBase.GridView1_CellValueChanged(sender, e)

        End Sub

        Private Class eb
            Inherits EditorBuilder

            Public Sub New()

            End Sub

        End Class
    End Class

    Private Sub frmPMSiteEGMs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        ' With the control box hidden, the form is closed through barExit.
        ControlBox = False

    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()

    End Sub

    Private Sub BarCsvFile_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCsvFile.ItemClick
        Dim _dlg As New SaveFileDialog
        Dim _docpath As NMPApp.AmRegistry = New AmRegistry

        _dlg.InitialDirectory = _docpath.DocumentPath
        Dim _sc As NMPApp.AmRegistry.SiteConfigSettings = New AmRegistry.SiteConfigSettings()
        ' The suggested file name starts with the site configuration's VenueGroup and ends in
        ' either _BlankMachineIds.csv or _AllMachines.csv, depending on the toggle.
        If BarIncludeOnlyNull.Checked Then _dlg.FileName = _sc.VenueGroup & "_BlankMachineIds.csv" Else _dlg.FileName = _sc.VenueGroup & "_AllMachines.csv"

        If _dlg.ShowDialog = DialogResult.OK Then
            Dim _workblankmachineids As New List(Of DAL.OBJ.EGM)

            If BarIncludeOnlyNull.Checked Then
                For Each egm As DAL.OBJ.EGM In PMSiteEGMBindingSource.DataSource
                    ' In VB a Nothing string compares equal to "", so records with no MachineID at
                    ' all are exported too.
                    If egm.MachineID = "" Then _workblankmachineids.Add(egm)
                Next
            Else
                ' The data source object is assigned by reference, not copied, so the sort below
                ' reorders that same object.
                _workblankmachineids = PMSiteEGMBindingSource.DataSource

            End If

            ' The sort is ascending by egmElectronicId, through Egmcomparer.
            _workblankmachineids.Sort(New Egmcomparer)
            CR.CSV.File.CreateFile(Of DAL.OBJ.EGM)(_workblankmachineids, _dlg.FileName, DAL.OBJ.EGM.Columns)

        End If

    End Sub

    Private Sub BarRunDelete_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarRunDelete.ItemClick
        Dim filteredlist As List(Of DAL.OBJ.EGM) = getfilteredlist()
        Dim workList As New List(Of DAL.OBJ.EGM)

        For Each egm As DAL.OBJ.EGM In filteredlist
            ' DataFound comes from the background check, so rows the check has not yet visited
            ' keep whatever value they already had.
            If egm.DataFound = False Then
                ' A row qualifies only if it was last updated more than three months before now,
                ' its LastImportFileTime is exactly 1 January 1900, and it is not a DScale
                ' machine.
                If egm.updatedTime < Now.AddMonths(-3) AndAlso egm.LastImportFileTime = New DateTime(1900, 1, 1) AndAlso egm.MachineType <> NMPApp.MachineTypes.DScale Then
                    workList.Add(egm)
                End If
            End If
        Next

        If workList.Count = 0 Then
            MsgBox("No Devices found")
            Exit Sub
        End If

        Using frmdelete As New frmEGMDelete(workList)
            ' The grid reloads only when the delete dialog returns OK.
            If frmdelete.ShowDialog() = DialogResult.OK Then _FormgridH.SetDataSourceRefresh()
        End Using

    End Sub

    Private Sub BarFindUnused_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarCheckDataFound.ItemClick
        ' The button is disabled first because calling RunWorkerAsync while the worker is still
        ' busy throws an InvalidOperationException.
        BarCheckDataFound.Enabled = False
        BackgroundWorker1.RunWorkerAsync(getfilteredlist())
    End Sub

    Private Function getfilteredlist() As Object


        Dim workList As List(Of DAL.OBJ.EGM) = New List(Of DAL.OBJ.EGM)
        ' Index-based GetRow over DataRowCount takes the view's data rows as they currently stand
        ' in the grid.
        For ichk As Integer = 0 To GridView1.DataRowCount - 1
            Dim _obj As DAL.OBJ.EGM = GridView1.GetRow(ichk)
            workList.Add(_obj)

        Next

        Return workList
    End Function

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim filteredlist As List(Of DAL.OBJ.EGM) = CType(e.Argument, List(Of DAL.OBJ.EGM))
        Dim removefromlist As New List(Of DAL.OBJ.EGM)

        Dim ioverall As Integer
        For Each egm As DAL.OBJ.EGM In filteredlist
            ' The lookup window is the two years before now; a machine with no record there gets
            ' DataFound False, and all others get True.
            If AllWatchGroupData.Inst.FindEGM(egm.PrimaryKey, Now.AddYears(-2)) Is Nothing Then
                removefromlist.Add(egm)
                egm.DataFound = False
            Else

                egm.DataFound = True ' will be default fallse on db so this should suffice on saving to db 


            End If
            ' Progress is reported on every 20th item; with 50 items, reports go out at indexes 0,
            ' 20 and 40, giving 0%, 40% and 80%. An empty list never enters the loop, so there is
            ' no division by zero.
            If ioverall Mod 20 = 0 Then
                Dim _PercentComplete As Single = ioverall / filteredlist.Count * 100
                BackgroundWorker1.ReportProgress(_PercentComplete)
            End If
            ioverall += 1
        Next
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            ' After a failure the DataFound flags may be only partly set, so delete stays disabled
            ' while the check can be run again.
            BarProgress.Caption = "Check failed"
            BarRunDelete.Enabled = False
            BarCheckDataFound.Enabled = True
            MsgBox(e.Error.Message)
            Exit Sub
        End If
        ' The last progress report is always below 100, so the final caption is set here instead.
        BarProgress.Caption = "100% Complete "
        GridView1.RefreshData()
        BarRunDelete.Enabled = True
        BarCheckDataFound.Enabled = True

    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        Dim _iPercent As Integer = e.ProgressPercentage
        BarProgress.Caption = e.ProgressPercentage & "% Complete "
        ' The refresh shows the DataFound values as the worker changes them.
        GridView1.RefreshData()
    End Sub

    Private Class Egmcomparer
        Implements IComparer(Of DAL.OBJ.EGM)

        Public Function Compare(x As DAL.OBJ.EGM, y As DAL.OBJ.EGM) As Integer Implements System.Collections.Generic.IComparer(Of DAL.OBJ.EGM).Compare
            ' Gives ascending order by egmElectronicId, and equal ids compare as 0.
            If x.egmElectronicId > y.egmElectronicId Then
                Return 1
            ElseIf x.egmElectronicId = y.egmElectronicId Then
                Return 0
            Else
                Return -1
            End If

        End Function
    End Class
End Class
