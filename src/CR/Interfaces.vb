''' <summary>
''' A source of the current date (a test may give its own).
''' </summary>
Public Interface IDateGetter
    Function getdate() As Date
End Interface

''' <summary>
''' An object with a name to show and pick it by.
''' </summary>
Public Interface INameObject
    Property Name As String
    ''' <summary>
    ''' The name of the property that holds the name.
    ''' </summary>
    ReadOnly Property NameProperty As String
    ReadOnly Property Caption As String
End Interface

Public Interface INamePkObject
    Inherits INameObject
End Interface

Public Interface IUniqueIDObject
    Property PrimaryKey As Object
End Interface

''' <summary>
''' A service that lists all objects of the kind of obj, in name order.
''' </summary>
Public Interface IGetAllerByName
    Function GetAllByOrderFromObj(obj As INameObject) As IList
End Interface

Public Interface IService(Of t)
    Inherits IGetAllerByName
    Sub SaveObject(obj As t)
End Interface

''' <summary>
''' Names an object's property, for lookups built from a service of type t.
''' </summary>
Public Class PropertyHelper(Of t)
End Class

''' <summary>
''' Whether an object may be deleted, and why not.
''' </summary>
Public Class NMAllowDelete
    Public ReadOnly Property CanDelete As Boolean
    Public ReadOnly Property Reason As String

    Public Sub New()
        CanDelete = True
        Reason = ""
    End Sub

    Public Sub New(reason As String)
        CanDelete = False
        Me.Reason = reason
    End Sub
End Class

Namespace DoubleWrapper
    Public Interface IOBJwithdbval
        Property DBVal As Double
    End Interface
End Namespace
