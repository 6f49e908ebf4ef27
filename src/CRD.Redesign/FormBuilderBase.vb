' Base for form builders over one SqlObject type. It keeps the service that loads objects and the
' type wrapper discovered for t. It also offers an overridable per-field list hook that returns
' Nothing by default, plus shared helpers that turn name-object types and enums into ListData for
' editors.
Imports MivaLio
Imports CR
Imports CRD.Redesign.Grid
Imports SQLLib
Imports SQLLib.Attributes

Public Class FormBuilderBase(Of t As SqlObject)

  Public Sub New(listbuider As CR.IService(Of t))
    Me.listbuider = listbuider
    _tw = getTypeWrapper
  End Sub

  ''' <summary>
  ''' Called from the constructor, so an override runs before any derived constructor body and
  ''' cannot rely on fields that body sets.
  ''' </summary>
  Protected Overridable Function getTypeWrapper() As STypes.TDWrapper
    Return STypes.Discover.GetWrapper(Of t)()
  End Function


  Public Overridable Function GetListData(fieldName As String) As ListData
    Return Nothing
  End Function

  ''' <summary>
  ''' Returns Nothing unless stype implements INameObject, and leaves ValueMember empty so the
  ''' binding code picks its own default.
  ''' </summary>
  Public Shared Function GetListDataForSqlobjCol(stype As Type, listbuider As CR.IService(Of t)) As ListData
    Dim ld As ListData = Nothing

    If GetType(INameObject).IsAssignableFrom(stype) Then
      ld = New ListData

      Dim nco = DirectCast(Activator.CreateInstance(stype), INameObject)

      If nco IsNot Nothing Then
        ld.Lst = listbuider.GetAllByOrderFromObj(nco)
        ld.DisplayMember = nco.NameProperty
        ld.ValueMember = ""
      Else
        ld = Nothing
      End If
    End If
    Return ld
  End Function

  ''' <summary>
  ''' Create a new sqlobj and cast as a display object
  ''' </summary>
  ''' <returns></returns>
  Protected Function GetNewDisplayobject() As INameObject
    ' TryCast yields Nothing when t does not implement INameObject.
    Dim nobj As t = Activator.CreateInstance(Of t)
    Return TryCast(nobj, INameObject)
  End Function

  Public Shared Function GetEnumListData(stype As Type, Optional evals As IEnumerable = Nothing) As ListData
    Dim ld As New ListData
    ld.Lst = EnumDisplayValue.GetEnumList(stype, evals)
    ld.DisplayMember = "DisplayMember"
    ld.ValueMember = "ValueMember"
    Return ld
  End Function

  Public Shared Function GetEnumintListData(stype As Type, Optional evals As IEnumerable = Nothing) As ListData
    Dim ld As New ListData
    ld.Lst = CRD.Redesign.Grid.EnumDisplayint.GetEnumList(stype, evals)
    ld.DisplayMember = "DisplayMember"
    ld.ValueMember = "ValueMember"
    Return ld
  End Function

  Protected _tw As STypes.TDWrapper
  Protected listbuider As IService(Of t)
End Class
