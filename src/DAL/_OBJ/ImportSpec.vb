' Describes how a delimited import file is read: its delimiters, file extension, local and remote
' locations, starting line and its list of ImportCol definitions, stored as a row of the
' ImportSpecs table. ImportType decides whether the columns are read through their EGM or Jackpot
' type view, and it also sets the sort order through CompareTo. The remote location is kept as a
' separate directory and file name, which RemoteFullFileName joins and splits. Only
' ImportDirectory reports changes through OnValueChanged; the other setters just store the value.
Imports NMPApp
Imports SQLLib
Imports CR
Imports DevReportSettings
imports System.IO

namespace OBJ
Public Class ImportSpec
    Inherits SqlObject
    Implements INameObject
    Implements IComparable(Of ImportSpec)

    ''' <summary>
    ''' Each field holds the matching property's name as text, so callers can name a property
    ''' without typing a literal string.
    ''' </summary>
    Public Class lProp
        Inherits PropListBase
        Public SpecName As String = "SpecName"
        Public ColDelimiter As String = "ColDelimiter"
        Public RowDelimiter As String = "RowDelimiter"
        Public FileExtension As String = "FileExtension"
        Public ImportDirectory As String = "ImportDirectory"
        Public ImportCol_List As String = "ImportCol_List"
        Public LastLine As String = "LastLine"
        Public FileStartLine As String = "FileStartLine"
        Public ActiveDescription As String = "ActiveDescription"
        Public ColumnNameIndex As String = "ColumnNameIndex"
        Public ImportType as String = "ImportType"
        Public RemoteDirectory As String = "RemoteDirectory"
        Public RemoteFileName As String = "RemoteFileName"
        Public LastModificationDate As String = "LastModificationDate"
    End Class

    ''' <summary>
    ''' Created on first access and reused for every later call.
    ''' </summary>
    Public Shared ReadOnly Property Prop As lProp
        Get
            If _Prop Is Nothing Then _Prop = New lProp
            Return _Prop
        End Get
    End Property

    Private Shared _Prop As lProp

    ''' <summary>
    ''' Getting joins the two parts, so directory D:\Specs with file a.csv gives D:\Specs\a.csv.
    ''' Setting D:\Specs\b.csv stores b.csv and D:\Specs. FileInfo resolves a relative value against
    ''' the current directory before it is split.
    ''' </summary>
    Public Property RemoteFullFileName As String
        get
            return Path.Combine(RemoteDirectory, RemoteFileName)
        End get
        Set(value As String)
            Dim fi As New FileInfo(value)
            _RemoteFileName = fi.Name
            _RemoteDirectory = fi.Directory.FullName
        End Set
    End Property
    Public Property LastModificationDate as DateTime = #01/01/1900#
    Public Property RemoteFileName as String = "Links Specs.csv"
    Public Property RemoteDirectory As String = "\\fileserver.example\d\!Link Specs"
    Public Property ImportType As NMPApp.ImportTypes = NMPApp.ImportTypes.EGMImport
    Public Property ColumnNameIndex As Integer = -1
    Public Property ActiveDescription As String = "Active"
    Public Property FileStartLine As Integer
    Public Property LastLine As Integer = -1

    public Property ImportCol_List As List(Of ImportCol)

    Private _ImportDirectory as String = ""
    ''' <summary>
    ''' The setter raises OnValueChanged with the property name taken from Prop. It is the only
    ''' setter in this class that does so, so listeners hear about directory changes but not about
    ''' other edits.
    ''' </summary>
    Public Property ImportDirectory As String
        Get
            Return _ImportDirectory
        End Get
        Set(ByVal value As String)
            _ImportDirectory = value
            me.OnValueChanged(Prop.ImportDirectory)
        End Set
    End Property

    Public Sub New()
    End Sub
    Protected _SpecName As String
    ''' <summary>
    ''' New specs default to comma-separated columns. RowDelimiter has no initializer, so it starts
    ''' at the enum's zero value.
    ''' </summary>
    Protected _ColDelimiter As NMPApp.ColumnDelimiters = ColumnDelimiters.Comma
    Protected _RowDelimiter As NMPApp.RowDelimiters
    Protected _FileExtension As String
    ''' <summary>
    ''' SpecName also serves as the INameObject name, and NameProperty reports SpecName as the
    ''' property that holds it.
    ''' </summary>
    Public overridable Property SpecName As String Implements CR.INameObject.Name
        Get
            Return Me._SpecName
        End Get
        Set(ByVal Value As String)
            Me._SpecName = Value
        End Set
    End Property
    Public overridable Property ColDelimiter As NMPApp.ColumnDelimiters
        Get
            Return Me._ColDelimiter
        End Get
        Set(ByVal Value As NMPApp.ColumnDelimiters)
            Me._ColDelimiter = Value
        End Set
    End Property
    Public overridable Property RowDelimiter As NMPApp.RowDelimiters
        Get
            Return Me._RowDelimiter
        End Get
        Set(ByVal Value As NMPApp.RowDelimiters)
            Me._RowDelimiter = Value
        End Set
    End Property
    Public overridable Property FileExtension As String
        Get
            Return Me._FileExtension
        End Get
        Set(ByVal Value As String)
            Me._FileExtension = Value
        End Set
    End Property
    Public Overrides ReadOnly Property GetTableName() As String
        Get
            Return "ImportSpecs"
        End Get
    End Property

    Public Overrides ReadOnly Property PrimaryKeyName() As String
        Get
            Return "ImportSpec_ID"
        End Get
    End Property

    Public ReadOnly Property NameProperty As String Implements CR.INameObject.NameProperty
        Get
            Return Prop.SpecName
        End Get
    End Property

    Public ReadOnly Property Caption As String Implements CR.INameObject.Caption
        Get
            Return "Import Spec"
        End Get
    End Property



    ''' <summary>
    ''' Returns the ImportCol property name to read column types through: EGMColType for EGM imports
    ''' and JackpotColType for any other ImportType.
    ''' </summary>
    Public ReadOnly Property ImportColumTypeName As String
        Get
            If ImportType = NMPApp.ImportTypes.EGMImport then
                return "EGMColType"
            Else
                return "JackpotColType"
            End If
        End Get

    End Property

    ''' <summary>
    ''' Orders specs by ImportType, highest first. With this spec at 2 and the other at 1 the result
    ''' is -1, so this spec sorts first. Specs of the same type compare as equal whatever their
    ''' names.
    ''' </summary>
    Public Function CompareTo(other As ImportSpec) As Integer Implements IComparable(Of ImportSpec).CompareTo
        Dim ix = CInt(ImportType)
        Dim iy = CInt(other.ImportType)
        if ix > iy then
            Return -1
        Elseif ix = iy 
            return 0
        Else
            return 1
        end if
    End Function
End Class
End Namespace
