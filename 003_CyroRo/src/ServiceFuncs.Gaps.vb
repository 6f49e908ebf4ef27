' Members and nested types that the ServiceFuncs pieces use or implement and that no piece declares.
Partial Public Class ServiceFuncs

    ''' <summary>Registration through the new registration client, when it is in use.</summary>
    Public Sub TryRegister() Implements UpgraderApp.Registration.IRegGrandparent.TryRegister
        If _registration IsNot Nothing Then _registration.TryRegister()
    End Sub

    Public Sub Deregister() Implements UpgraderApp.Registration.IRegGrandparent.Deregister
        If _registration IsNot Nothing Then _registration.Deregister()
    End Sub

    Partial Public Class OutputConnectionHandler2

        Partial Public Class ConImplements
            Partial Public Class ConnectEachTimeClient

                ''' <summary>
                ''' Opens a connection for each message, sends it with its ETX and closes again
                ''' without waiting for an answer; the heartbeat counts from this send.
                ''' </summary>
                Public Overrides Function SendJsonString(otype As NMPApp.Output.OutPutdataTypes, jasonstr As String, egm As DAL.OBJ.EGM, otherdata As Object) As Task
                    Dim ba As New CR.Bytes.ByteAppender
                    ba.Append(jasonstr)
                    ba.Append(ETX)
                    _con.SendBuff(ba, False)
                    _lastmessage = Now
                    Return Task.Run(AddressOf dumbo)
                End Function

            End Class
        End Class

        ''' <summary>A player alert as the output connections send it.</summary>
        Public Interface IPlayerAlertInfo
            Inherits Overriders.INMsessionviewID, NMPApp.IAlertSourceType
            Function GetEmailUsers() As List(Of DAL.OBJ.AnUser)
            ReadOnly Property MemberInfo As NMPApp.IMemberInfo
            ReadOnly Property MemberId As String
            Property Turnover As Long
            ReadOnly Property JsonObject As Object
            Property psad As PSDAL.OBJ.PSAlertData
            Property rptMaker As DevReports.IReportmaker
            ReadOnly Property NotifyMeCSVSting As String
            ReadOnly Property EGM As DAL.OBJ.EGM
        End Interface

    End Class

    Partial Public Class Overriders
        Partial Public Class Temp
            Partial Public Class TSessDirLogic
                Private _Prevsess As TSessDirLogic
                Private _NextSess As TSessDirLogic
                Private _TempSData2 As TempAllsData2

                Partial Public Class TempSData2
                    ' The session this node holds, its depth in the chain and its neighbours.
                    Protected _session As NMPApp.ISession
                    Protected _Index As Integer
                    Protected _prevsessad As TempSData2
                    Protected _nextsad As TempSData2
                End Class

                Partial Public Class TempAllsData2
                    Private _pm As PMSLogic
                End Class
            End Class
        End Class


        ''' <summary>Data that says which output data type it is sent as.</summary>
        Public Interface INMsessionviewID
            ReadOnly Property OutPutdataType As NMPApp.Output.OutPutdataTypes
        End Interface

    End Class

    Partial Public Class PMMachineInfoHandler
        Partial Public Class EGMHolder
            Partial Public Class SessionHandler
                Partial Public Class TempSessionAd
                    ' The session this node holds, and its neighbours in the chain of sessions.
                    Protected _session As NMPApp.ISession
                    Protected _prevsessad As TempSessionAd
                    Protected _nextsad As TempSessionAd
                End Class

                Partial Public Class SessionAd
                    Protected _session As Overriders.ITSess
                    Protected _prevsessad As SessionAd
                    Protected _nextsad As SessionAd
                End Class

                Partial Public Class TempAllsessionData
                    Private _Last As DAL.OBJ.TempSesDirect

                    ''' <summary>The member of the current session, as TempSData2.MD gives it.</summary>
                    Public ReadOnly Property MD As NMPApp.IMemberInfo Implements IAllSessionData.MD
                        Get
                            Dim tots = TryCast(_session, Overriders.Temp.TSSLogic)
                            If tots Is Nothing Then Return Nothing Else Return tots.MD
                        End Get
                    End Property

                End Class
            End Class
        End Class
    End Class

End Class
