Imports NMPApp.PlaySafe

Namespace NotifyMe

End Namespace
