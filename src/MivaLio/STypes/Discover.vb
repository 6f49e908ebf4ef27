' Reads and writes object properties by name through TypeDescriptor property descriptors, for
' either a generic type parameter or a runtime Type. Discover offers shared one-shot helpers, most
' of which swallow exceptions and return Nothing. TDWrapper holds one
' PropertyDescriptorCollection, so repeated lookups on the same type reuse it.
' CopyFromTypewithMembers combines the two: it takes each public field name of t by reflection and
' copies that named property from source to target through wrappers built for each object's
' runtime type. ActionAllProperties hands every descriptor to an IActionDoer.
Imports System.ComponentModel
Imports System.Reflection
Namespace STypes
    Public Class Discover

        ''' <summary>
        ''' Returns Nothing both when the property name is unknown and when the getter throws, so
        ''' Nothing cannot be told apart from a real Nothing value.
        ''' </summary>
        Public Shared Function GetValue(Of t)(ByVal sprop As String, ByVal obj As Object) As Object
            Try
                Return TypeDescriptor.GetProperties(GetType(t))(sprop).GetValue(obj)
            Catch ex As Exception
                Return Nothing
            End Try
        End Function
        ''' <summary>
        ''' Any failure, including an unknown name or a type mismatch, is ignored and the target is
        ''' left unchanged.
        ''' </summary>
        Public Shared Sub SetValue(Of t)(ByVal sprop As String, ByVal objPar As Object, ByVal objchild As Object)
            Try
                TypeDescriptor.GetProperties(GetType(t))(sprop).SetValue(objPar, objchild)
            Catch ex As Exception

            End Try
        End Sub
        ''' <summary>
        ''' There is no Try here, so an unknown name throws. The match is exact: for an Integer
        ''' property with c as Object, the result is False.
        ''' </summary>
        Public Shared Function IsPropertyType(Of t, c)(ByVal sprop As String) As Boolean
            If TypeDescriptor.GetProperties(GetType(t))(sprop).PropertyType Is GetType(c) Then
                Return True
            Else

                Return False
            End If


        End Function
        Public Shared Function GetPropertyType(Of t)(ByVal sprop As String) As Type

            Try
                Return TypeDescriptor.GetProperties(GetType(t))(sprop).PropertyType
            Catch ex As Exception

            End Try
            Return Nothing
        End Function

        Public Shared Function GetProperties(Of t)() As PropertyDescriptorCollection
            Return TypeDescriptor.GetProperties(GetType(t))
        End Function
        Public Shared Function GetWrapper(Of t)() As TDWrapper
            Return New TDWrapper(TypeDescriptor.GetProperties(GetType(t)))
        End Function
        Public Shared Function GetWrapper(stype As Type) As TDWrapper
            Return New TDWrapper(TypeDescriptor.GetProperties(stype))
        End Function
        ''' <summary>
        ''' Every numeric branch returns a boxed Integer 0, not a zero of the requested type. For
        ''' example, asking for Double gives an Integer. Types not listed, such as Long or DateTime,
        ''' give Nothing.
        ''' </summary>
        Public Shared Function GetDefaultValue(stype As Type) As Object
            If stype Is GetType(Integer) Then
                Return 0
            ElseIf stype Is GetType(Int16) Then
                Return 0
            ElseIf stype Is GetType(String) Then
                Return ""
            ElseIf stype Is GetType(Boolean) Then
                Return False
            ElseIf stype Is GetType(Double) Then
                Return 0
            ElseIf stype Is GetType(Single) Then
                Return 0
            ElseIf stype Is GetType(Byte) Then
                Return 0
            Else
                Return Nothing
            End If

        End Function
        ''' <summary>
        ''' Source and Target must not be Nothing. If a name is missing on the source, Nothing is
        ''' written. If it is missing on the target, SetValue throws and stops the copy partway.
        ''' </summary>
        Public Shared Sub CopyFromTypewithMembers(Of t)(ByVal Source As Object, ByVal Target As Object)
            Dim ph As TDWrapper = GetWrapper(Source.GetType)
            Dim phtarget As TDWrapper = GetWrapper(Target.GetType)
            Dim fields = GetType(t).GetMembers()
            For Each fld In fields
                If fld.MemberType = MemberTypes.Field Then
                    phtarget.SetValue(fld.Name, Target, ph.GetValue(fld.Name, Source))
                End If
            Next
        End Sub

    End Class

    Public Class TDWrapper
        ''' <summary>
        ''' actionType is passed through untouched to every call; PropertyValueBuilder uses it as
        ''' the list that collects results.
        ''' </summary>
        Public Interface IActionDoer
            Sub ActionObject(pd As PropertyDescriptor, obj As Object, actionType As Object)
        End Interface

        Sub New(ByVal pdc As PropertyDescriptorCollection)
            _pdc = pdc
        End Sub
        ''' <summary>
        ''' Returns the first attribute whose TypeId equals typid. For most attributes TypeId is the
        ''' attribute's Type, so callers pass GetType(SomeAttribute). An unknown property name
        ''' throws.
        ''' </summary>
        Public Function GetAttribute(ByVal sprop As String, ByVal typid As Object) As Attribute
            Dim pd As PropertyDescriptor = _pdc(sprop)
            For Each att In pd.Attributes
                Dim att2 As Attribute = TryCast(att, Attribute)
                If Not att2 Is Nothing Then
                    If att2.TypeId.Equals(typid) Then

                        Return att2
                    End If
                End If
            Next
            Return Nothing
        End Function
        ''' <summary>
        ''' The lookup is case-sensitive. The Boolean is converted to the String return type, so
        ''' callers receive "True" or "False".
        ''' </summary>
        Public Function Containskey(prop As String) As String
            If _pdc.Find(prop, False) Is Nothing Then
                Return False
            Else
                Return True
            End If
        End Function
        ''' <summary>
        ''' An unknown name yields Nothing, not an exception.
        ''' </summary>
        Default Public ReadOnly Property PD(ByVal prop As String) As PropertyDescriptor
            Get
                Return _pdc(prop)
            End Get

        End Property
        Public ReadOnly Property PDCol As PropertyDescriptorCollection
            Get
                Return _pdc
            End Get
        End Property
        Private _pdc As PropertyDescriptorCollection
        Public Function GetValue(ByVal sprop As String, ByVal obj As Object) As Object
            Try
                Return _pdc(sprop).GetValue(obj)
            Catch ex As Exception
                Return Nothing
            End Try

        End Function
        ''' <summary>
        ''' Unlike GetValue, an unknown name throws here instead of being ignored.
        ''' </summary>
        Public Sub SetValue(ByVal sprop As String, ByVal objPar As Object, ByVal objchild As Object)
            If _pdc(sprop) Is Nothing Then
                Throw New Exception(sprop & "does not exits in " & objPar.ToString)
            End If
            _pdc(sprop).SetValue(objPar, objchild)

        End Sub
        ''' <summary>
        ''' Properties are copied in the order given. The first name missing on Target throws, and
        ''' names after it are not copied.
        ''' </summary>
        Public Sub Copy(lstprop As IEnumerable(Of String), Source As Object, Target As Object)
            For Each str As String In lstprop
                SetValue(str, Target, GetValue(str, Source))
            Next

        End Sub
        Public Function GetPD(ByVal sprop As String) As PropertyDescriptor
            Return _pdc(sprop)
        End Function
        Public Sub ActionAllProperties(obj As Object, ia As IActionDoer, actionType As Object)
            For Each pd As PropertyDescriptor In _pdc
                ia.ActionObject(pd, obj, actionType)
            Next
        End Sub
    End Class
End Namespace
