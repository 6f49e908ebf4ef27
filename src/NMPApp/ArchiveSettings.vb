''' <summary>
''' Connection and limits for the archive database, kept in the registry under the Archive subkey.
''' ReadAll loads every property from the registry and SaveAll writes them back.
''' </summary>
Public Class ArchiveSettings
    Inherits MivaLio.Reg.RegLm
    Implements CR.Connections.IConnectionData, MivaLio.Archiving.IArchiveSettingsHolder

    Private Shared _inst As ArchiveSettings
    Public Shared ReadOnly Property Inst As ArchiveSettings
        Get
            If _inst Is Nothing Then
                _inst = New ArchiveSettings
                _inst.ReadAll()
            End If
            Return _inst
        End Get
    End Property

    Protected Overrides ReadOnly Property RegPath As String
        Get
            Return "SOFTWARE\\ValraNia\\Archive"
        End Get
    End Property

    Protected Overrides ReadOnly Property EncryptedProperties As String()
        Get
            Return {NameOf(Password)}
        End Get
    End Property

    ''' <summary>An encrypted value not in the registry (Password) reads as "", as the DataBase key's does.</summary>
    Protected Overrides Function DecryptFromReg(KeyName As String) As String
        Return If(MyBase.DecryptFromReg(KeyName), "")
    End Function

    Public Property SQLServiceName As String = "MSSQL$NOTIFYME"
    Public Property ServerName As String = "" Implements CR.Connections.IConnectionData.ServerName
    Public Property Database As String = "ValraNiaArchive" Implements CR.Connections.IConnectionData.Database
    Public Property User_Id As String = "" Implements CR.Connections.IConnectionData.User_Id
    Public Property Password As String = "" Implements CR.Connections.IConnectionData.Password
    Public Property UseWindowsAuthentication As Boolean Implements CR.Connections.IConnectionData.UseWindowsAuthentication
    Public Property DSN As String = "" Implements CR.Connections.IConnectionData.DSN
    Public Property AllowArchiving As Boolean Implements MivaLio.Archiving.IArchiveSettingsHolder.AllowArchiving

    ''' <summary>The most records one archive pass moves.</summary>
    Public Property MaxNumberofRecords As Long = 10000
    ''' <summary>The most records the archive database keeps.</summary>
    Public Property MaxArchiveRecordCount As Long = 10000000
    ''' <summary>The most records deleted from the live table at a time.</summary>
    Public Property RegularArchiveCount As Long = 1000
    Public Property CurrentRecordCount As Long

    Public Function GetMaxRecords(ArchStartName As String) As Object Implements MivaLio.Archiving.IArchiveSettingsHolder.GetMaxRecords
        Return MaxNumberofRecords
    End Function
End Class
