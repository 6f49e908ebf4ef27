' Holds flags that summarise recent SQL outcomes and reduces them to one ConnectionStatus. A
' successful connection comes first: with one, the status is OK unless failure flags downgrade it
' to intermittent or with-errors. Without one, a past successful execute gives intermittent, a
' stopped-service flag gives service-not-running, and anything else gives failure.
Namespace Serv.Errors
Public Class ErrorStatusHolder
    Public HassqlErrors As Boolean
    Public HasNonSqlErrors As Boolean
    Public HasConnectionFails As Boolean
    Public HasServiceNotrunningexceptions As Boolean
    Public LastError As String = ""
    Public HasConnectionOk As Boolean
    Public HasSqlexecuteOk As Boolean

    ''' <summary>
    ''' Connection failures are checked before other errors, so OK plus a connection failure reads
    ''' as intermittent even if SQL errors were also seen. With no flag set at all, the result is
    ''' Connection_Fail.
    ''' </summary>
    Public ReadOnly Property ConStatus As ConnectionStatus
        Get
            If HasConnectionOk Then
                If HasConnectionFails Then
                    Return ConnectionStatus.Connection_Intermittent
                Else
                    If HasNonSqlErrors Then
                        Return ConnectionStatus.Connected_WithErrors
                    Else
                        If HasServiceNotrunningexceptions Then
                            Return ConnectionStatus.Connection_Intermittent
                        Else
                            If HassqlErrors Then

                                Return ConnectionStatus.Connected_WithErrors
                            Else
                                Return ConnectionStatus.Connection_Ok
                            End If

                        End If
                    End If
                End If
            End If

            If HasSqlexecuteOk Then
                Return ConnectionStatus.Connection_Intermittent

            End If

            If HasServiceNotrunningexceptions Then
                Return ConnectionStatus.SQL_Service_Not_Running
            Else
                If HassqlErrors Then
                    Return ConnectionStatus.Connection_Fail

                Else
                    If HasNonSqlErrors Then
                        Return ConnectionStatus.Connection_Fail
                    Else
                        Return ConnectionStatus.Connection_Fail
                    End If

                End If
            End If

        End Get
    End Property
End Class
End Namespace
