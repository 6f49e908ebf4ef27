Imports System.Data.Odbc
Imports SQLLib
Imports DAL.OBJ
Imports NMPApp
Imports Newtonsoft.Json
Imports NMPDAL.Serv
Imports SQLLib.Sort
Imports NMPApp.HTTP


Partial Public Class ServiceFuncs

    Inherits CR.ThreadClasses.SafeThread
    Implements SQLLib.Serv.Init.IWinServFunctions, SULogic.FileClient.IGrandParent, UpgraderApp.Registration.IRegGrandparent

End Class
