' Backs the properties of row-mapped objects with one of two stores. When SetData has attached a
' DataRow, reads and writes go to that row through the column info in LocalList, and the key goes
' through pki. With no row, values live in a private dictionary keyed by the calling property's
' name. GetValue, GetdateValue and SetValue take that name from CallerMemberName, so a property
' getter or setter can call them with no arguments. Missing values fall back to the caller's
' default, or to a default chosen by reflection from the property's type.
Imports System.Reflection
Public MustInherit Class SQlDirectObject
    Inherits SqlObject


    ''' <summary>
    ''' Maps property names to column info. Whenever dr is set, the accessors index it by property
    ''' name, so every property read or written in that mode needs an entry here.
    ''' </summary>
    Friend Property LocalList As Dictionary(Of String, SqlObject.JoinInfo.ColInfo)

    Public dr As System.Data.DataRow

    ''' <summary>
    ''' Attaches a row, and from then on the accessors below use dr instead of the dictionary. pki
    ''' gives the key column that the PrimaryKey getter reads.
    ''' </summary>
    Friend Sub SetData(localList As Dictionary(Of String, SqlObject.JoinInfo.ColInfo), dr As DataRow, pki As SqlObject.JoinInfo.ColInfo)
        Me.LocalList = localList
        Me.pki = pki
        Me.dr = dr
    End Sub

    ''' <summary>
    ''' Dates from the dictionary are converted with CDate, so a stored value that does not convert
    ''' throws. With a row attached, the column info does the conversion and applies the default.
    ''' </summary>
    Protected Function GetdateValue(Optional defaultval As Date = #1/1/1900#, <System.Runtime.CompilerServices.CallerMemberName>
 Optional sprop As String = "") As DateTime
        Dim vRet As DateTime


        If dr Is Nothing Then
            ' setdictionary creates the dictionary on first use, so it must run before _dictobj is
            ' read.
            setdictionary(sprop, Me)
            If _dictobj.ContainsKey(sprop) Then
                If _dictobj(sprop) Is Nothing Then
                    vRet = defaultval
                Else
                    vRet = CDate(_dictobj(sprop))
                End If

            Else
                vRet = defaultval
            End If

        Else
            vRet = LocalList(sprop).GetActualColDateVal(dr, defaultval)
        End If

        Return vRet
    End Function

    Protected Function GetValue(Optional defaultval As Object = Nothing,
 <System.Runtime.CompilerServices.CallerMemberName> Optional sprop As String = "") As Object
        Dim vRet As Object


        If dr Is Nothing Then
            setdictionary(sprop, Me)
            If _dictobj.ContainsKey(sprop) Then
                If _dictobj(sprop) Is Nothing Then
                    ' A supplied default wins. Otherwise reflection picks one by the property's
                    ' type; for example, a String property with nothing stored reads as an empty
                    ' string.
                    If defaultval IsNot Nothing Then
                        vRet = defaultval
                    Else
                        vRet = GetDefaultvalue(sprop)

                    End If

                Else
                    vRet = _dictobj(sprop)
                End If

            Else
                If defaultval IsNot Nothing Then
                    vRet = defaultval
                Else
                    vRet = GetDefaultvalue(sprop)

                End If
            End If


        Else
            ' The comparison ignores case, and only the key is read through pki rather than
            ' LocalList.
            If sprop.ToUpper() = "PrimaryKey".ToUpper Then
                vRet = pki.GetActualColVal(dr, defaultval)
            Else
                vRet = GetNonPKValuefromDataRow(defaultval, sprop)

            End If
        End If

        Return vRet
    End Function

    ''' <summary>
    ''' Reads a column other than the key from the attached row; subclasses map columns of other
    ''' tables here.
    ''' </summary>
    Protected Overridable Function GetNonPKValuefromDataRow(Optional defaultval As Object = Nothing, <System.Runtime.CompilerServices.CallerMemberName> Optional sprop As String = "") As Object
        Return LocalList(sprop).GetActualColVal(dr, defaultval)
    End Function

    ''' <summary>
    ''' Picks a default by the property's declared type: String gives an empty string, Date gives
    ''' 1/1/1900, Byte() gives an empty array, and any other type gives 0. If no public property has
    ''' that name, or the lookup throws, it returns Nothing.
    ''' </summary>
    Private Function GetDefaultvalue(sprop As String) As Object
        Try
            Dim prop As System.Reflection.PropertyInfo
            prop = Me.GetType().GetProperty(sprop)
            If prop IsNot Nothing Then

                If prop.PropertyType Is GetType(String) Then
                    Return ""
                ElseIf prop.PropertyType Is GetType(Date) Then
                    Return #1/1/1900#
                ElseIf prop.PropertyType Is GetType(Byte()) Then
                    Return New Byte() {}
                Else
                    Return 0
                End If

            End If
        Catch ex As Exception

        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' With no row, a repeated write replaces the earlier dictionary value. With a row, the key is
    ''' written through LocalList as well, so LocalList needs a PrimaryKey entry for the key setter.
    ''' </summary>
    Public Sub SetValue(value As Object, <System.Runtime.CompilerServices.CallerMemberName> Optional sprop As String = Nothing)
        If dr Is Nothing Then
            setdictionary(sprop, Me)
            If _dictobj.ContainsKey(sprop) Then
                _dictobj(sprop) = value
            Else
                _dictobj.Add(sprop, value)
            End If

        Else

            LocalList(sprop).SetRowValue(dr, value)
        End If
    End Sub

    Dim _dictobj As Dictionary(Of String, Object)

    Dim pki As JoinInfo.ColInfo

    Shared _obj As Object
    Private Sub setdictionary(sprop As String, obj As SQlDirectObject)
        Dim t As Type = Me.GetType

        _obj = obj
        If _dictobj Is Nothing Then
            _dictobj = New Dictionary(Of String, Object)
        End If
    End Sub

    ''' <summary>
    ''' Routes through GetValue and SetValue under the name "PrimaryKey", which GetValue matches in
    ''' order to read through pki.
    ''' </summary>
    Public Overrides Property PrimaryKey As Object
        Get
            Return GetValue(Nothing, "PrimaryKey")
        End Get
        Set(value As Object)
            SetValue(value, "PrimaryKey")
        End Set

    End Property


    ''' <summary>
    ''' Returns the table that owns the attached row, or Nothing when no row is attached.
    ''' </summary>
    Public ReadOnly Property Datatable As System.Data.DataTable
        Get
            If dr IsNot Nothing Then
                Return dr.Table
            Else
                Return Nothing
            End If
        End Get
    End Property

End Class
