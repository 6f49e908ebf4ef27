' Reads and saves AMLSetting records through one shared instance. Its reads join each setting to
' its machine group and that group's site, and GetAll gets the machine-group join through the
' AddToGetAll override. SaveObject first writes a copy of the setting as an AMLData history row
' through AMLDataSv and then saves the setting itself. AllowDelete blocks removal while EGMSv
' reports machines in the setting's machine group.
Imports System.Data.SqlClient

Namespace Serv
Public Class AMLSettingSv
    Inherits BaseService(Of OBJ.AMLSetting)
    Private Shared _inst As AMLSettingSv

    Private prop As OBJ.AMLSetting.lProp

    Public Shared ReadOnly Property Inst() As AMLSettingSv
        Get
            If _inst Is Nothing Then _inst = New AMLSettingSv
            Return _inst
        End Get
    End Property

    Private Sub New()
        prop = OBJ.AMLSetting.Prop
    End Sub


    'Don't forget to add a join for most times you will be making a query so you can get parent objects
    Public Function SampleFunction() As List(Of OBJ.AMLSetting)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function
    'used to get the setting of this type
    Public Function GetallOf(Of T As {New, OBJ.AMLSetting})() As List(Of T)
        Dim sqldata As SQLLib.SqlObject.JoinInfo(Of T) = Me.GetNewJoin(Of T)()
        ' The inner joins drop any setting that has no machine group, or whose group has no site.
        sqldata.InnerJoin(prop.MachineGroup_Parent).InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)

        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' Finds the setting tied to the EGM's machine group. The key filter sits on the machine-group
    ''' join, and GetOne returns a single row.
    ''' </summary>
    Public Function GetAML(Of T As {New, OBJ.AMLSetting})(egm As OBJ.EGM) As T
        Dim sqldata As SQLLib.SqlObject.JoinInfo(Of T) = Me.GetNewJoin(Of T)()
        Dim sij As SQLLib.SqlObject.JoinInfo = sqldata.InnerJoin(prop.MachineGroup_Parent)
        sij.Where(prop.PrimaryKey, egm.MachineGroup_Parent.PrimaryKey)
        sij.InnerJoin(OBJ.MachineGroup.Prop.Site_Parent)
        Return MyBase.GetOne(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' Hook the base class calls when it builds GetAll. It adds the machine-group inner join.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(sqldata As SQLLib.SqlObject.JoinInfo)
        sqldata.InnerJoin(prop.MachineGroup_Parent)
    End Sub


    ''' <summary>
    ''' Uses outer joins, unlike GetallOf, so settings with no machine group or site are kept.
    ''' </summary>
    Public Function ZGetOuterParents() As List(Of OBJ.AMLSetting)
        Dim sqldata As SQLLib.SqlObject.JoinInfo = Me.GetNewJoin
        sqldata.OuterJoin(prop.MachineGroup_Parent).OuterJoin(OBJ.MachineGroup.Prop.Site_Parent)
        Return MyBase.GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' A failed history write does not stop the save: the exception message goes into serr and the
    ''' base class still saves the setting.
    ''' </summary>
    Public Overrides Function SaveObject(aml As OBJ.AMLSetting) As Boolean
        Try
            ' Changes saved by UserID "rallato" add no history row. A missing AnUser_Parent throws
            ' here and is caught below.
            If aml.AnUser_Parent.UserID <> "rallato" Then
                Dim amldata As New OBJ.AMLData
                aml.DBCopymeToTarget(amldata)
                amldata.AMLSetting_Parent = aml
                ' Resets the key to 0 so the copy does not carry the setting's own key.
                amldata.PrimaryKey = 0
                amldata.AnUser_ID = aml.AnUser_Parent.PrimaryKey
                ' Stamps the history row with local time.
                amldata.UpdateTime = Now
                AMLDataSv.Inst.SaveObject(amldata)
            End If
        Catch ex As Exception
            aml.serr = ex.Message
        End Try

        Return MyBase.SaveObject(aml)
    End Function


    ''' <summary>
    ''' A setting with no machine group gets a plain NMAllowDelete. Otherwise deletion is refused
    ''' only when the group has machines.
    ''' </summary>
    Public Overrides Function AllowDelete(obj As OBJ.AMLSetting) As CR.NMAllowDelete
        If obj.MachineGroup_Parent IsNot Nothing AndAlso EGMSv.Inst.ZHasMachines(obj.MachineGroup_Parent) Then
            Return New CR.NMAllowDelete("This AML Setting has machines associated with it and cannot be deleted")
        Else
            Return New CR.NMAllowDelete
        End If
    End Function

#Region "Helper Methods"

#End Region

End Class


End Namespace
