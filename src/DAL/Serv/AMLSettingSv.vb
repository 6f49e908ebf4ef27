' Serves AML settings through one shared instance reached by Inst, loading each setting with its
' machine group and that group's site. Saving first writes an audit copy as an AMLData row and
' then calls the base save. Deletion is refused while the setting's machine group still has
' machines, which is checked through EGMSv.
Imports SQLLib.SqlObject
Imports DAL.OBJ
Imports NMPApp
Imports CR

Namespace Serv
Public Class AMLSettingSv : Inherits BaseService(Of AMLSetting)

    Private Shared _inst As AMLSettingSv
    Private prop As AMLSetting.lProp = AMLSetting.Prop
    Public Shared ReadOnly Property Inst() As AMLSettingSv
        Get
            If _inst Is Nothing Then _inst = New AMLSettingSv
            Return _inst
        End Get
    End Property
    Private Sub New()
    End Sub

    Public Function SampleFunction() As List(Of AMLSetting)
        Dim sqldata As JoinInfo = GetNewJoin()
        Return GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' Inner joins drop any setting that has no machine group or whose group has no site.
    ''' </summary>
    Public Function GetallOf(Of t As {New, AMLSetting})() As List(Of t)
        Dim sqldata As JoinInfo(Of t) = GetNewJoin(Of t)()
        sqldata.InnerJoin(prop.MachineGroup_Parent).InnerJoin(MachineGroup.Prop.Site_Parent)
        Return GetListFromQuery(sqldata.GetMe)
    End Function

    ''' <summary>
    ''' Finds the setting tied to the EGM's machine group by matching against that group's key.
    ''' Reading egm.MachineGroup_Parent requires that parent to be loaded on the EGM.
    ''' </summary>
    Public Function GetAML(Of t As {New, AMLSetting})(egm As EGM) As t
        Dim sqldata As JoinInfo(Of t) = GetNewJoin(Of t)()
        With sqldata.InnerJoin(prop.MachineGroup_Parent)
            .Where(prop.PrimaryKey, egm.MachineGroup_Parent.PrimaryKey)
            .InnerJoin(MachineGroup.Prop.Site_Parent)
        End With
        Dim ao As t
        ao = GetOne(sqldata.GetMe)
        Return ao
    End Function

    ''' <summary>
    ''' Hook that the base GetAll uses to extend its query, so GetAll returns only settings that
    ''' have a machine group.
    ''' </summary>
    Protected Overrides Sub AddToGetAll(sqldata As JoinInfo)
        sqldata.InnerJoin(prop.MachineGroup_Parent)
    End Sub
    Public Function ZGetOuterParents() As List(Of AMLSetting)
        Dim sqldata As JoinInfo = GetNewJoin()
        ' Outer joins keep settings that have no group or site, unlike GetallOf.
        sqldata.OuterJoin(prop.MachineGroup_Parent).OuterJoin(MachineGroup.Prop.Site_Parent)
        Return GetListFromQuery(sqldata.GetMe)
    End Function
    Public Overrides Function SaveObject(aml As AMLSetting) As Boolean
        'audit changes made to settings here.
        Try
            ' The audit copy is skipped for one hard-coded user ID; every other user gets an
            ' AMLData row.
            If aml.AnUser_Parent.UserID <> "rallato" Then
                Dim ad As New AMLData
                aml.DBCopymeToTarget(ad)
                ad.AMLSetting_Parent = aml
                ' Clears the copied key so that the audit row does not reuse the setting's key.
                ad.PrimaryKey = 0
                ad.AnUser_ID = CInt(aml.AnUser_Parent.PrimaryKey)
                ad.UpdateTime = Now
                AMLDataSv.Inst.SaveObject(ad)
            End If
        Catch ex As Exception
            ' An exception from any audit step, including a missing user parent, is stored on the
            ' setting. The base save below still runs, so a failed audit does not stop the save.
            aml.serr = ex.Message
        End Try

        Return MyBase.SaveObject(aml)
    End Function

    Public Overrides Function AllowDelete(obj As AMLSetting) As NMAllowDelete


        ' A setting with no machine group can always be deleted.
        If Not obj.MachineGroup_Parent Is Nothing AndAlso EGMSv.Inst.ZHasMachines(obj.MachineGroup_Parent) Then
            Return New NMAllowDelete("This AML Setting has machines associated with it and cannot be deleted")
        End If
        Return New NMAllowDelete()
    End Function
End Class


End Namespace
