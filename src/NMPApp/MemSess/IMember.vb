Namespace MemSess

#Region "Interface"
    Public Interface IMember
        Property MemberId As String
        Property Member_Name As String

        Property TimeAdded As DateTime
        ''' <summary>
        ''' Site returns a new instance, per the note below, so compare sites by Site_ID, not by
        ''' reference.
        ''' </summary>
        Property Site_ID As Integer

        ''' <summary>
        ''' Warning: Returns a new instace of the Site
        ''' </summary>
        Property Site As PlaySafe.ISite

    End Interface

#End Region

End Namespace
