' Persists an Ebet event code, together with a sub type and short and long descriptions, in the
' EbetEventCodes table keyed by EbetEventCode_ID. The event code is exposed as DBVal to satisfy
' IOBJwithdbval, and EbetConfig reads it by that name. setline fills the fields from one
' comma-separated text line and appends messages to a string the caller supplies, instead of
' throwing. Saving is done afterwards with SaveMe or SaveProperty through the shared Srv service.
Namespace OBJ

Public Class EbetEventCode
    Inherits SQLLib.SqlObject
    Implements CR.DoubleWrapper.IOBJwithdbval
    Public Overrides ReadOnly Property GetTableName As String
        Get
            Return "EbetEventCodes"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName As String
        Get
            Return "EbetEventCode_ID"
        End Get
    End Property


#Region "Support functions and classes"

    Public Class lProp
        Inherits SQLLib.PropListBase
        Public EventCode As String = "EventCode"
        Public SubType As String = "SubType"
        Public ShortDesc As String = "ShortDesc"
        Public LongDesc As String = "LongDesc"
    End Class
    Private Shared _Prop As lProp

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then
                _Prop = New lProp
            End If
            Return _Prop
        End Get
    End Property

#End Region
    'Start Managed Area===============================================================================
    Protected _EventCode As Double
    ''' <summary>
    ''' The interface name DBVal reads and writes _EventCode, so it is the event code under another
    ''' name.
    ''' </summary>
    Public Overridable Property DBVal() As [Double] Implements CR.DoubleWrapper.IOBJwithdbval.DBVal
        Get
            Return _EventCode
        End Get
        Set(value As [Double])
            _EventCode = value
        End Set
    End Property
    Protected _SubType As Double
    Public Overridable Property SubType() As [Double]
        Get
            Return _SubType
        End Get
        Set(value As [Double])
            _SubType = value
        End Set
    End Property
    Protected _ShortDesc As String
    Public Overridable Property ShortDesc() As [String]
        Get
            Return _ShortDesc
        End Get
        Set(value As [String])
            _ShortDesc = value
        End Set
    End Property
    Protected _LongDesc As String
    Public Overridable Property LongDesc() As [String]
        Get
            Return _LongDesc
        End Get
        Set(value As [String])
            _LongDesc = value
        End Set
    End Property
    '----------------------------------------------------------------------------
    'End Managed Area================================================================================
#Region "support functions"
    Public Shared ReadOnly Property Srv() As Serv.EbetEventCodeSv
        Get
            Return Serv.EbetEventCodeSv.Inst
        End Get
    End Property
    Public Sub SaveMe()
        Srv.SaveObject(Me)
    End Sub

    Public Sub SaveProperty(sprop As String)
        Srv.SaveObjectOneProperty(Me, sprop)
    End Sub
#End Region

    Public Overrides Function Equals(obj As Object) As Boolean
        Return MyBase.Equals(obj)
    End Function
    ''' <summary>
    ''' Expects the fields code, sub type, short description and long description. For
    ''' "12,3,Short,Long" all four fields are set and serr is untouched. For "12,3" the code and sub
    ''' type are set and " bad array count" is added twice. Each message begins with a space so that
    ''' several can build up in serr.
    ''' </summary>
    Public Sub setline(sline As String, ByRef serr As String)
        Dim output As String()
        ' Split keeps empty parts, so an empty line gives one element and three messages. Parts
        ' past the fourth are ignored, so a long description that contains a comma is cut at that
        ' comma.
        output = sline.Split(","c)
        If output.Count > 1 Then
            ' A part that is not numeric leaves the field's previous value in place and only adds
            ' a message.
            If IsNumeric(output(0)) Then
                _EventCode = CDbl(output(0))
            Else
                serr += " no numeric event code"
            End If
        Else
            serr += " bad array count"

        End If
        If output.Count > 1 Then
            If IsNumeric(output(1)) Then
                _SubType = CDbl(output(1))
            Else
                serr += " no numeric sub type"
            End If
        End If
        If output.Count > 2 Then
            _ShortDesc = output(2)
        Else
            serr += " bad array count"

        End If
        If output.Count > 3 Then
            _LongDesc = output(3)
        Else
            serr += " bad array count"

        End If
    End Sub

End Class
End Namespace
