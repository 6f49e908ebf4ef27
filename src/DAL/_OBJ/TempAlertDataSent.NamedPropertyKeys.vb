' Records which alert severities have been handled for a session and a long session, as rows in
' TempAlertDataSent, with Disallowed separating blocked rows from rows counted as sent. The nested
' DBF finds one such row by exact severity and session, or by a minimum severity across either
' session id, and can move rows from one long-session id to another. Each lookup returns the first
' dictionary value or Nothing. Filters are built from the shared lProp names. DB and Prop are each
' created on first use and then shared.
Imports SQLLib.ObjectBased
Imports System.Data.SqlClient
Imports CR = CodeRepository
Imports NMPApp
Namespace OBJ

    Public Class TempAlertDataSent
        Inherits BPDRObject

#Region "Database Functions"
        Private Shared _dbf As DBF
        Public Shared ReadOnly Property DB As DBF
            Get
                If _dbf Is Nothing Then _dbf = New DBF()
                Return _dbf
            End Get
        End Property


        ''' <summary>
        ''' These save helpers hand this object, and optionally a list of Prop fields, to the shared
        ''' DBF. The ParamArray form lets callers list the fields inline.
        ''' </summary>
        Public Overloads Sub SaveParamProps(ByVal ParamArray sprops() As BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveProps(ByVal sprops As IEnumerable(Of BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub
        Public Overloads Sub SaveoneProperty(ByVal sprop As BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub

        Public Overloads Sub SaveMe()
            DB.SaveObject(Me)
        End Sub

        Public Class DBF
            Inherits DAL.Serv.AMDBFGen(Of TempAlertDataSent)

            ''' <summary>
            ''' Reassigns every row whose LongSession_ID equals oldlonsessid to newlongsess. For
            ''' example, old 40 and new 55 turn every 40 into 55. The filter is text built from the
            ''' property and the old number, while the new value is passed through Update.
            ''' </summary>
            Public Sub UpdateLongSessions(ByVal oldlonsessid As Long, ByVal newlongsess As Long)
                Dim Qry As Updatequery = GetNewUpdatequery()
                With Qry
                    .Where(TempAlertDataSent.Prop.LongSession_ID.ToString + " = " & oldlonsessid)
                    .Update(TempAlertDataSent.Prop.LongSession_ID, newlongsess)
                End With
                ExecuteQuery(Qry)
            End Sub

            ''' <summary>
            ''' Finds a row with Disallowed True for exactly this severity and session id, and
            ''' returns the first match or Nothing. The generic t only shapes how rows are loaded;
            ''' the result is returned typed as TempAlertDataSent.
            ''' </summary>
            Public Function GetAlertDisallowedtBysession(Of t As {TempAlertDataSent, New})(ByVal sev As AlertdataSeverity, ByVal sessionid As Long) As TempAlertDataSent
                Dim qry As SelectQuery = GetNewSelectquery()
                With qry
                    .Where(TempAlertDataSent.Prop.Severity, sev)
                    .Where(TempAlertDataSent.Prop.Session_ID, sessionid)
                    .Where(TempAlertDataSent.Prop.Disallowed, True)
                End With
                Dim allalerts As Dictionary(Of Object, t) = qry.GetDictFromQuery(Of t)(srv)
                If allalerts.Count > 0 Then
                    Return allalerts.Values(0)
                Else
                    Return Nothing
                End If

            End Function

            ''' <summary>
            ''' Same lookup but with Disallowed False, so it finds a row counted as sent rather than
            ''' one that was disallowed.
            ''' </summary>
            Public Function GetAlertAlreadySentBysession(Of t As {TempAlertDataSent, New})(ByVal sev As AlertdataSeverity, ByVal sessionid As Long) As TempAlertDataSent
                Dim qry As SelectQuery = GetNewSelectquery()
                With qry
                    .Where(TempAlertDataSent.Prop.Session_ID, sessionid)
                    .Where(TempAlertDataSent.Prop.Severity, sev)
                    .Where(TempAlertDataSent.Prop.Disallowed, False)
                End With
                Dim allalerts As Dictionary(Of Object, t) = qry.GetDictFromQuery(Of t)(srv)
                If allalerts.Count > 0 Then
                    Return allalerts.Values(0)
                Else
                    Return Nothing
                End If

            End Function

            ''' <summary>
            ''' Matches rows that are not disallowed, have a severity at or above sev, and belong to
            ''' either the long session or the session. For longsessionid 40 and sessionid 7, a row
            ''' with LongSession_ID 40 and Session_ID 9 matches. So does a row with Session_ID 7 and
            ''' any long session id. A row below sev matches in neither case.
            ''' </summary>
            Public Function GetAlertAlreadySent(Of t As {TempAlertDataSent, New})(ByVal sev As AlertdataSeverity, ByVal longsessionid As Long, ByVal sessionid As Long) As TempAlertDataSent


                Dim qry As SelectQuery = GetNewSelectquery()
                With qry

                    .WhereGreaterOrEqual(TempAlertDataSent.Prop.Severity, sev)
                    ' The OR is wrapped in parentheses so the two session tests form one condition
                    ' next to the severity and Disallowed filters. Without the parentheses, the OR
                    ' could regroup those other conditions.
                    Dim str As String = "(" & TempAlertDataSent.Prop.LongSession_ID.PropName & " = " & longsessionid.ToString
                    str &= " or [" & TempAlertDataSent.Prop.Session_ID.PropName & "] = " & sessionid & ")"
                    .Where(str)
                    .Where(TempAlertDataSent.Prop.Disallowed, False)
                End With
                Dim allalerts As Dictionary(Of Object, t) = qry.GetDictFromQuery(Of t)(srv)
                If allalerts.Count > 0 Then
                    Return allalerts.Values(0)
                Else
                    qry = Nothing
                    Return Nothing
                End If

            End Function

            Public Function SampleSelecttDictionary(Of t As {TempAlertDataSent, New})() As Dictionary(Of Object, t)
                Return GetNewSelectquery().GetDictFromQuery(Of t)(srv)
            End Function

            Public Sub SampleDelete()
                Dim Qry As DeleteQuery = GetNewDeletequery()
                srv.ExecuteCommand(Qry.GetComand)
                Qry = Nothing
            End Sub

            Public Sub SampleUpdate()
                Dim Qry As Updatequery = GetNewUpdatequery()
                srv.ExecuteCommand(Qry.GetComand)
                Qry = Nothing
            End Sub

        End Class

#End Region


#Region "Properties"

        ''' <summary>
        ''' Creates the shared lProp on first use. Every DBF filter in this file reads its names
        ''' from it.
        ''' </summary>
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property


#End Region

#Region "Non Database Functions"

#End Region
#Region "Properties OTF"

#End Region

#Region "Database Properties"

        Private Shared _Prop As lProp

        ''' <summary>
        ''' The getter returns Date and the setter takes DateTime, which are the same type in VB. If
        ''' the lookup returns Nothing, the getter gives DateTime.MinValue.
        ''' </summary>
        Public Property UpdateTime() As Date
            Get
                Return CDate(GetPropertyvalue(Nothing, "UpdateTime"))
            End Get
            Set(ByVal value As DateTime)
                Setvalue(value, "UpdateTime")
            End Set
        End Property
        ''' <summary>
        ''' Rows with True are the ones GetAlertDisallowedtBysession finds. Rows with False are the
        ''' ones both AlreadySent lookups find.
        ''' </summary>
        Public Overridable Property Disallowed() As Boolean
            Get
                Return CBool(GetPropertyvalue(Nothing, "Disallowed"))
            End Get
            Set(ByVal value As Boolean)
                Setvalue(value, "Disallowed")
            End Set
        End Property
        Public Overridable Property AlertData_ID() As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "AlertData_ID"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "AlertData_ID")
            End Set
        End Property
        ''' <summary>
        ''' Stored as a number and cast to AlertdataSeverity. GetAlertAlreadySent compares these
        ''' stored numbers with WhereGreaterOrEqual, so the numeric order of the enum members
        ''' decides which severities count as higher.
        ''' </summary>
        Public Overridable Property Severity() As AlertdataSeverity
            Get
                Return CType(CInt(GetPropertyvalue(Nothing, "Severity")), AlertdataSeverity)
            End Get
            Set(ByVal value As AlertdataSeverity)
                Setvalue(value, "Severity")
            End Set
        End Property
        Public Overridable Property Session_ID() As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "Session_ID"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "Session_ID")
            End Set
        End Property
        Public Overridable Property LongSession_ID() As Long
            Get
                Return CLng(GetPropertyvalue(Nothing, "LongSession_ID"))
            End Get
            Set(ByVal value As Long)
                Setvalue(value, "LongSession_ID")
            End Set
        End Property

        ''' <summary>
        ''' Names for query filters. UpdateLongSessions and GetAlertAlreadySent also splice
        ''' LongSession_ID and Session_ID into filter text, so renaming either entry changes that
        ''' text as well.
        ''' </summary>
        Public Class lProp
            Inherits BPHolder
            Sub New()
                MyBase.New(GetType(TempAlertDataSent))
            End Sub

            Public Session_ID As New BuilderProp("Session_ID")
            Public LongSession_ID As New BuilderProp("LongSession_ID")
            Public Severity As New BuilderProp("Severity")
            Public AlertData_ID As New BuilderProp("AlertData_ID")
            Public Disallowed As New BuilderProp("Disallowed")
            Public UpdateTime As New BuilderProp("UpdateTime")
        End Class


#End Region

        ''' <summary>
        ''' Table name the base class uses for this type.
        ''' </summary>
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "TempAlertDataSent"
            End Get
        End Property
        ''' <summary>
        ''' Key column name. It has no typed property or lProp field here.
        ''' </summary>
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "AlertDataSent_ID"
            End Get
        End Property

        ''' <summary>
        ''' Returns a new lProp on each call, separate from the shared Prop.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As BPHolder
            Return New lProp()
        End Function

    End Class

End Namespace
