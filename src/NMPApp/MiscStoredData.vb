''' <summary>
''' Where the alert builders stopped reading: the last AMC primary key each one handled.
''' </summary>
Public Class MiscStoredData
    Inherits MivaLio.Reg.RegAccessLocalMachine

    ''' <summary>
    ''' All three stored positions share this one registry path, each under its own value name.
    ''' </summary>
    Protected Overrides ReadOnly Property RegPath As String
        Get
            Return "SOFTWARE\\ValraNia\\Misc"
        End Get
    End Property

    Public Property LastLargeWinAMCPK As Long
        Get
            ' The first argument is the default, so before anything is stored a builder starts
            ' from key 0; the value name is the property's own name, so renaming the property
            ' starts it over from 0.
            Return ReadLong(0, NameOf(LastLargeWinAMCPK))
        End Get
        Set(value As Long)
            Write(value, NameOf(LastLargeWinAMCPK))
        End Set
    End Property

    Public Property LastHighCashableAMCPK As Long
        Get
            Return ReadLong(0, NameOf(LastHighCashableAMCPK))
        End Get
        Set(value As Long)
            Write(value, NameOf(LastHighCashableAMCPK))
        End Set
    End Property

    Public Property LastRundownHighCashableAMCPK As Long
        Get
            Return ReadLong(0, NameOf(LastRundownHighCashableAMCPK))
        End Get
        Set(value As Long)
            Write(value, NameOf(LastRundownHighCashableAMCPK))
        End Set
    End Property
End Class
