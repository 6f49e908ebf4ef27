' Holds the alert settings stored as a row of the ILGASettings table and checks a fund holder's
' figures against them. The four properties read and write through the base class, using string
' keys that match the lProp entries, and the shared DB object loads, seeds and saves the row.
' GetResults wraps an NMPApp.IFundHolder in an ilgaresults object, which works out ratios against
' funds in and decides whether an alert should be raised, using the settings it was given.
' Threshold formats the stored values for display, reading them through DB.GetSettings.
Imports CR.Tools

Namespace OBJ
    Public Class ILGASetting
        Inherits SQLLib.ObjectBased.BPDRObject
        Private Shared _dbf As DBF
        ''' <summary>
        ''' Created on first access and then shared by every ILGASetting, so all save calls below go
        ''' through one DBF instance.
        ''' </summary>
        Public Shared ReadOnly Property DB() As DBF
            Get
                If _dbf Is Nothing Then
                    _dbf = New DBF
                End If
                Return _dbf
            End Get
        End Property

        ''' <summary>
        ''' All the save methods hand this object to the shared DB. They differ only in which
        ''' properties are passed along: a parameter list, any enumerable, a single property, or
        ''' none.
        ''' </summary>
        Public Sub SaveParamProps(ByVal ParamArray sprops() As SQLLib.ObjectBased.Bpobject.BuilderProp)
            DB.SaveObject(Me, sprops)
        End Sub

        Public Sub SaveProps(ByVal sprops As IEnumerable(Of SQLLib.ObjectBased.Bpobject.BuilderProp))
            DB.SaveObject(Me, sprops)
        End Sub

        Public Sub SaveoneProperty(ByVal sprop As SQLLib.ObjectBased.Bpobject.BuilderProp)
            DB.SaveOneproperty(Me, sprop)
        End Sub
        Public Sub SaveMe()
            DB.SaveObject(Me)
        End Sub
        Public Overrides ReadOnly Property GetTableName As String
            Get
                Return "ILGASettings"
            End Get
        End Property
        Public Overrides ReadOnly Property PrimaryKeyName As String
            Get
                Return "ILGASetting_ID"
            End Get
        End Property
        ''' <summary>
        ''' Returns a fresh lProp on each call, unlike the shared Prop below, which is created once
        ''' and reused.
        ''' </summary>
        Public Overrides Function GetNewBPholder() As SQLLib.ObjectBased.Bpobject.BPHolder
            Return New lProp
        End Function
        Private Shared _Prop As lProp
        Public Shared ReadOnly Property Prop As lProp
            Get
                If _Prop Is Nothing Then
                    _Prop = New lProp
                End If
                Return _Prop
            End Get
        End Property

        ''' <summary>
        ''' The string given to each BuilderProp must equal the key that the matching property below
        ''' passes to GetPropertyvalue and Setvalue, so renaming one side alone breaks the link
        ''' between them.
        ''' </summary>
        Public Class lProp
            Inherits SQLLib.ObjectBased.Bpobject.BPHolder
            Public ViewILGAAlerts As New SQLLib.ObjectBased.Bpobject.BuilderProp("ViewILGAAlerts")
            Public RaiseIILGAAlerts As New SQLLib.ObjectBased.Bpobject.BuilderProp("RaiseIILGAAlerts")
            Public FundsInThreshold As New SQLLib.ObjectBased.Bpobject.BuilderProp("FundsInThreshold")
            Public FundsOutPercentageThreshold As New SQLLib.ObjectBased.Bpobject.BuilderProp("FundsOutPercentageThreshold")
            Public Sub New()
                MyBase.New(GetType(ILGASetting))
            End Sub
        End Class
        Public Overridable Property ViewILGAAlerts As Boolean
            Get
                Return MyBase.GetPropertyvalue(Nothing, "ViewILGAAlerts")
            End Get
            Set(value As Boolean)
                Setvalue(value, "ViewILGAAlerts")
            End Set
        End Property
        Public Overridable Property RaiseIILGAAlerts As Boolean
            Get
                Return MyBase.GetPropertyvalue(Nothing, "RaiseIILGAAlerts")
            End Get
            Set(value As Boolean)
                Setvalue(value, "RaiseIILGAAlerts")
            End Set
        End Property

        Public Overridable Property FundsInThreshold As Single
            Get
                Return MyBase.GetPropertyvalue(Nothing, "FundsInThreshold")
            End Get
            Set(value As Single)
                Setvalue(value, "FundsInThreshold")
            End Set
        End Property
        Public Overridable Property FundsOutPercentageThreshold As Single
            Get
                Return MyBase.GetPropertyvalue(Nothing, "FundsOutPercentageThreshold")
            End Get
            Set(value As Single)
                Setvalue(value, "FundsOutPercentageThreshold")
            End Set
        End Property
        Public Class DBF
            Inherits DAL.Serv.AMDBFGen(Of ILGASetting)


            ''' <summary>
            ''' Returns the first row the select finds. If the table is empty, it builds a row from
            ''' the NMPApp.AmRegistry.ILGASettings values, saves it and returns it, so the first
            ''' call on an empty table inserts a row.
            ''' </summary>
            Public Function GetSettings() As ILGASetting
                Dim q = GetNewSelectquery()
                Dim res = q.GetDictFromQuery(Of ILGASetting)(Me.srv)
                ' The query applies no ordering, so if there are several rows, the one returned
                ' depends on the order of the dictionary.
                If res.Count > 0 Then Return res.Values.First
                Dim r As New ILGASetting
                Dim aReg As New NMPApp.AmRegistry.ILGASettings
                r.ViewILGAAlerts = aReg.ViewILGAAlerts
                r.RaiseIILGAAlerts = aReg.RaiseIILGAAlerts
                r.FundsInThreshold = aReg.FundsInThreshold
                r.FundsOutPercentageThreshold = aReg.FundsOutPercentageThreshold
                ' The properties are copied before SaveObject runs so that the inserted row
                ' carries the registry values rather than defaults.
                SaveObject(r)
                Return r
            End Function
            Public Function SampleSelecttDictionary(Of t As {ILGASetting, New})() As Dictionary(Of Object, t)
                Dim q = GetNewSelectquery()
                Return q.GetDictFromQuery(Of t)(Me.srv)
            End Function

            Public Sub SampleDelete()
                Dim q = GetNewDeletequery()
                Me.srv.ExecuteCommand(q.GetComand)
                q = Nothing
            End Sub
            Public Sub SampleUpdate()
                Dim q = GetNewUpdatequery()
                Me.srv.ExecuteCommand(q.GetComand)
                q = Nothing
            End Sub
        End Class

        ''' <summary>
        ''' Returns 0 unless funds in is above FundsInThreshold and the ratio is below 1 minus
        ''' FundsOutPercentageThreshold. For example, with fundsin 1000, turnover 300 and totalwins
        ''' 200, the ratio is 0.5; with a threshold of 0.3 the limit is 0.7, so 0.5 is returned. A 0
        ''' result can mean either test failed.
        ''' </summary>
        Public Function GetWinPlayPercent(fundsin As Long, turnover As Long, totalwins As Long) As Double
            If fundsin > FundsInThreshold Then
                ' The division of Longs yields a Double, which is then narrowed to Single before
                ' the comparison.
                Dim res As Single = (turnover + totalwins) / fundsin
                If res < 1 - FundsOutPercentageThreshold Then Return res
            End If
            Return 0
        End Function
#Region "Results Class"
        ''' <summary>
        ''' Pairs one fund holder with the settings object it was created with. Threshold checks
        ''' read the live values of _sett, so later changes to the settings affect ShouldSend.
        ''' </summary>
        Public Class ilgaresults
            Dim _fh As NMPApp.IFundHolder
            Dim _sett As ILGASetting
            Dim _winplaypercent As Double
            Sub New(fundholder As NMPApp.IFundHolder, sett As ILGASetting)
                _fh = fundholder
                _sett = sett
                ' The ratio is computed once, here. If AllFundsInDec is not positive,
                ' _winplaypercent stays 0, and WinPlayPercent keeps that snapshot even if the
                ' holder's figures change later.
                If _fh.AllFundsInDec > 0 Then _winplaypercent = GetWinPlayPercent(_fh)
            End Sub

            Public ReadOnly Property WinPlayPercent As Double
                Get
                    Return _winplaypercent

                End Get
            End Property
            Public ReadOnly Property FundsOutPercent As Double
                Get
                    ' Unlike WinPlayPercent, this is recomputed from the holder on every read.
                    Return GetFundsOutPercent(_fh)
                End Get
            End Property
            Public ReadOnly Property ShouldSend(logger As CR.Logging.LoggingClass) As Boolean
                Get
                    ' Every condition must hold: alerts raised, funds in above FundsInThreshold,
                    ' win play ratio below 1 minus the percentage threshold, and funds out ratio
                    ' nonzero and above it. For example, with a threshold of 0.3, funds in 1000
                    ' against a FundsInThreshold of 500, and a win play ratio of 0.4 (below 0.7),
                    ' funds out of 350 gives 0.35, which is above 0.3, so the result is True.
                    If Not _sett.RaiseIILGAAlerts Then Return False
                    If _fh.AllFundsInDec > _sett.FundsInThreshold Then
                        If _winplaypercent < 1 - _sett.FundsOutPercentageThreshold Then
                            Dim res = GetFundsOutPercent(_fh)
                            ' A result of 0 also comes back when funds in is not positive, so the
                            ' nonzero test excludes that case.
                            If res <> 0 AndAlso res > _sett.FundsOutPercentageThreshold Then
                                Return True
                            End If
                        End If
                    End If
                    Return False
                End Get

            End Property
            ''' <summary>
            ''' Does nothing when no logger is given. Otherwise it writes the message, then the
            ''' holder figures from ToString.
            ''' </summary>
            Private Sub Log(logger As CR.Logging.LoggingClass, msg As String)
                If logger Is Nothing Then Return
                logger.LogInDebug(msg)
                logger.LogInDebug(Me.ToString())
            End Sub
            ''' <summary>
            ''' Funds out divided by funds in. It returns 0 when funds in is zero or negative, which
            ''' avoids a division by zero.
            ''' </summary>
            Public Overloads Shared Function GetFundsOutPercent(fh As NMPApp.IFundHolder) As Double
                If fh.AllFundsInDec > 0 Then
                    Return fh.FundOutDec / fh.AllFundsInDec
                End If
                Return 0
            End Function
            ''' <summary>
            ''' Turnover plus total wins, divided by funds in, with the same 0 result when funds in
            ''' is not positive.
            ''' </summary>
            Public Overloads Shared Function GetWinPlayPercent(fh As NMPApp.IFundHolder) As Double
                If fh.AllFundsInDec > 0 Then
                    Return (fh.TurnoverDec + fh.TotalWinsDec) / fh.AllFundsInDec
                End If
                Return 0
            End Function
            Public Overrides Function ToString() As String
                ' Returns an empty string when there is no holder.
                If _fh IsNot Nothing Then
                    Return " funds out dec" & _fh.FundOutDec & " funds in dec " & _fh.AllFundsInDec & " turnover dec " & _fh.TurnoverDec & " totwins dec " & _fh.TotalWinsDec
                End If
                Return ""
            End Function
        End Class
#End Region
        ''' <summary>
        ''' winplay/fundsin &lt; thresh
        ''' funds out/fundsin &gt; thresh
        ''' </summary>
        Public Function GetResults(fh As NMPApp.IFundHolder) As ilgaresults
            ' The results keep a reference to this settings object, not a copy of its thresholds.
            Return New ilgaresults(fh, Me)
        End Function
        Public ReadOnly Property WinPlayPercentageOfFundsIn As Double
            Get
                Return ilgaresults.GetWinPlayPercent(Me)
            End Get
        End Property

        Public ReadOnly Property FundsOutPercentageOfFundsIn As Double
            Get
                Return ilgaresults.GetFundsOutPercent(Me)
            End Get
        End Property
        ''' <summary>
        ''' Display text of the stored thresholds, the ones the alerts apply.
        ''' </summary>
        Public Shared ReadOnly Property Threshold As String
            Get
                ' Each read queries the table through GetSettings, which may insert a row if none
                ' exists.
                Dim sett = DB.GetSettings
                ' The percentage uses the default number format, so 0.3 shows as "0.3". The
                ' funds-in value gets two decimals, so 500 shows as "500.00".
                Return "Funds Out Percentage " & sett.FundsOutPercentageThreshold.ToString & " Funds In $" & sett.FundsInThreshold.ToString("0.00")
            End Get
        End Property
    End Class
End Namespace
