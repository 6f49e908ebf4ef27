' Report-maker base that forwards a session number and footer visibility to a customiser. By
' default the customiser is the current report info cast to `ICustomiser`, and the `IsIlga` flag
' is passed but ignored. Calls need `_rptInfo` set to an object that implements `ICustomiser`.
Namespace Reportmakers
Public MustInherit Class RptWatchDataMaker
    Inherits ReportMaker2

    Public Interface ICustomiser
        Sub SetSessionNo(SessionNo As Long)
        Sub MakeRptFooterVisible(vis As Boolean)
    End Interface

    Public Sub New()

    End Sub

    Protected Overridable ReadOnly Property IsIlga As Boolean
        Get
            Return False
        End Get
    End Property

    Protected Overridable Function getNewCustomiser(bisilga As Boolean) As ICustomiser
        Return DirectCast(_rptInfo, ICustomiser)
    End Function


    Public Overridable Sub MakeRptFooterVisible(vis As Boolean)
        getNewCustomiser(IsIlga).MakeRptFooterVisible(vis)
    End Sub
    ''' <summary>
    ''' The `Integer` argument widens to `Long`.
    ''' </summary>
    Public Overridable Sub SetSessionNo(SessionNo As Integer)
        getNewCustomiser(IsIlga).SetSessionNo(SessionNo)
    End Sub



End Class
End Namespace
