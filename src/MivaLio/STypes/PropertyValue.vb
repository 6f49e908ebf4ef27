' Takes a snapshot of an object's properties as a list of name/value pairs. Each builder passes
' itself to TDWrapper.ActionAllProperties with a new list as the action argument. ActionObject
' then gets each descriptor and appends a Propvalue. The non-generic builder fixes its wrapper
' from a runtime Type when it is constructed; the generic one rebuilds it from t on every call.
' Propvalue renders strings in quotes and Nothing as null.
Imports System.ComponentModel
Imports CR.Bytes

Namespace STypes
    Public Class PropertyValueBuilder
        Implements TDWrapper.IActionDoer
        Private _ph As TDWrapper

        Sub New(ByVal stype As Type)
            _ph = Discover.GetWrapper(stype)
        End Sub

        Public Function BuildPropertyValues(obj As Object) As List(Of Propvalue)
            Dim lst As New List(Of Propvalue)
            ' The list is passed as actionType so that ActionObject knows where to append.
            _ph.ActionAllProperties(obj, Me, lst)
            Return lst
        End Function

        Public Sub ActionObject(pd As PropertyDescriptor, obj As Object, actionType As Object) Implements TDWrapper.IActionDoer.ActionObject

            ' Any actionType other than a Propvalue list is ignored.
            If TypeOf actionType Is List(Of Propvalue) Then
                Dim lst As List(Of Propvalue) = actionType
                Dim pv As New Propvalue(pd.Name)
                ' If a getter throws, the entry is still added with Value left as Nothing, so the
                ' list has one entry per descriptor.
                Try
                    pv.Value = pd.GetValue(obj)
                Catch ex As Exception

                End Try

                lst.Add(pv)
            End If

        End Sub


    End Class
    Public Class PropertyValueBuilder(Of t)
        Implements TDWrapper.IActionDoer
        Private _ph As TDWrapper

        Sub New()

        End Sub

        Public Function BuildPropertievalues(obj As t) As List(Of Propvalue)
            Dim lst As New List(Of Propvalue)
            ' The descriptors are fetched again on each call instead of in the constructor.
            _ph = Discover.GetWrapper(Of t)()
            _ph.ActionAllProperties(obj, Me, lst)
            Return lst
        End Function

        Public Sub ActionObject(pd As PropertyDescriptor, obj As Object, actionType As Object) Implements TDWrapper.IActionDoer.ActionObject

            If TypeOf actionType Is List(Of Propvalue) Then
                Dim lst As List(Of Propvalue) = actionType
                Dim pv As New Propvalue(pd.Name)
                Try
                    ' Same rule as the non-generic builder: a failing getter still yields an entry
                    ' whose value is Nothing.
                    pv.Value = pd.GetValue(obj)
                Catch ex As Exception

                End Try

                lst.Add(pv)
            End If

        End Sub


    End Class

    Public Class Propvalue
        Public Property PropertyName As String
        Private _Value As Object
        Sub New(ByVal propertyName As String)
            Me.PropertyName = propertyName
        End Sub
        Sub New(ByVal propertyName As String, ByVal value As Object)
            Me.PropertyName = propertyName
            Me.Value = value
        End Sub
        Public Property Value As Object
            Get
                Return _Value
            End Get
            Set(value As Object)
                _Value = value
            End Set
        End Property
        ''' <summary>
        ''' The text "abc" becomes "abc" wrapped in quotes, 5 becomes 5, and Nothing becomes null.
        ''' Embedded quotes are not escaped.
        ''' </summary>
        Public ReadOnly Property ValueString As String
            Get
                If Not Value Is Nothing Then
                    ' The check is an exact type test, so a Char or another object is written
                    ' without quotes.
                    If Value.GetType Is GetType(String) Then
                        Return """" & Value.ToString() & """"
                    Else
                        Return Value.ToString
                    End If
                Else
                    Return "null"
                End If


            End Get
        End Property

        ''' <summary>
        ''' Uses the same quoting as ValueString, giving for example Name : "Bob" or Count : 5.
        ''' </summary>
        Public Overrides Function ToString() As String
            If Not Value Is Nothing Then
                If Value.GetType Is GetType(String) Then
                    Return PropertyName & " : """ & Value.ToString() & """"
                Else
                    Return PropertyName & " : " & Value.ToString
                End If
            Else
                Return PropertyName & " : null"
            End If
        End Function
    End Class
End Namespace
