' Shows import specifications in a grid and lets the user edit them. On load the form creates a
' FormGridH helper subclass that fills the grid from ImportSpecSv.Inst.Getall. The form hands its
' grid, binding source and bar buttons to that helper through IGridForm. Every toolbar action
' except Exit first asks the helper for the focused ImportSpec and does nothing when it gets
' Nothing. Directory and remote-file changes are saved through SaveFocusObject and the grid is
' redrawn, while the column, file and test dialogs are given the spec object itself.
Imports CRD
Imports CRD.GridForm
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports CR
Imports DevExpress.XtraBars
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports SQLLib.Serv


Public Class frmImportSpecs
    Inherits System.Windows.Forms.Form
    Implements IGridForm

    Public ReadOnly Property DeleteButton As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.DeleteButton
        Get
            Return barDelete
        End Get
    End Property

    Public ReadOnly Property AddButton As DevExpress.XtraBars.BarButtonItem Implements CRD.GridForm.IGridForm.AddButton
        Get
            Return BarAdd
        End Get
    End Property

    Public ReadOnly Property GridView As GridView Implements IGridForm.GridView
        Get
            Return Me.GridView1
        End Get
    End Property

    Public ReadOnly Property BindingSource As BindingSource Implements IGridForm.BindingSource
        Get
            Return Me.ImportSpecBindingSource
        End Get
    End Property

    Public ReadOnly Property Form As System.Windows.Forms.Form Implements CRD.GridForm.IGridForm.Form
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' Set only in the Load handler, so it is Nothing until the form has loaded, and every toolbar
    ''' handler that reads it relies on Load having run.
    ''' </summary>
    Private _FormgridH As FormGridH(Of ImportSpec)

    Private Class Fgh
        Inherits FormGridH(Of ImportSpec)

        Sub New(ByVal frm As frmImportSpecs)
            ' The base helper receives this form, the shared service instance, an eb editor
            ' builder and False.
            MyBase.New(frm, ImportSpecSv.Inst, New eb(), False)

        End Sub

        ''' <summary>
        ''' Adds no members, so the inherited EditorBuilder behaviour is used as it is.
        ''' </summary>
        Private Class eb
            Inherits EditorBuilder

        End Class

        Private ReadOnly Property frmlb As frmImportSpecs
            Get
                Return _frm
            End Get
        End Property

        ''' <summary>
        ''' Whenever the helper asks for data, the grid's rows come from the service's Getall list.
        ''' </summary>
        Protected Overrides Function GetDataSource() As System.Collections.IList
            Return ImportSpecSv.Inst.Getall
        End Function

    End Class

    Private Sub frmImportSpecs_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        _FormgridH = New Fgh(Me)
        _FormgridH.Load()
        ' With the control box hidden, the Exit bar button is the form's own way to close.
        Me.ControlBox = False
    End Sub

    Private Sub BarExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barSetdirectory_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barSetdirectory.ItemClick
        Dim fobj As ImportSpec = _FormgridH.GetfocusObject(-1)
        If fobj IsNot Nothing Then
            Dim fdialog = New FolderBrowserDialog
            ' In Visual Basic a Nothing string also equals "", so a missing or empty directory
            ' starts the dialog in the application's folder.
            If fobj.ImportDirectory = "" Then
                fdialog.SelectedPath = My.Application.Info.DirectoryPath
            Else
                fdialog.SelectedPath = fobj.ImportDirectory
            End If
            ' The path is stored only on OK; on Cancel the spec stays unchanged and nothing is
            ' saved.
            If fdialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                fobj.ImportDirectory = fdialog.SelectedPath
                ' The spec is saved before RefreshData, so the grid redraws with the stored value.
                _FormgridH.SaveFocusObject()
                Me.GridView1.RefreshData()
            End If
            fdialog.Dispose()
        End If
    End Sub

    Private Sub BarEditcolumns_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarEditcolumns.ItemClick
        Dim fobj As ImportSpec = _FormgridH.GetfocusObject(-1)
        If fobj IsNot Nothing Then
            Dim frmImpcols As New frmImportColumns(fobj)
            frmImpcols.ShowDialog()
            frmImpcols.Dispose()
        End If
    End Sub

    Private Sub BarSetColsFromFile_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarSetColsFromFile.ItemClick
        Dim fobj As ImportSpec = _FormgridH.GetfocusObject(-1)
        If fobj IsNot Nothing Then
            Dim frmImpfiles As New frmImportFiles(fobj)
            frmImpfiles.ShowDialog()
            frmImpfiles.Dispose()
        End If
    End Sub

    Private Sub BarOpenDir_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarOpenDir.ItemClick
        Dim fobj As ImportSpec = _FormgridH.GetfocusObject(-1)
        If fobj IsNot Nothing Then
            ' Opens a new Explorer window with the /n and /e switches at the spec's import
            ' directory.
            System.Diagnostics.Process.Start("explorer.exe", String.Format("/n, /e, {0}", fobj.ImportDirectory))
        End If
    End Sub

    Private Sub BarTestimport_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarTestimport.ItemClick
        Dim Speccurr As ImportSpec = _FormgridH.GetfocusObject(-1)
        If Speccurr IsNot Nothing Then
            Dim frmtimp = New frmTestImport(Speccurr)
            frmtimp.ShowDialog()
            frmtimp.Dispose()
            ' Once the test dialog closes, the helper reloads its data source so the grid shows
            ' the specs as they are now stored.
            _FormgridH.SetDataSourceRefresh()
        End If
    End Sub

    Private Sub BarSetRemotefile_ItemClick(sender As Object, e As ItemClickEventArgs) Handles BarSetRemotefile.ItemClick
        Dim fobj As ImportSpec = _FormgridH.GetfocusObject(-1)
        If fobj IsNot Nothing Then
            Dim fdialog = New OpenFileDialog
            ' Uses the same Nothing-or-empty check as the directory picker, and suggests
            ' Linksepec.csv in the application folder as the default.
            If fobj.RemoteFullFileName = "" Then
                fdialog.FileName = String.Format("{0}\Linksepec.csv", My.Application.Info.DirectoryPath)
            Else
                fdialog.FileName = fobj.RemoteFullFileName
            End If
            If fdialog.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Stores the full path of the chosen file, which is then saved and redrawn in the
                ' same order as the directory picker.
                fobj.RemoteFullFileName = fdialog.FileName
                _FormgridH.SaveFocusObject()
                Me.GridView1.RefreshData()
            End If
            fdialog.Dispose()
        End If
    End Sub

End Class
