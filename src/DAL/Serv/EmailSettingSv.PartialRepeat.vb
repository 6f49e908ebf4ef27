' Reads the e-mail settings row and falls back to built-in defaults when none is stored. Inst
' returns one shared instance whose constructor sets prop. GetOne overrides the base lookup, so
' callers get a filled EmailSetting even when the table is empty.
Imports SQLLib
Namespace Serv
    ''' <summary>
    ''' Provides Services with Prefix EmailSetting
    ''' </summary>
    Partial Public Class EmailSettingSv
        Inherits BaseService(Of OBJ.EmailSetting)
        ''' <summary>
        '''    Introduces a GetInstance Function where you can get a singleton instance  of <see cref="EmailSettingSv"/> class
        ''' </summary>
        Public Shared ReadOnly Property Inst() As EmailSettingSv
            Get
                If (_inst Is Nothing) Then
                    _inst = New EmailSettingSv
                End If
                Return _inst
            End Get
        End Property

        Private Sub New()
            prop = OBJ.EmailSetting.Prop
        End Sub
        ''' <summary>
        ''' Sample Template for a function
        ''' </summary>
        Public Function SampleFunction() As List(Of OBJ.EmailSetting)
            Dim SqlExpression As SqlObject.JoinInfo

            SqlExpression = GetNewJoin()


            Return GetListFromQuery(SqlExpression.GetMe)

        End Function
        ''' <summary>
        ''' Tries the stored row first. If the base GetOne finds nothing, a new EmailSetting is
        ''' filled from NMPApp.EmailSettings. That fallback is only returned and not saved here, so
        ''' later calls rebuild it for as long as no row exists.
        ''' </summary>
        Public Overrides Function GetOne() As OBJ.EmailSetting
            Dim item As OBJ.EmailSetting
            item = MyBase.GetOne()
            If item Is Nothing Then
                Dim loadedsettings = New NMPApp.EmailSettings
                item = New OBJ.EmailSetting
                item.AddressFrom = loadedsettings.AddressFrom
                item.Hostname = loadedsettings.Hostname
                item.UserName = loadedsettings.UserName
                item.DecryptedPassword = loadedsettings.Password
                item.Port = loadedsettings.Port
                item.IsGmail = loadedsettings.IsGmail()
            End If
            Return item

        End Function
    End Class
End Namespace
