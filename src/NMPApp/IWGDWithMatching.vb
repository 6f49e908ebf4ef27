Imports NMPApp.PlaySafe

Public Interface IWGDWithMatching
    Inherits IWGDExtra

    Property EGM_ID As Integer
    Property WatchGroupData_ID As Long

    ''' <summary>
    ''' Object links to the neighbouring matched rows; PreviousWGD_ID holds the earlier link as
    ''' an id.
    ''' </summary>
    Property PeviousMatchedWgd As IWGDWithMatching

    Property NextMatchedWgd As IWGDWithMatching

    '** storing a session id instead of doing a watchgroupdata search or metadata search
    Property PreviousWGD_ID As Long

    Property IEgm_Parent As IEGM

End Interface
