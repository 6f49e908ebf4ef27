' Persists DevExpress grid view layouts as XML files under the registry's document path, and
' converts grid columns to and from stored report column records. GridLayoutSaver keeps one layout
' file per form and view. MultiGridLayoutSaver keeps a folder of named layouts per form, remembers
' the last chosen name in a small marker file, and fills a bar menu whose buttons restore those
' layouts. ReportcolumnBuilder reads a view's columns into ERIColumn records, storing each visible
' column's width as a fraction of the total visible width. CreategridColumns and
' PresColinfo.GetColumn scale stored fractions back into pixel widths. The savers share one static
' registry field.
Imports DAL.Serv
Imports DAL.OBJ
Imports System.Xml.Serialization
Imports System.IO
Imports DevReportSettings
Imports DAL
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Views.Base
Imports NMPApp
Namespace GridTools
''' <summary>
''' Column definition that can be filled from a stored ERIColumn record and then turned into a live
''' grid column.
''' </summary>
Public Class PresColinfo
    Inherits LorbeZo.Columm.ColInfo

    Sub New()
    End Sub
    ''' <summary>
    ''' Copies the stored record field by field; FieldName becomes Name, which GetColumn uses as the
    ''' bound field, as part of the control name and as the caption fallback.
    ''' </summary>
    Sub New(ByVal er As DAL.OBJ.ERIColumn)
        With er
            Name = .FieldName
            RelativeWidth = .RelativeWidth
            Caption = .Caption
            SFormat = .SFormat
            FormatType = .FormatType
            SumType = .SumType
            SortOrder = .SortOrder
            GroupIndex = .GroupIndex
            VisibleIndex = .VisibleIndex
        End With
    End Sub
    Sub New(ByVal ci As MivaLio.Columns.ColInfo)
        MyBase.New(ci)
    End Sub

    Sub New(ByVal width As String, ByVal name As String)
        MyBase.New(width, name)
    End Sub

    Sub New(ByVal width As String, ByVal name As String, ByVal caption As String)
        MyBase.New(width, name, caption)
    End Sub

    Sub New(ByVal width As String, ByVal name As String, ByVal FormatType As DevExpress.Utils.FormatType, ByVal FormatString As String, Optional ByVal caption As String = "")
        MyBase.New(width, name, FormatType, FormatString, caption)
    End Sub

    ''' <summary>
    ''' Builds a visible grid column whose width is RelativeWidth scaled by totalwith / totrelwidth.
    ''' For example, relative width 0.25 with total 800 and total relative 1.0 gives 200 pixels.
    ''' Columns share totalwith in proportion only when totrelwidth is the sum of their relative
    ''' widths, and totrelwidth must not be zero.
    ''' </summary>
    Public Overridable Function GetColumn(ByVal totalwith As Integer, ByVal totrelwidth As Double) As DevExpress.XtraGrid.Columns.GridColumn
        Dim col = New DevExpress.XtraGrid.Columns.GridColumn
        col.FieldName = Name
        col.Name = "col" & Name

        col.Visible = True
        col.VisibleIndex = VisibleIndex
        If Caption <> "" Then
            col.Caption = Caption
        Else
            col.Caption = Name
        End If
        ' A display format is applied only when a format type is set; otherwise the grid keeps its
        ' default formatting.
        If FormatType <> MivaLio.Columns.FormatType.None Then
            col.DisplayFormat.FormatType = FormatType
            col.DisplayFormat.FormatString = SFormat
        End If
        If SumType <> DevReportSettings.SummaryItemType.None Then
            ' SFormat is wrapped in a composite placeholder, so "n2" becomes "{0:n2}" and the
            ' summary is shown with the same format as the cells.
            col.Summary.Add(New DevExpress.XtraGrid.GridColumnSummaryItem(SumType, Name, "{0:" & SFormat & "}"))

        End If
        col.Width = RelativeWidth * totalwith / totrelwidth
        Return col
    End Function


