' Lets the user map the columns of an import file onto the column types of an import spec, and
' stores that mapping as ImportCol records. The constructor loads the spec with its children,
' indexes its saved columns by ColIndex and binds the spec's line columns to the grid, whose type
' lookup is built by eb. Once a file is picked, setdatasource reads the line at _currentPos and
' passes in the columns already set in the grid, so the mapping carries over as the user steps
' through lines. Saving matches grid rows to saved columns by row position and then closes the
' form.
Imports NMPApp
Imports CyroRo
Imports DAL
Imports DAL.OBJ
Imports DAL.Serv
Imports DevExpress.XtraBars
Public Class frmImportFiles
    ''' <summary>
    ''' Supplies the ColumnType lookup. Every property type is treated as an enum, and the enum
    ''' offered is EGMImportColumns for EGM specs and JackpotImportColumns for every other import
    ''' type.
    ''' </summary>
    Private Class eb
        Inherits CRD.EnumLookupBuilder
        Private _spec As CyroRo.ImportSpecLogic
        Public Sub New(spec As ImportSpecLogic)
            _spec = spec
        End Sub
        Public Default Overrides ReadOnly Property GetEnumtype(proptype As System.Type) As Type
            Get

                If _spec.ImportType = ImportTypes.EGM Then
                    Return GetType(EGMImportColumns)
                Else
                    Return GetType(JackpotImportColumns)
                End If


            End Get
        End Property

        Public Overrides ReadOnly Property IsenumType(proptype As System.Type) As Boolean
            Get
                Return True
            End Get
        End Property
        Protected Overrides ReadOnly Property GetvalueMember As String
            Get
                Return CR.StringWrapper.prop.Value
            End Get
        End Property
    End Class

    Private _spec As ImportSpecLogic
    ''' <summary>
    ''' Saved columns keyed by ColIndex; Save looks up each grid row's position here.
    ''' </summary>
    Private _dict As New Generic.Dictionary(Of Integer, ImportCol)
    ''' <summary>
    ''' Zero-based line of _fileName shown in the grid.
    ''' </summary>
    Private _currentPos As Integer
    Private _fileName As String

    Public Sub New(spec As ImportSpec)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _spec = ImportSpecSv.Inst.GetOnewithChildren(Of ImportSpecLogic)(spec)
        For Each c In _spec.ImportCol_List
            ' When two saved columns share a ColIndex, only the first is kept, and the later one
            ' is neither updated nor deleted on save.
            If Not _dict.ContainsKey(c.ColIndex) Then
                _dict.Add(c.ColIndex, c)
            End If

        Next

        Dim list = _spec.GetlistofLinecols()
        Me.ImportSpecLogic_LineColumnsBindingSource.DataSource = list

        Dim e As New eb(_spec)
        ' The row type passed to Build follows the spec's import type, matching the enum that eb
        ' returns.
        If _spec.ImportType = NMPApp.ImportTypes.EGM Then
            e.Build(Of ImportSpecLogic.LineColsEGM)(Me.rileColType, "ColumnType", Nothing, False, Nothing)
        Else
            e.Build(Of ImportSpecLogic.LineColsJackpot)(Me.rileColType, "ColumnType", Nothing, False, Nothing)
        End If
    End Sub

    Private Sub barcheckFile_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barcheckFile.ItemClick
        Dim filedialog As New OpenFileDialog
        filedialog.InitialDirectory = Me._spec.ImportDirectory
        If filedialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            _fileName = filedialog.FileName
            ' A newly picked file always starts at its first line.
            _currentPos = 0
            barAutoCreate.Enabled = True
            setdatasource()

        End If
        filedialog.Dispose()
    End Sub

    Private Sub Barsave_ItemClick(sender As Object, e As ItemClickEventArgs) Handles Barsave.ItemClick
        ' If the grid source is not a List(Of ILineCols), nothing is written but the form still
        ' closes.
        Dim list = TryCast(ImportSpecLogic_LineColumnsBindingSource.DataSource, Generic.List(Of ImportSpecLogic.ILineCols))
        Dim ev As ImportCol = Nothing
        Dim i As Integer
        If list IsNot Nothing Then
            For Each Line In list
                ' Row position i is taken as the column index: row 2 updates the saved column with
                ' ColIndex 2, or saves the row's own ImportCol if no such column exists.
                If _dict.ContainsKey(i) Then
                    ev = _dict(i)
                Else
                    ev = Nothing
                End If
                If Line.Importcocol IsNot Nothing Then
                    Line.Importcocol.ImportSpec_Parent = _spec
                    If ev IsNot Nothing Then
                        ev.ColType = Line.Importcocol.ColType
                        ev.ImportSpec_Parent = Me._spec

                        ImportColSv.Inst.SaveObject(ev)
                    Else
                        ImportColSv.Inst.SaveObject(Line.Importcocol)
                    End If

                ElseIf ev IsNot Nothing Then
                    ImportColSv.Inst.Delete(ev)
                End If
                i += 1
            Next

        End If
        Me.Close()
    End Sub

    Private Sub barExit_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barExit.ItemClick
        Me.Close()
    End Sub

    Private Sub barPrevious_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barPrevious.ItemClick
        If _currentPos > 0 Then
            _currentPos -= 1
            setdatasource()
        End If

    End Sub

    ''' <summary>
    ''' Returns Nothing when the grid holds no line list. Otherwise it returns only the rows that
    ''' are marked set and have a column, which ReadfileLine uses to keep the mapping on the next
    ''' line.
    ''' </summary>
    Private Function GetImportCols() As Generic.List(Of ImportCol)

        Dim list = TryCast(ImportSpecLogic_LineColumnsBindingSource.DataSource, Generic.List(Of ImportSpecLogic.ILineCols))
        Dim importcols As New Generic.List(Of ImportCol)
        If list IsNot Nothing Then
            For Each Line In list
                If Line.isSet AndAlso line.Importcocol IsNot Nothing then 
                    importcols.Add(Line.Importcocol)
                        
                End If
            Next
            Return importcols
        else
            Return Nothing
        End If


    End Function
    Private Sub setdatasource()
        Dim importcols = GetImportCols()
        Try
            ImportSpecLogic_LineColumnsBindingSource.DataSource = _spec.ReadfileLine(_fileName, _currentPos, importcols)
            Me.GridView1.RefreshData()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub barnext_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barnext.ItemClick
        Dim previousSource = ImportSpecLogic_LineColumnsBindingSource.DataSource
        _currentPos += 1
        setdatasource()
        ' Past the last line the grid gets no rows: the shown line is put back.
        If ImportSpecLogic_LineColumnsBindingSource.DataSource Is Nothing AndAlso previousSource IsNot Nothing Then
            ImportSpecLogic_LineColumnsBindingSource.DataSource = previousSource
            Me.GridView1.RefreshData()
        End If
        ' When the line could not be read the grid keeps its rows, so stay on the shown line.
        If ImportSpecLogic_LineColumnsBindingSource.DataSource Is previousSource Then
            _currentPos -= 1
        End If
    End Sub

    Private Sub barAutoCreate_ItemClick(sender As Object, e As ItemClickEventArgs) Handles barAutoCreate.ItemClick
        Dim ErrorString As String = ""
        ' Column definitions are built from the file itself, and a non-empty ErrorString signals
        ' failure.
        Dim importcols = _spec.AutoCreateLineColumnsFromFile(_fileName, ErrorString)
        If ErrorString <> "" Then
            MsgBox(ErrorString)
        Else
            Try
                ' The current line is shown again using the newly created columns.
                ImportSpecLogic_LineColumnsBindingSource.DataSource = _spec.ReadfileLine(_fileName, _currentPos, importcols)
                Me.GridView1.RefreshData()
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
End Class
