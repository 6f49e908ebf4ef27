' Describes one column of an import specification as a row of the ImportCols table, tied to its
' parent ImportSpec. The column's position also serves as its INameObject name. One stored short
' type code is exposed as either an EGM or a Jackpot column enum, and
' ImportSpec.ImportColumTypeName tells callers which of those two property names applies.
Imports NMPApp
Imports SQLLib
Imports CR
namespace OBJ
Public Class ImportCol
    Inherits SqlObject
    Implements INameObject


    ''' <summary>
    ''' Each field holds the matching property's name as text, so callers can name a property by
    ''' string; NameProperty does this with ColIndex.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public ImportSpec_Parent As String = "ImportSpec_Parent"
        Public ColIndex As String = "ColIndex"
        Public ColType As String = "ColType"
        Public ConvertToInteger As String = "ConvertToInteger"

    End Class

    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    Private Shared _Prop As lProp
    Public Property ConvertToInteger As Boolean = False
    #Region " ctor. "

    Sub New()

    End Sub

    #End Region
    Protected _ImportSpec_Parent As ImportSpec
    Protected _ColIndex As Integer
    ''' <summary>
    ''' New columns start with type code 2 until SetColType or the ColType setter changes it.
    ''' </summary>
    Protected _ColType As Short = 2
    Public Overridable Property ImportSpec_Parent As ImportSpec
        Get
            Return Me._ImportSpec_Parent
        End Get
        Set(ByVal Value As ImportSpec)
            Me._ImportSpec_Parent = Value
        End Set
    End Property
    Public Overridable Property ColIndex As Integer
        Get
            Return Me._ColIndex
        End Get
        Set(ByVal Value As Integer)
            Me._ColIndex = Value
        End Set
    End Property
    Public Overridable Property ColType As Short
        Get
            Return Me._ColType
        End Get
        Set(ByVal Value As Short)
            Me._ColType = Value
        End Set
    End Property
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "ImportCols"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "ImportCol_ID"
        End Get
    End Property

    ''' <summary>
    ''' Name is the column index as text, so ColIndex 3 reads as "3". Setting non-numeric text makes
    ''' CInt throw, and the index is left unchanged.
    ''' </summary>
    Public Property Name As String Implements CR.INameObject.Name
        Get
            Return CStr(Me._ColIndex)
        End Get
        Set(ByVal value As String)
            Me._ColIndex = CInt(value)
        End Set
    End Property
    Public ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.ColIndex
        End Get
    End Property
    Public ReadOnly Property Caption As String Implements CR.INameObject.Caption
        Get
            Return "Import Column"
        End Get
    End Property
    ''' <summary>
    ''' This property and JackpotColType both read the same _ColType, so only the one that matches
    ''' the parent spec's ImportType is meaningful.
    ''' </summary>
    Public Overridable ReadOnly Property EGMColType As EGMImportColumns
        Get
            Return _ColType
        End Get

    End Property
    Public Overridable ReadOnly Property JackpotColType As JackpotImportColumns
        Get
            Return _ColType
        End Get

    End Property
    ''' <summary>
    ''' Accepts any value CShort can convert, such as an enum member, and throws if the value cannot
    ''' be converted or falls outside the Short range.
    ''' </summary>
    Public Sub SetColType(ct As Object)
        _ColType = CShort(ct)
    End Sub

End Class
End Namespace
