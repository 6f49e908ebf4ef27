Imports NMPApp.PlaySafe

Namespace MemSess
End Namespace
