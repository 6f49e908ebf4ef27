Namespace Columns
    ''' <summary>
    ''' A report column: the property it shows, its width, caption and format.
    ''' </summary>
    Public Class ColInfo
        Public Property Width As String
        Public Property PropName As String
        Public Property FormatType As FormatType = FormatType.None
        Public Property FormatString As String = ""
        Private _Caption As String = ""

        Public Sub New(width As String, propname As String, Optional caption As String = "")
            Me.Width = width
            Me.PropName = propname
            Me.Caption = caption
        End Sub

        Public Sub New(width As String, propname As String, formattype As FormatType, formatstring As String, Optional caption As String = "")
            Me.New(width, propname, caption)
            Me.FormatType = formattype
            Me.FormatString = formatstring
        End Sub

        ''' <summary>
        ''' An empty caption shows the property name.
        ''' </summary>
        Public Property Caption As String
            Get
                If _Caption = "" Then Return PropName
                Return _Caption
            End Get
            Set(value As String)
                _Caption = value
            End Set
        End Property

        ''' <summary>
        ''' The property's value on obj, formatted with FormatString when one is given.
        ''' </summary>
        Public Function GetValue(obj As Object) As String
            Dim pi = obj.GetType.GetProperty(PropName)
            If pi Is Nothing Then Return ""
            Dim val = pi.GetValue(obj, Nothing)
            If val Is Nothing Then Return ""
            If FormatString = "" Then Return val.ToString
            If FormatString.Contains("{") Then Return String.Format(FormatString, val)
            Return Format(val, FormatString)
        End Function
    End Class

    ''' <summary>
    ''' CSV lines from a list of columns: a header line of captions and one line of values per object.
    ''' </summary>
    Public Class CSV
        Public Shared Function GetColNames(cols As IEnumerable(Of ColInfo)) As String
            Return String.Join(",", cols.Select(Function(c) Quote(c.Caption)))
        End Function

        Public Shared Function Getvalues(obj As Object, cols As IEnumerable(Of ColInfo)) As String
            Return String.Join(",", cols.Select(Function(c) Quote(c.GetValue(obj))))
        End Function

        Private Shared Function Quote(s As String) As String
            If s.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
                Return """" & s.Replace("""", """""") & """"
            End If
            Return s
        End Function
    End Class
End Namespace
