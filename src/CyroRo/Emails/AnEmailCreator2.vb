' Provides a second lazily created shared email creator, built on EmailReportCreator and
' configured from the settings returned by EmailSettingSv. It owns its own EmailQue created with
' itself as parent, and the Logger setter keeps that queue's logger the same as its own.
Imports MivaLio.EmailsCreatorwitQueue
Imports MivaLio.ThreadQueue
Imports CR.Emails
Imports CR.Emails.EmailCreator
Imports CR.Logging
Imports DAL
Imports DAL.Serv
Imports NMPApp
Imports PSLogic.PSA
Imports SQLLib
Imports MivaLio.Emails
Imports MivaLio

Namespace Emails
Public Class AnEmailCreator2
    Inherits EmailReportCreator

    Private Shared _inst As AnEmailCreator2
    Public Shared ReadOnly Property Inst As AnEmailCreator2
        Get
            If _inst Is Nothing Then
                _inst = New AnEmailCreator2
            End If
            Return _inst
        End Get
    End Property

    Private Sub New()
        MyBase.New(EmailSettingSv.Inst.GetOne())

    End Sub

    Dim _EmailQue As EmailQue = New EmailQue(Me)
    Public Overrides Property Logger As ALogBase
        Get
            Return MyBase.Logger
        End Get
        Set(value As ALogBase)
            MyBase.Logger = value
            ' The queue is a field initialised with the instance, so it already exists when Logger
            ' is first set.
            _EmailQue.Logger = value
        End Set
    End Property
End Class

End Namespace
