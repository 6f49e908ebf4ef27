' Report maker contract that adds alert data, a list of session data and a member-data flag.
Namespace Reportmakers
Public Interface IsessReportmaker
    Inherits DevReports.IReportmaker
    ReadOnly Property PSAlertData() As PSDAL.OBJ.PSAlertData
    Function GetSessionDatalist() As List(Of SessionReportMaker.Sessiondata)
    ReadOnly Property HasMemberdata() As Boolean
End Interface
End Namespace
