''' <summary>
''' Whether a player alert rule applies to carded (member) play, uncarded play or both. The
''' editors offer three values under several names; NA is what the member-session alert builder
''' asks for, and member sessions are carded play.
''' </summary>
Public Enum IsCardedPlay
    Carded = 0
    UnCarded = 1
    CardedandUnCarded = 2
    IsCarded = Carded
    IsUncarded = UnCarded
    UnCardedOnly = UnCarded
    Both = CardedandUnCarded
    All = CardedandUnCarded
    NA = Carded
End Enum
