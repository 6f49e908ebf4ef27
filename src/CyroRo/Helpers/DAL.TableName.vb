' Builds database naming strings from a base table name. The base class describes the table
' itself: its primary key is the first four characters plus _ID, and it has no parent or foreign
' key. The subclass describes a child data table named PM + name + Data, keyed by its full name
' and linked back to the base table as its parent.
Namespace Helpers

Public Class TableNameDatanew
    Protected _tablename As String
    Protected _level As Int32


    Public Sub New(tableName As String)
        _tablename = tableName
        ' Level 0 marks a base table and the subclass sets 1.
        _level = 0
    End Sub


    Public ReadOnly Property level As Int32
        Get
            Return _level
        End Get

    End Property

    Public Overridable ReadOnly Property TableName As String
        Get
            Return _tablename
        End Get
    End Property

    Public Overridable ReadOnly Property TablePK As String
        Get
            ' Substring(0, 4) throws for names shorter than four characters; for Order the key is
            ' Orde_ID.
            Return (_tablename.Substring(0, 4) + "_ID")
        End Get
    End Property

    Public Overridable ReadOnly Property ForeignKeyName As String
        Get
            Return ""
        End Get
    End Property

    Public Overridable ReadOnly Property ParentTableName As String
        Get
            Return ""
        End Get
    End Property

    Public Overridable ReadOnly Property ParenTablePK As String
        Get
            Return ""
        End Get
    End Property

End Class


Public Class SubDataTableNew
    Inherits TableNameDatanew

    Public Sub New(tableName As String)
        MyBase.New(tableName)
        _level = 1
    End Sub

    Public Overrides ReadOnly Property TableName As String
        Get
            ' For Member this gives TableName PMMemberData, TablePK PMMemberData_ID,
            ' ForeignKeyName FK_Member_PMMemberData and ParenTablePK Memb_ID.
            Return ("PM" + _tablename + "Data")
        End Get
    End Property
    Public Overrides ReadOnly Property TablePK As String
        Get
            Return TableName + "_ID"
        End Get
    End Property
    Public Overrides ReadOnly Property ForeignKeyName As String
        Get
            Return "FK_" + _tablename + "_" + TableName
        End Get
    End Property
    Public Overrides ReadOnly Property ParentTableName As String
        Get
            Return _tablename
        End Get
    End Property
    Public Overrides ReadOnly Property ParenTablePK As String
        Get
            Return (_tablename.Substring(0, 4) + "_ID")
        End Get
    End Property
End Class

End Namespace