End Class
Public Class GridLayoutSaver

    ''' <summary>
    ''' Registry object that supplies the document path. Getpath creates it only when it is missing,
    ''' while GetMultiDirectory replaces it on every call.
    ''' </summary>
    Protected Shared reg As AmRegistry
    ''' <summary>
    ''' An empty path means the per-form, per-view default from Getpath. A missing file is not an
    ''' error, and any exception is swallowed.
    ''' </summary>
    Public Shared Sub DeleteLayout(gv As DevExpress.XtraGrid.Views.Grid.GridView, frm As System.Windows.Forms.Form, Optional ByVal path As String = "")

        If path = "" Then
            path = Getpath(gv, frm)
        End If
        Try


            If IO.File.Exists(path) Then
                IO.File.Delete(path)
            End If
        Catch ex As Exception

        End Try


    End Sub
    ''' <summary>
    ''' The old file is deleted before writing so the XML holds only the current layout. Failures
    ''' while deleting or saving are swallowed, so the caller gets no signal that nothing was saved.
    ''' </summary>
    Public Shared Sub SaveLayout(gv As DevExpress.XtraGrid.Views.Grid.GridView, frm As System.Windows.Forms.Form, Optional ByVal path As String = "")

        If path = "" Then
            path = Getpath(gv, frm)
        End If
        Try


            If IO.File.Exists(path) Then
                IO.File.Delete(path)
            End If
            gv.SaveLayoutToXml(path)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Builds DocumentPath\Layouts\&lt;form name&gt;_&lt;view name&gt;.xml and creates the Layouts
    ''' folder if it is missing. For example, form "frmOrders" with view "gridView1" gives
    ''' ...\Layouts\frmOrders_gridView1.xml. Two forms with the same name therefore share one file.
    ''' </summary>
    Public Shared Function Getpath(gv As DevExpress.XtraGrid.Views.Grid.GridView, frm As System.Windows.Forms.Form) As String
        If reg Is Nothing Then
            reg = New AmRegistry
        End If
        Dim path = reg.DocumentPath() & "\Layouts"
        IO.Directory.CreateDirectory(path)


        path &= "\" & frm.Name & "_" & gv.Name & ".xml"
        Return path
    End Function

    ''' <summary>
    ''' Returns False and leaves the view untouched when no file exists. Unlike SaveLayout,
    ''' exceptions from reading the XML are not caught here.
    ''' </summary>
    Public Shared Function RestoreLayout(gv As DevExpress.XtraGrid.Views.Grid.GridView, frm As System.Windows.Forms.Form) As Boolean

        Dim path = Getpath(gv, frm)

        If IO.File.Exists(path) Then
            gv.RestoreLayoutFromXml(path)
            Return True
        End If
        Return False
    End Function

End Class
''' <summary>
''' Keeps any number of named layouts per form in Layouts\&lt;form name&gt;. A layout's name is its
''' file name without ".xml".
''' </summary>
Public Class MultiGridLayoutSaver
    Inherits GridLayoutSaver

    ''' <summary>
    ''' Creates the form's layout folder if it is missing, so callers can enumerate it right away.
    ''' </summary>
    Protected Shared Function GetMultiDirectory(frm As System.Windows.Forms.Form) As DirectoryInfo
        reg = New NMPApp.AmRegistry
        Dim path = reg.DocumentPath() & "\Layouts" & "\" & frm.Name
        IO.Directory.CreateDirectory(path)
        Return New IO.DirectoryInfo(path)
    End Function

    ''' <summary>
    ''' Names come back in file system order, unsorted. Replace strips every ".xml" in the name, not
    ''' only the extension, so "Sales.xml" gives "Sales".
    ''' </summary>
    Shared Function GetNames(frm As System.Windows.Forms.Form) As List(Of String)
        Dim lst As New List(Of String)
        Dim lstnames = GetMultiDirectory(frm).GetFiles("*.xml")
        For Each fl In lstnames
            lst.Add(fl.Name.Replace(".xml", ""))
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Overwrites by name: it first deletes any file whose derived name matches, then writes the
    ''' view's current layout. The name is used directly as a file name, so it must contain only
    ''' valid file name characters.
    ''' </summary>
    Public Shared Sub SaveOneLayout(frm As System.Windows.Forms.Form, name As String, gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Dim lstnames = GetMultiDirectory(frm).GetFiles("*.xml")
        For Each fl In lstnames
            If fl.Name.Replace(".xml", "") = name Then
                fl.Delete()
            End If
        Next
        Dim path = GetMultiDirectory(frm).FullName & "\" & name & ".xml"

        gv.SaveLayoutToXml(path)

    End Sub
    Public Sub New()

    End Sub
    ''' <summary>
    ''' XML-serialized holder for the last chosen layout name. It is stored in
    ''' &lt;folder&gt;\LastFile\LastFileName.xml, and that subfolder is skipped by the non-recursive
    ''' "*.xml" searches, so it never shows up as a layout.
    ''' </summary>
    Public Class FileNamewrapper
        Friend Sub New()

        End Sub
        Friend Sub New(ByVal f As String)
            FileName = f
        End Sub
        Public Property FileName As String

        ''' <summary>
        ''' Deletes the old marker before writing. Any serialization failure is swallowed, leaving
        ''' no marker at all.
        ''' </summary>
        Public Sub Serialize(directoryPath As String)

            Dim path = directoryPath & "\LastFile\LastFileName.xml"

            'create directory if it does not exists
            IO.Directory.CreateDirectory(directoryPath & "\LastFile\")

            If IO.File.Exists(path) Then
                IO.File.Delete(path)
            End If
            Try

                Dim ser As XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(FileNamewrapper))

                Using writer As IO.StreamWriter = New StreamWriter(path)
                    ser.Serialize(writer, Me)
                End Using



            Catch ex As Exception
                'problem serializing the object
            End Try


        End Sub

        ''' <summary>
        ''' Returns Nothing when the marker is missing or cannot be read. RestoreFromLastChosen
        ''' treats that as "no choice yet" and falls back.
        ''' </summary>
        Public Shared Function Deserialize(directoryPath As String) As FileNamewrapper

            Dim path = directoryPath & "\LastFile\LastFileName.xml"
            If Not IO.File.Exists(path) Then
                Return Nothing
            End If
            Try

                Dim obj As FileNamewrapper = Nothing
                Dim ser As XmlSerializer = New System.Xml.Serialization.XmlSerializer(GetType(FileNamewrapper))
                Using reader As StreamReader = New StreamReader(path)
                    obj = ser.Deserialize(reader)
                    Return obj

                End Using

            Catch ex As Exception
                ' nothing to do
            End Try
            Return Nothing
        End Function
        ''' <summary>
        ''' Removes the marker if present. DeleteOneLayout calls this for every deletion, so the
        ''' next startup falls back to the listed names.
        ''' </summary>
        Public Shared Sub Delete(directoryPath As String)

            Dim path = directoryPath & "\LastFile\LastFileName.xml"

            If IO.File.Exists(path) Then
                IO.File.Delete(path)
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Finds the file whose derived name equals name and applies it to the view. Returns False,
    ''' with the view and the marker unchanged, when no file matches. With shouldSerialize set, the
    ''' name is recorded as the last choice so it can be restored on the next start.
    ''' </summary>
    Public Shared Function RestoreOneLayout(frm As System.Windows.Forms.Form, name As String, gv As DevExpress.XtraGrid.Views.Grid.GridView, Optional ByVal shouldSerialize As Boolean = True) As Boolean
        Dim flnew = GetMultiDirectory(frm)
        Dim lstnames = flnew.GetFiles("*.xml")
        For Each fl In lstnames
            If fl.Name.Replace(".xml", "") = name Then
                gv.RestoreLayoutFromXml(fl.FullName)
                If shouldSerialize Then
                    Dim flname = New FileNamewrapper(name)
                    flname.Serialize(flnew.FullName)

                End If

                Return True
            End If
        Next

        Return False
    End Function
    ''' <summary>
    ''' Deletes the named file and always clears the last-choice marker. For the default name it
    ''' also removes the single-file layout; otherwise InitLayoutlist would recreate "Default
    ''' Layout" from that file once the folder became empty.
    ''' </summary>
    Public Shared Sub DeleteOneLayout(frm As System.Windows.Forms.Form, gv As DevExpress.XtraGrid.Views.Grid.GridView, name As String)

        Dim gridfolder = GetMultiDirectory(frm)
        Dim lstnames = gridfolder.GetFiles("*.xml")
        For Each fl In lstnames

            If fl.Name.Replace(".xml", "") = name Then
                fl.Delete()
            End If
        Next
        FileNamewrapper.Delete(gridfolder.FullName)
        If name = DefaultLayoutName Then
            ' delete unnamed layout
            GridLayoutSaver.DeleteLayout(gv, frm)
        End If


    End Sub
    ''' <summary>
    ''' Name given to the entry that InitLayoutlist creates when it migrates the single-file layout
    ''' into the named list.
    ''' </summary>
    Const DefaultLayoutName = "Default Layout"
    ''' <summary>
    ''' Runs only when the form has no named layouts and a single-file layout exists. It saves the
    ''' view's current state, not the file's contents, so the single layout should already be
    ''' restored on the view for the copy to match it.
    ''' </summary>
    Public Shared Sub InitLayoutlist(frm As System.Windows.Forms.Form, gv As DevExpress.XtraGrid.Views.Grid.GridView)
        If GetNames(frm).Count = 0 Then
            If IO.File.Exists(GridLayoutSaver.Getpath(gv, frm)) Then
                SaveOneLayout(frm, DefaultLayoutName, gv)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the layout menu: one button per name, in sorted order, and each click restores that
    ''' layout and shows its name as the submenu caption. The changes are wrapped in
    ''' BeginUpdate/BeginInit, and EndInit is called before EndUpdate.
    ''' </summary>
    Public Shared Sub BuildBarSubItem(frm As System.Windows.Forms.Form, gv As DevExpress.XtraGrid.Views.Grid.GridView, barLayout As DevExpress.XtraBars.BarSubItem, BarManager1 As DevExpress.XtraBars.BarManager)

        Dim lstnames = GetNames(frm)
        lstnames.Sort()
        barLayout.BeginUpdate()
        BarManager1.BeginInit()

        ' Clearing the links first keeps repeated calls from listing the same name twice.
        barLayout.LinksPersistInfo.Clear()

        For Each nm In lstnames
            Dim bt = New DevExpress.XtraBars.BarButtonItem

            bt.Caption = nm

            ' The handler captures frm, gv and barLayout. It uses the button caption as the layout
            ' name, so the caption must stay equal to the file name.
            AddHandler bt.ItemClick, Sub(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs)
                                         If gv Is Nothing Then
                                             Exit Sub
                                         End If
                                         Dim bti = TryCast(e.Item, DevExpress.XtraBars.BarButtonItem)
                                         If bti Is Nothing Then
                                             Exit Sub
                                         End If
                                         RestoreOneLayout(frm, bti.Caption, gv)
                                         barLayout.Caption = bti.Caption
                                     End Sub


            barLayout.LinksPersistInfo.Add(New DevExpress.XtraBars.LinkPersistInfo(bt))
        Next
        Dim cnt = barLayout.LinksPersistInfo.Count

        barLayout.Refresh()
        BarManager1.EndInit()


        barLayout.EndUpdate()
    End Sub

    ''' <summary>
    ''' Prefers the remembered name and passes False so that restoring does not rewrite the marker.
    ''' With no marker, it takes the last entry of the unsorted GetNames list and records that one
    ''' as the new choice. With no layouts at all, nothing changes.
    ''' </summary>
    Public Shared Sub RestoreFromLastChosen(frm As System.Windows.Forms.Form, gv As DevExpress.XtraGrid.Views.Grid.GridView, barLayout As DevExpress.XtraBars.BarSubItem)

        Dim flsave = FileNamewrapper.Deserialize(GetMultiDirectory(frm).FullName)


        If flsave IsNot Nothing Then
            barLayout.Caption = flsave.FileName
            RestoreOneLayout(frm, flsave.FileName, gv, False)
        Else
            Dim lstnames = GetNames(frm)
            If lstnames.Count > 0 Then
                barLayout.Caption = lstnames.Last
                RestoreOneLayout(frm, lstnames.Last, gv)
            End If
        End If

    End Sub



End Class

''' <summary>
''' Works on the single view passed to the constructor, both for reading its columns and for adding
''' new ones.
''' </summary>
Public Class ReportcolumnBuilder
    Private gv As DevExpress.XtraGrid.Views.Grid.GridView
    Private _lst As List(Of DAL.OBJ.ERIColumn)

    Public Sub New(gv As DevExpress.XtraGrid.Views.Grid.GridView)
        Me.gv = gv
    End Sub
    ''' <summary>
    ''' saves the columns of the current gridview in the eregort
    ''' it keeps the existing columns if it is called many times in the grid
    ''' </summary>
    ''' <param name="er"></param>
    Public Sub SaveErColumns(er As DAL.OBJ.EReport)
        ' Existing records of the report are keyed by field name, and the first record wins when
        ' field names repeat. Each grid column then updates its record or adds a new one. Every
        ' record in the dictionary is saved and re-parented to er, including stored records that
        ' no longer have a grid column.
        Dim dict As New Dictionary(Of String, DAL.OBJ.ERIColumn)
        Dim col As DAL.OBJ.ERIColumn
        For Each ericol In DAL.OBJ.ERIColumn.Srv.GetFromRI(Of ERIColumn)(er, True)
            If Not dict.ContainsKey(ericol.FieldName) Then
                dict.Add(ericol.FieldName, ericol)
            End If
        Next
        Dim totwidth As Integer
        For Each gcol As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            If dict.ContainsKey(gcol.FieldName) Then
                col = dict(gcol.FieldName)
                col.FieldName = gcol.FieldName
            Else
                col = New DAL.OBJ.ERIColumn
                col.FieldName = gcol.FieldName
                dict.Add(col.FieldName, col)
            End If
            col.FormatType = gcol.DisplayFormat.FormatType
            col.SFormat = gcol.DisplayFormat.FormatString
            col.SumType = gcol.SummaryItem.SummaryType
            If gcol.Caption = "" Then
                col.Caption = gcol.FieldName
            Else
                col.Caption = gcol.Caption
            End If
            col.GroupIndex = gcol.GroupIndex
            col.VisibleIndex = gcol.VisibleIndex
            col.SortOrder = gcol.SortOrder
            ' Only visible widths are added to the total, so the fractions of the visible columns
            ' sum to 1.
            If gcol.Visible Then
                totwidth += gcol.Width
            End If
        Next
        ' set the relative width
        For Each gcol As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            If dict.ContainsKey(gcol.FieldName) Then
                col = dict(gcol.FieldName)
                If gcol.Visible Then
                    ' For example, visible widths of 100 and 300 give 0.25 and 0.75. Hidden
                    ' columns get a fixed 0.08 instead, so they have a width if they are shown
                    ' later.
                    col.RelativeWidth = CDbl(gcol.Width) / CDbl(totwidth)
                Else
                    col.RelativeWidth = 0.08
                End If
            End If
        Next
        For Each col In dict.Values
            col.EReport_Parent = er
            ERIColumnSv.Inst.SaveObject(col)
        Next
    End Sub
    ''' <summary>
    ''' Copies one grid column into a record, with the caption falling back to the field name. The
    ''' width of a visible column is added to the caller's running total through the ByRef
    ''' parameter.
    ''' </summary>
    Private Sub UpdateEricolumn(col As DevExpress.XtraGrid.Columns.GridColumn, ecol As ERIColumn, ByRef totwidth As Integer)
        ecol.FormatType = col.DisplayFormat.FormatType
        ecol.SFormat = col.DisplayFormat.FormatString
        ecol.FieldName = col.FieldName
        ecol.SumType = col.SummaryItem.SummaryType
        If col.Caption = "" Then
            ecol.Caption = col.FieldName
        Else
            ecol.Caption = col.Caption
        End If
        ecol.GroupIndex = col.GroupIndex
        ecol.VisibleIndex = col.VisibleIndex
        ecol.SortOrder = col.SortOrder
        If col.Visible Then
            totwidth += col.Width
        End If
    End Sub

    ''' <summary>
    ''' saves the columns of the current gridview in erIcolumns
    ''' it recieves a dictionary so that columns corresponding to fields are created if necessary.
    ''' </summary>
    ''' <param name="dict">the Dictionary of columns to be filled</param>
    ''' <param name="ri">the report for which we generate the columns</param>
    ''' <remarks></remarks>
    Public Sub SaveErColumns(Of t As {New, ERIColumn})(dict As Dictionary(Of String, t), ByVal ri As EReport)
        Dim col As ERIColumn
        Dim totwidth As Integer
        For Each gcol As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            If dict.ContainsKey(gcol.FieldName) Then
                col = dict(gcol.FieldName)
                UpdateEricolumn(gcol, col, totwidth)
            Else
                col = New t
                col.EReport_Parent = ri
                UpdateEricolumn(gcol, col, totwidth)
                dict.Add(col.FieldName, col)
            End If
        Next

        For Each gcol As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            If dict.ContainsKey(gcol.FieldName) Then
                If gcol.Visible Then
                    dict(gcol.FieldName).RelativeWidth = CDbl(gcol.Width) / CDbl(totwidth)
                Else
                    dict(gcol.FieldName).RelativeWidth = 0.08
                End If
            End If
            ERIColumnSv.Inst.SaveObject(dict(gcol.FieldName))
        Next
    End Sub
    ''' <summary>
    ''' Splits records by VisibleIndex: values of -1 or below go to the hidden list.
    ''' </summary>
    Public Class Viscols
        Public VisList As New List(Of ERIColumn)
        Public HiddenList As New List(Of ERIColumn)

        Public Sub Add(ByVal col As ERIColumn)
            If col.VisibleIndex > -1 Then
                VisList.Add(col)
            Else
                HiddenList.Add(col)
            End If
        End Sub


        ''' <summary>
        ''' Returns the visible records first and then the hidden ones, each in the order they were
        ''' added.
        ''' </summary>
        Public Function Getallllist() As List(Of ERIColumn)
            Dim lst As New List(Of ERIColumn)
            For Each vis In VisList
                lst.Add(vis)
            Next
            For Each vis In HiddenList
                lst.Add(vis)
            Next
            Return lst
        End Function

    End Class
    ''' <summary>
    ''' Collects the settings of a grid
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>this metho will not be used as it us too complicated.
    ''' I use pieces that are available like: relative width, formattype and string
    ''' </remarks>
    Public Overridable Function BuildReportColumns2() As Dictionary(Of String, ERIColumn)


        ' Builds fresh, unsaved records. When field names repeat, the first record is kept, yet
        ' every visible duplicate's width still counts toward totWidth. Hidden columns get 0.05
        ' here, not 0.08.
        Dim lst As New Dictionary(Of String, ERIColumn)

        Dim col As ERIColumn
        Dim totWidth As Integer
        For Each gcol As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            col = New ERIColumn
            col.FormatType = gcol.DisplayFormat.FormatType
            col.SFormat = gcol.DisplayFormat.FormatString
            col.FieldName = gcol.FieldName
            col.SumType = gcol.SummaryItem.SummaryType
            If gcol.Caption = "" Then
                col.Caption = gcol.FieldName
            Else
                col.Caption = gcol.Caption
            End If
            col.GroupIndex = gcol.GroupIndex
            col.VisibleIndex = gcol.VisibleIndex
            col.SortOrder = gcol.SortOrder
            ' here we save the width
            If gcol.Visible Then
                totWidth += gcol.Width
            End If
            If Not lst.ContainsKey(gcol.FieldName) Then
                lst.Add(gcol.FieldName, col)
            End If
        Next
        ' set the relative width
        Dim totPercent As Double
        For Each gcol As DevExpress.XtraGrid.Columns.GridColumn In gv.Columns
            If lst.ContainsKey(gcol.FieldName) Then
                col = lst(gcol.FieldName)
                If gcol.Visible Then
                    col.RelativeWidth = CDbl(gcol.Width) / CDbl(totWidth)
                    totPercent += col.RelativeWidth
                Else
                    col.RelativeWidth = 0.05
                End If
            End If
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Loads the report's stored records and adds one grid column per record to the builder's view.
    ''' Widths are the stored fraction times the current column panel width, so 0.25 with a
    ''' 800-pixel panel gives 200. The returned dictionary keeps the first record per field name,
    ''' although a column is added for every record.
    ''' </summary>
    Public Function CreategridColumns(Of t As DevReportSettings.IColumn)(gc As DevExpress.XtraGrid.GridControl, er As DAL.OBJ.EReport) As Dictionary(Of String, ERIColumn)

        Dim columns As List(Of ERIColumn) = DAL.Serv.ERIColumnSv.Inst.GetFromRI(Of ERIColumn)(er, False)
        ' The panel width comes from the view's current view info, so the view should already be
        ' laid out for the widths to be meaningful.
        Dim totwidth = CType(gv.GetViewInfo(), DevExpress.XtraGrid.Views.Grid.ViewInfo.GridViewInfo).ViewRects.ColumnPanelWidth
        Dim dict As New Dictionary(Of String, ERIColumn)
        Dim newgridcolumn As DevExpress.XtraGrid.Columns.GridColumn
        For Each col In columns
            If Not dict.ContainsKey(col.FieldName) Then
                dict.Add(col.FieldName, col)
            End If
            newgridcolumn = New DevExpress.XtraGrid.Columns.GridColumn
            newgridcolumn.Name = "col" & col.FieldName

            newgridcolumn.FieldName = col.FieldName

            newgridcolumn.DisplayFormat.FormatType = col.FormatType
            newgridcolumn.DisplayFormat.FormatString = col.SFormat

            newgridcolumn.FieldName = col.FieldName
            newgridcolumn.SummaryItem.SummaryType = col.SumType

            newgridcolumn.Caption = col.Caption
            newgridcolumn.GroupIndex = col.GroupIndex
            newgridcolumn.VisibleIndex = col.VisibleIndex
            newgridcolumn.SortOrder = col.SortOrder

            newgridcolumn.Width = col.RelativeWidth * totwidth
            gv.Columns.Add(newgridcolumn)
            ' The report's filter is applied inside the loop, so it is set only when at least one
            ' record exists.
            gv.ActiveFilterString = er.ActiveFilter
        Next
        Return dict


    End Function


End Class
End Namespace
