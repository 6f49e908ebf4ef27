' Gives typed access to the site configuration record through one shared service instance.
' ZGetSiteConfigof and ZGetSiteConfig read a single row. When no row comes back, they build one
' from a new SiteConfigSettings via CopyFrom and save it before returning it, so the first read on
' an empty table also inserts a row. SaveObjectOneProperty narrows a save to one named column.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR

Imports NMPApp.AmRegistry
Imports NMPApp.MemSess

Namespace Serv

    Public Class SiteConfigSettingSv
        Inherits BaseService(Of DAL.OBJ.SiteConfigSetting)
        Shared _inst As SiteConfigSettingSv
        Public Shared ReadOnly Property Inst() As SiteConfigSettingSv
            Get
                If _inst Is Nothing Then
                    _inst = New SiteConfigSettingSv
                End If
                Return _inst
            End Get
        End Property
        Private Sub New()
            MyBase.New()
        End Sub

        Private prop As DAL.OBJ.SiteConfigSetting.lProp = DAL.OBJ.SiteConfigSetting.Prop

        Public Function SampleFunction() As List(Of DAL.OBJ.SiteConfigSetting)
            Dim args As JoinInfo = GetNewJoin()
            Return GetListFromQuery(args.GetMe)
        End Function

        ''' <summary>
        ''' The generic form lets callers get a subclass of SiteConfigSetting. A fresh t is created,
        ''' filled and saved only when GetOne returns Nothing.
        ''' </summary>
        Public Function ZGetSiteConfigof(Of t As {DAL.OBJ.SiteConfigSetting, New})() As t
            Dim args As JoinInfo(Of t) = GetNewJoin(Of t)()
            Dim scs As t = GetOne(args.GetMe)
            args = Nothing

            If scs Is Nothing Then
                Dim cfg = New SiteConfigSettings
                scs = New t
                scs.CopyFrom(cfg)
                SaveObject(scs)
                Return scs
            Else
                Return scs
            End If
        End Function
        Public Function ZGetSiteConfig() As DAL.OBJ.SiteConfigSetting

            Dim scs As DAL.OBJ.SiteConfigSetting = GetOne()

            If scs Is Nothing Then
                Dim cfg = New SiteConfigSettings
                scs = New DAL.OBJ.SiteConfigSetting
                scs.CopyFrom(cfg)
                SaveObject(scs)
                Return scs
            Else
                Return scs
            End If
        End Function
        ''' <summary>
        ''' Wraps the single property name in a list so that SaveObjectWithPropertyList does the
        ''' saving.
        ''' </summary>
        Public Overrides Function SaveObjectOneProperty(obj As OBJ.SiteConfigSetting, sprop As String) As Boolean
            Dim l = New List(Of String)
            l.Add(sprop)
            Return SaveObjectWithPropertyList(obj, l)
        End Function
    End Class
End Namespace
