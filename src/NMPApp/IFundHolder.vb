Public Interface IFundHolder
    ''' <summary>
    ''' With winloss, or the member, that would be the total winloss.
    ''' For a machine /session it is total winloss - (incash + ticketJP /paytable )
    ''' </summary>
    ReadOnly Property AllFundsInDec As Double

    ''' <summary>
    ''' These Double values sit beside the Long meters of IWatchGroupData.
    ''' </summary>
    ReadOnly Property TurnoverDec As Double
    ''' <summary>
    ''' For computing winloss,
    '''Just wins meter for turn over. 
    '''Winloss - wins
    '''Does Not include Jackpot, and does not include cash in
    ''' For Watchgroupdata, add handpay, but not the cash in meter. It is for games played, not game won.
    ''' If you use jackpots, you will be adding in the meter with the jackpot in.
    '''as this will be the greater number.And possibly screw things up.like the last g.p before cash in.
    ''' </summary>
    ReadOnly Property TotalWinsDec As Double

    ''' <summary>
    ''' Spelt FundOutDec here but FundsOutDec in ISessionTotals, so one class implementing both
    ''' needs separate members.
    ''' </summary>
    ReadOnly Property FundOutDec As Double


End Interface
