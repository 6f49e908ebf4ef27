' Represents a row of the TempSess table, keyed by TempSess_ID, that records a machine session.
' The row links to the previous and next sessions and to member and alert data. Most values are
' read and written through GetValue and SetValue under names from Prop, and the ISession members
' expose the links and update times. Saving goes through the shared Srv accessor, which returns
' the TempSesDirectSv instance and saves either the whole object or selected names.
' GetHalfAfterlastSession and GetHalfWayBeforenextsession split the gap to a neighbouring session
' at its midpoint, treating #1/1/1900# as an unset time.
Imports NMPApp
Imports [Shared]
Imports SQLLib

Namespace OBJ
  Public Class TempSesDirect
    Inherits SqlDirectObject
    Implements ISession

    ''' <summary>
    ''' Each entry's value equals its name and is the key a property below passes to GetValue and
    ''' SetValue; LinkedTicket and LinkedElectronic have entries, but their properties do not use
    ''' them.
    ''' </summary>
    Public Class lProp
      Inherits PropListBase
      Public PrevSession_ID As String = "PrevSession_ID"
      Public NextSession_ID As String = "NextSession_ID"
      Public AlertData_ID As String = "AlertData_ID"
      Public FirstUpdate As String = "FirstUpdate"
      Public LastUpdate As String = "LastUpdate"
      Public FirstNextUpdate As String = "FirstNextUpdate"
      Public LastPrevUpdate As String = "LastPrevUpdate"
      Public EGM_ID As String = "EGM_ID"
      Public Session_ID As String = "Session_ID"
      Public MemberData_ID As String = "MemberData_ID"
      Public LinkedTicket As String = "LinkedTicket"
      Public LinkedElectronic As String = "LinkedElectronic"
      Public ResetNo As String = "ResetNo"
      Public TempMemberData_ID As String = "TempMemberData_ID"
      Public DormancyTime As String = "DormancyTime"
      Public PreviousSessions As String = "PreviousSessions"
      Public LastReadTime As String = "LastReadTime"
      Public LongSession_ID As String = "LongSession_ID"
      Public MemberSession_ID As String = "MemberSession_ID"

    End Class

    ''' <summary>
    ''' Created on the first read of Prop and shared by every instance.
    ''' </summary>
    Shared _Prop As lProp

    Public Shared ReadOnly Property Prop() As lProp
      Get
        If _Prop Is Nothing Then _Prop = New lProp
        Return _Prop
      End Get
    End Property

    Public Property MemberSession_ID As Long
      Get
        Return GetValue(CObj(0), Prop.MemberSession_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.MemberSession_ID)
      End Set
    End Property

    Public Property LongSession_ID As Long
      Get
        Return GetValue(CObj(0), Prop.LongSession_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.LongSession_ID)
      End Set
    End Property

    Public Property LastReadTime() As Date
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.LastReadTime)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.LastReadTime)
      End Set
    End Property
    Public Property PreviousSessions() As String
      Get
        Return GetValue(CObj(""), Prop.PreviousSessions)
      End Get
      Set(ByVal value As String)
        SetValue(value, Prop.PreviousSessions)
      End Set
    End Property
    Public Property DormancyTime() As Date
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.DormancyTime)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.DormancyTime)
      End Set
    End Property
    Public Property TempMemberData_ID() As Long
      Get
        Return GetValue(CObj(0), Prop.TempMemberData_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.TempMemberData_ID)
      End Set
    End Property
    Public Property ResetNo() As Long
      Get
        Return GetValue(CObj(0), Prop.ResetNo)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.ResetNo)
      End Set
    End Property

    ''' <summary>
    ''' Auto-properties kept on the object itself, not stored under the LinkedElectronic or
    ''' LinkedTicket keys.
    ''' </summary>
    Public Property LinkedElectronic As Long
    Public Property LinkedTicket As Long

    Public Overrides ReadOnly Property GetTableName() As String
      Get
        Return "TempSess"
      End Get
    End Property
    Public Overrides ReadOnly Property PrimaryKeyName() As String
      Get
        Return "TempSess_ID"
      End Get
    End Property

    Public Property MemberData_ID() As Long
      Get
        Return GetValue(CObj(0), Prop.MemberData_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.MemberData_ID)
      End Set
    End Property

    Public Property PrevSession_ID() As Long Implements ISession.PrevSession_ID
      Get
        Return GetValue(CObj(0), Prop.PrevSession_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.PrevSession_ID)
      End Set
    End Property

    Public Property NextSession_ID() As Long Implements ISession.NextSession_ID
      Get
        Return GetValue(CObj(0), Prop.NextSession_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.NextSession_ID)
      End Set
    End Property

    Public Property AlertData_ID As Long Implements ISession.AlertData_ID
      Get
        Return GetValue(CObj(0), Prop.AlertData_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.AlertData_ID)
      End Set
    End Property

    Public Property LastPrevUpdate() As Date Implements ISession.LastPrevUpdate
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.LastPrevUpdate)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.LastPrevUpdate)
      End Set
    End Property
    Public Property FirstNextUpdate() As Date Implements ISession.FirstNextUpdate
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.FirstNextUpdate)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.FirstNextUpdate)
      End Set
    End Property

    Public Overridable Property LastUpdate() As Date Implements ISession.LastUpdate
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.LastUpdate)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.LastUpdate)
      End Set
    End Property


    Public Property FirstUpdate() As Date Implements ISession.FirstUpdate
      Get
        Return GetValue(CObj(#1/1/1900#), Prop.FirstUpdate)
      End Get
      Set(ByVal value As Date)
        SetValue(value, Prop.FirstUpdate)
      End Set
    End Property
    Public Property EGM_ID As Integer Implements ISession.EGM_ID
      Get
        Return GetValue(CObj(0), Prop.EGM_ID)
      End Get
      Set(ByVal value As Integer)
        SetValue(value, Prop.EGM_ID)
      End Set
    End Property
    Public Property Session_ID() As Long Implements ISession.Session_ID
      Get
        Return GetValue(CObj(0), Prop.Session_ID)
      End Get
      Set(ByVal value As Long)
        SetValue(value, Prop.Session_ID)
      End Set
    End Property
    ''' <summary>
    ''' Exposes the base class's PrimaryKey value through ISession.
    ''' </summary>
    Public ReadOnly Property PK As Long Implements ISession.PK
      Get
        Return PrimaryKey
      End Get
    End Property

    ''' <summary>
    ''' Lists the session id, the EGM and the neighbouring session ids; if reading any of them
    ''' throws, the text built so far is returned instead of the exception.
    ''' </summary>
    Public Overrides Function ToString() As String
      Dim sp = ""
      Try
        sp = "Session_Id: " & Me.Session_ID
        sp &= " EGM_ID: " & Me.EGM_ID
        sp &= " PrevSession_ID: " & Me.PrevSession_ID
        sp &= " NextSession_ID: " & Me.NextSession_ID
      Catch ex As Exception
        Return sp
      End Try
      Return sp
    End Function

    ''' <summary>
    ''' Every save method below goes through this one shared service instance.
    ''' </summary>
    Public Shared ReadOnly Property Srv As Serv.TempSesDirectSv
      Get
        Return Serv.TempSesDirectSv.Inst
      End Get
    End Property

    Public Overridable Sub SaveMe()
      Srv.SaveObject(Me)
    End Sub

    ''' <summary>
    ''' Passes the given names as an array, with an empty string as the third argument.
    ''' </summary>
    Public Sub SaveObjectProps(ByVal ParamArray lst() As String)
      Srv.SaveObjectprops(Me, lst, "")
    End Sub

    Public Sub SaveObjectOneprop(ByVal prop As String)
      Srv.SaveObjectOneProperty(Me, prop)
    End Sub

    ''' <summary>
    ''' Returns the midpoint between the previous session's last update and this session's first
    ''' update: LastPrevUpdate 10:00 and FirstUpdate 10:20 give 10:10. With no previous update
    ''' recorded, it returns FirstUpdate itself.
    ''' </summary>
    Public Function GetHalfAfterlastSession() As Date
      Dim dtLastPrev = LastPrevUpdate
      If dtLastPrev = #1/1/1900# Then Return FirstUpdate
      Dim dtDiff = FirstUpdate - dtLastPrev
      ' Ticks / 2 is a floating division converted back to a whole tick count for the TimeSpan, so
      ' an odd tick count is rounded, not truncated. A negative gap still yields the midpoint.
      dtDiff = New TimeSpan(dtDiff.Ticks / 2)
      Return dtLastPrev + dtDiff
    End Function
    ''' <summary>
    ''' Returns the midpoint between this session's LastUpdate and the next session's first update:
    ''' 11:00 and 11:30 give 11:15. When no next update is recorded, dtnow stands in, so the result
    ''' is halfway between LastUpdate and dtnow.
    ''' </summary>
    Public Function GetHalfWayBeforenextsession(ByVal dtnow As Date) As Date
      Dim FirstNextupdate0 = FirstNextUpdate
      If FirstNextupdate0 = #1/1/1900# Then FirstNextupdate0 = dtnow
      Dim dtdiff1 = FirstNextupdate0 - LastUpdate
      dtdiff1 = New TimeSpan(dtdiff1.Ticks / 2)
      ' Subtracts half the gap from the later time, which lands on the same midpoint as adding it
      ' to LastUpdate.
      Return FirstNextupdate0 - dtdiff1
    End Function

  End Class

End Namespace
