' Caches parent EGM objects by primary key in one shared instance, created on first access, and
' attaches those cached parents to watch-group records. Init loads parents from the EGMSv service,
' and InitifRequired runs it when the cache is empty or ReInitRequired is set. The lookup and
' update methods read only the dictionary and never load it, so InitifRequired must run before
' them. A missing key leaves records unchanged, and lookups return Nothing or the caller's object.
Imports NMPApp
Imports NMPApp.PlaySafe

Public Class Egmdict
    Implements IEgmdict

#Region "Singleton"
    Private Shared _inst As Egmdict
    Public Shared ReadOnly Property Inst As Egmdict
        Get
            If _inst Is Nothing Then _inst = New Egmdict
            Return _inst
        End Get
    End Property
#End Region

    Private _dict As New Dictionary(Of Integer, DAL.OBJ.EGM)

    Public Sub InitifRequired()
        ' An empty cache triggers a reload on every call, even when the service returned no
        ' parents.
        If ReInitRequired Or _dict.Count = 0 Then
            Init()
            ReInitRequired = False
        End If
    End Sub

    Private _ReInitRequired As Boolean
    Public Property ReInitRequired As Boolean
        Get
            Return _ReInitRequired
        End Get
        Set(value As Boolean)
            _ReInitRequired = value
        End Set
    End Property

    Public Sub Init() Implements IEgmdict.Init
        ' get all parents
        For Each egm In DAL.Serv.EGMSv.Inst.GetParents(Of DAL.OBJ.EGM)
            ' Entries already cached are kept, so a re-init adds new parents but never refreshes
            ' or removes old ones.
            If Not _dict.ContainsKey(egm.PrimaryKey) Then
                _dict.Add(egm.PrimaryKey, egm)
            End If
        Next
    End Sub

    ''' <summary>
    ''' update all parents asociated with watchgroupdata with the parent objects
    ''' </summary>
    ''' <param name="lst"></param>
    Public Sub UpdateAllParents(lst As List(Of IWGDWithMatching), Optional egm As DAL.OBJ.EGM = Nothing)
        If Not egm Is Nothing Then
            If _dict.ContainsKey(egm.PrimaryKey) Then
                ' Swaps the argument for the cached instance, so every record points to the same
                ' shared object.
                egm = _dict(egm.PrimaryKey)
                For Each wgd In lst '0 - we know exactly which parent
                    wgd.IEgm_Parent = egm
                Next
            End If
        Else
            For Each wgd In lst '0 - no parent specified 
                ' Records whose EGM_ID is not cached keep whatever parent they already had.
                If _dict.ContainsKey(wgd.EGM_ID) Then
                    wgd.IEgm_Parent = _dict(wgd.EGM_ID)
                End If
            Next
        End If
    End Sub

    Public Sub UpdateAllParents(Of t As ReportObjects.WGD)(lst As List(Of t), Optional egm As DAL.OBJ.EGM = Nothing)
        If Not egm Is Nothing Then
            If _dict.ContainsKey(egm.PrimaryKey) Then
                egm = _dict(egm.PrimaryKey)
                For Each wgd In lst '0 - we know exactly which parent
                    wgd.EGM_Parent = egm
                Next
            End If
        Else
            For Each wgd In lst '0 - no parent specified 
                If _dict.ContainsKey(wgd.EGM_ID) Then
                    wgd.EGM_Parent = _dict(wgd.EGM_ID)
                End If
            Next
        End If
    End Sub

    Public Function GetEgm(egmid As Integer) As IEGM Implements IEgmdict.GetEgm
        If _dict.ContainsKey(egmid) Then
            Return _dict(egmid)
        End If
        Return Nothing
    End Function

    Public Function getegm(egm As DAL.OBJ.EGM) As DAL.OBJ.EGM
        ' Unlike GetEgm, this falls back to the argument itself; egm must not be Nothing because
        ' PrimaryKey is read.
        If Not _dict.ContainsKey(egm.PrimaryKey) Then Return egm
        Return _dict(egm.PrimaryKey)
    End Function

    ''' <summary>
    ''' Example: records with EGM_ID 5 and 7, where cached parent 5 has Site_ID 2 and 7 is not
    ''' cached; with sitid 2 only the first record is returned, with its parent set.
    ''' </summary>
    Public Function GetParentsFilterSite(lst As List(Of ReportObjects.WGD), sitid As Integer)
        Dim retlst As New List(Of ReportObjects.WGD)
        For Each wgd In lst
            If _dict.ContainsKey(wgd.EGM_ID) Then
                Dim egm = _dict(wgd.EGM_ID)
                If egm.Site_ID = sitid Then
                    wgd.EGM_Parent = egm
                    retlst.Add(wgd)
                End If
            End If
        Next

        Return retlst
    End Function
End Class
