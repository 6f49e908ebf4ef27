' Records alerts that have been sent, with a flag telling whether cashout was disallowed, and
' provides lookups by severity and session. Rows are saved through a shared DBF created on first
' use, and the DBF methods build their conditions from the shared lProp column names.
' UpdateLongSessions moves rows from one long session ID to another. The three Get methods each
' return one matching row, or Nothing when none matches. GetAlertAlreadySent differs from the
' other two by matching a minimum severity and either of two session IDs.
Imports DAL.Serv
Imports NMPApp
Imports SQLLib
Imports SQLLib.ObjectBased
Imports SQLLib.ObjectBased.Bpobject


Namespace OBJ
    ''' <summary>
    ''' This objects holds alert that has been sent
    ''' </summary>
    ''' <remarks></remarks>
    <Serializable()> _
    Public Class TempAlertDataSent
        Inherits BPDRObject
        ''' <summary>
        ''' Shared DBF, created lazily by the DB property further down in the file.
        ''' </summary>
        Private Shared _dbf As DBF
        Private Shared _Prop As lProp

#Region "Structure"

        ''' <summary>
        ''' ParamArray form of SaveProps, so columns can be named inline.
        ''' </summary>
        Public Overloads Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub

        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub

        Public Sub SaveoneProperty(ByVal sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        Public Overloads Sub SaveMe()
            DB.SaveObject(Me)
        End Sub

        Public Overrides ReadOnly Property GetTableName() As String
            Get
                Return "TempAlertDataSent"
            End Get
        End Property
        ''' <summary>
        ''' Key column of the table; none of the queries here filter on it.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyName() As String
            Get
                Return "AlertDataSent_ID"
            End Get
        End Property


        ''' <summary>
        ''' Returns a fresh lProp on each call, not the shared Prop.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp
        End Function

#End Region

#Region "Database Interaction"
        Public Class DBF : Inherits AMDBFGen(Of TempAlertDataSent)
            ''' <summary>
            ''' Update  long session id
            ''' </summary>
            ''' <param name="oldlonsessid"></param>
            ''' <param name="newlongsess"></param>
            ''' <remarks></remarks>
            Public Sub UpdateLongSessions(ByVal oldlonsessid As Long, ByVal newlongsess As Long)
                Dim up = GetNewUpdatequery()
                With up
                    ' The condition is written as raw text from the property's ToString and the
                    ' old ID, rather than with Where(prop, value) as the other methods do, so its
                    ' text depends on what BuilderProp.ToString returns. For example, old 100 and
                    ' new 200 turn every row with LongSession_ID 100 into 200, and rows on other
                    ' long sessions are untouched.
                    .Where(Prop.LongSession_ID.ToString & " = " & oldlonsessid)
                    .Update(Prop.LongSession_ID, newlongsess)
                End With
                ' One statement updates all matching rows; if none match, nothing changes.
                ExecuteQuery(up)
            End Sub

            ''' <summary>
            ''' Gets the AlertDataSent object if alert exist,return nothing if disallowed cashout
            ''' </summary>
            ''' <typeparam name="t"></typeparam>
            ''' <param name="sev"></param>
            ''' <param name="sessionid"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Function GetAlertDisallowedtBysession(Of t As {New, TempAlertDataSent})(ByVal sev As NMPApp.AlertdataSeverity, ByVal sessionid As Long) As TempAlertDataSent
                ' Filters on exact severity, the given session and Disallowed being True. No
                ' ordering is added, so when several rows match, the one returned is simply the
                ' first value the dictionary yields.
                Dim sel = GetNewSelectquery()
                With sel
                    .Where(Prop.Severity, sev) 'severity already validated for alert
                    .Where(Prop.Session_ID, sessionid)
                    .Where(Prop.Disallowed, True) 'true indicates disallowed cashout

                    ' Rows are loaded as t, but the method's result is declared as
                    ' TempAlertDataSent, so callers get the base type back.
                    Dim fres = .GetDictFromQuery(Of t)(srv)

                    If fres.Count > 0 Then
                        GetAlertDisallowedtBysession = fres.Values(0)
                    Else
                        GetAlertDisallowedtBysession = Nothing
                    End If

                End With
            End Function

            ''' <summary>
            ''' Gets the AlertDataSent object if alert exist,return nothing if disallowed cashout
            ''' </summary>
            ''' <typeparam name="t"></typeparam>
            ''' <param name="sev"></param>
            ''' <param name="sessionid"></param>
            ''' <returns></returns>
            ''' <remarks></remarks>
            Public Function GetAlertAlreadySentBysession(Of t As {New, TempAlertDataSent})(ByVal sev As NMPApp.AlertdataSeverity, ByVal sessionid As Long) As TempAlertDataSent
                ' Mirrors GetAlertDisallowedtBysession but with Disallowed False, so for the same
                ' arguments a row returned by one of the two is never returned by the other.
                Dim sel = GetNewSelectquery()
                With sel
                    .Where(Prop.Session_ID, sessionid)
                    .Where(Prop.Severity, sev) 'severity already validated for alert
                    .Where(Prop.Disallowed, False) 'false indicates alert sent without disallowed cashout

                    Dim fres = .GetDictFromQuery(Of t)(srv)

                    If fres.Count > 0 Then
                        GetAlertAlreadySentBysession = fres.Values(0)
                    Else
                        GetAlertAlreadySentBysession = Nothing
                    End If

                End With
            End Function


            Public Function GetAlertAlreadySent(Of t As {New, TempAlertDataSent})(ByVal sev As NMPApp.AlertdataSeverity, ByVal longsessionid As Long, ByVal sessionid As Long) As TempAlertDataSent
                ' Severity here is a lower bound, so a stored alert of equal or higher severity
                ' counts as already sent.
                Dim sel = GetNewSelectquery()
                With sel
                    .WhereGreaterOrEqual(Prop.Severity, sev)


                    ' Builds a raw text condition from each column's PropName; for long session 7
                    ' and session 9 it reads (LongSession_ID = 7 or [Session_ID] = 9).
                    Dim longsesor = "(" & Prop.LongSession_ID.PropName & " = " & longsessionid.ToString

                    ' The closing parenthesis keeps the or as one grouped condition beside the
                    ' severity and Disallowed filters, so a match on either ID alone is enough.
                    longsesor = longsesor & " or " & "[" & Prop.Session_ID.PropName & "] = " & sessionid & ")"

                    .Where(longsesor) 'for long sesion
                    .Where(Prop.Disallowed, False) 'false indicates alert sent without disallowed cashout

                    ' Only rows with Disallowed False are considered, so a disallowed-cashout row
                    ' for the same session never makes this method return a row.
                    Dim fres = .GetDictFromQuery(Of t)(srv)

                    If fres.Count > 0 Then
                        GetAlertAlreadySent = fres.Values(0)
                    Else
                        sel = Nothing
                        GetAlertAlreadySent = Nothing
                    End If

                End With

            End Function

            Public Function SampleSelecttDictionary(Of t As {New, TempAlertDataSent})() As Dictionary(Of Object, t)
                Dim sel = GetNewSelectquery()
                Return sel.GetDictFromQuery(Of t)(srv)

            End Function
            Public Sub SampleUpdate()
                Dim Up = GetNewUpdatequery()
                srv.ExecuteCommand(Up.GetComand)
                Up = Nothing


            End Sub
            Public Sub SampleDelete()
                Dim Del = GetNewDeletequery()
                srv.ExecuteCommand(Del.GetComand)
                Del = Nothing

            End Sub
        End Class
#End Region


#Region "Props"
        ''' <summary>
        ''' Created on first use and shared by every instance; the save methods above reach the DBF
        ''' through it.
        ''' </summary>
        Public Overloads Shared ReadOnly Property DB() As DBF
            Get
                If _dbf Is Nothing Then _dbf = New DBF
                Return _dbf
            End Get
        End Property
        ''' <summary>
        ''' Gets the properties.
        ''' </summary>
        ''' <value>The properties.</value>
        Public Overloads Shared ReadOnly Property Prop() As lProp
            Get
                ' Shared lProp used to name columns in the DBF's conditions.
                If _Prop Is Nothing Then _Prop = New lProp
                Return _Prop
            End Get
        End Property

        Public Property UpdateTime() As Date
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal Value As Date)
                Setvalue(Value)
            End Set
        End Property

        ''' <summary>
        ''' True marks a row recorded with disallowed cashout; the three Get methods split on this
        ''' flag.
        ''' </summary>
        Public Overridable Property Disallowed() As Boolean
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Boolean)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property AlertData_ID() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        ''' <summary>
        ''' Compared exactly by the two Bysession lookups, and as a minimum by GetAlertAlreadySent.
        ''' </summary>
        Public Overridable Property Severity() As AlertdataSeverity
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As AlertdataSeverity)
                Setvalue(value)
            End Set
        End Property

        Public Overridable Property Session_ID() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property
        ''' <summary>
        ''' Matched on its own by UpdateLongSessions, and alongside Session_ID in
        ''' GetAlertAlreadySent.
        ''' </summary>
        Public Overridable Property LongSession_ID() As Long
            Get
                Return GetPropertyvalue()
            End Get
            Set(ByVal value As Long)
                Setvalue(value)
            End Set
        End Property

        ''' <summary>
        ''' Properties for TempAlertDataSent Used by Trace objects instead of long string properties for Builder queries.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder

            Sub New()
                MyBase.new(GetType(TempAlertDataSent))
            End Sub


            ''' <summary>
            ''' Each string equals the property name above; GetAlertAlreadySent also reads the
            ''' Session_ID and LongSession_ID names through PropName to build its raw condition.
            ''' </summary>
            Public Session_ID As New BuilderProp("Session_ID")
            Public LongSession_ID As New BuilderProp("LongSession_ID")
            Public Severity As New BuilderProp("Severity")
            Public AlertData_ID As New BuilderProp("AlertData_ID")
            Public Disallowed As New BuilderProp("Disallowed")
            Public UpdateTime As New BuilderProp("UpdateTime")
        End Class

#End Region

    End Class


End Namespace
