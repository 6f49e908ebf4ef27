Namespace PlaySafe

    ''' <summary>
    ''' There is no zero member, so an unset value matches no alert type.
    ''' </summary>
    Public Enum AlertTypes
        One_Session_Time_At_Machine = 1
        One_Session_Funds_In = 2
        One_Session_Loss_Percent = 3
        Multi_Session_Loss_Percent = 4
        Multi_Session_TimeAt_Machine = 5
        Multi_Session_Funds_In = 6
        One_Off_Funds_Out = 7
    End Enum

End Namespace
