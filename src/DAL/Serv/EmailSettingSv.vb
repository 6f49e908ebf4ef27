' Supplies the outgoing mail settings. It reads the stored row when one exists and otherwise falls
' back to application defaults.
Imports DAL.OBJ
Imports SQLLib
Imports SQLLib.SqlObject
Namespace Serv
Public Class EmailSettingSv
    Inherits BaseService(Of EmailSetting)

#Region "SINGLETON CODE"

    Private Sub New()
        prop = EmailSetting.Prop
    End Sub

    Private Shared _inst As EmailSettingSv
    Public Shared ReadOnly Property Inst() As EmailSettingSv
        Get
            If _inst Is Nothing Then _inst = New EmailSettingSv
            Return _inst
        End Get
    End Property
#End Region

    Private prop As EmailSetting.lProp

    Public Function SampleFunction() As List(Of EmailSetting)
        Dim jn As JoinInfo = Me.GetNewJoin
        Return Me.GetListFromQuery(jn.GetMe)
    End Function

    ''' <summary>
    ''' With no stored row, it copies the NMPApp.EmailSettings defaults into an unsaved object, with
    ''' the password placed in DecryptedPassword. Each call builds a fresh copy until a row is
    ''' saved.
    ''' </summary>
    Public Overrides Function GetOne() As EmailSetting
        Dim em As EmailSetting = MyBase.GetOne

        If em Is Nothing Then
            Dim eset As New NMPApp.EmailSettings
            em = New EmailSetting
            em.AddressFrom = eset.AddressFrom
            em.Hostname = eset.Hostname
            em.UserName = eset.UserName
            em.DecryptedPassword = eset.Password
            em.Port = eset.Port
            em.IsGmail = eset.IsGmail

        End If

        Return em

    End Function


End Class
End Namespace
