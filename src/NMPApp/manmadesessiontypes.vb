Imports NMPApp.PlaySafe
