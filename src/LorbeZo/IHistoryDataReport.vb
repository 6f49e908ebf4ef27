''' <summary>
''' Extends the initializable report maker with a member-data lookup by session id and list.
''' </summary>
Public Interface IHistoryDataReport
    Inherits IReportMakerBasewithInit
    Function GetMemberdata(ByVal sessionid As Long, lstwg As System.Collections.IList) As System.Collections.IList
End Interface
