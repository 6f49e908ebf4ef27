' Data-access services for alert records. Each typed class wraps a generic SQL service bound to
' one record type and is reached through a shared instance created on first use. Methods build a
' join object from filters, updates and ordering, then hand it to the inherited methods, which run
' it as a select, update or delete. BaseService gives every typed service the connection data from
' PsSettings and calls InitNamespace with "PSDAL" when constructed. Two update methods instead run
' raw SQL that copies the watch group data id from current meter data into alert data rows.
Imports SQLLib
Imports SQLLib.SqlObject
Imports CR.Connections
Imports SQLLib.Serv
Imports NMPApp
Imports PSApp
Imports PSDAL.OBJ
Imports NMPApp.PlaySafe


Namespace Serv




	''' <summary>
	''' Returns PSAlertDataDir rows but builds its filters from the PSAlertData property set, so
	''' column names come from PSAlertData.
	''' </summary>
	Public Class PSAlertDataDirSv
		Inherits BaseService(Of PSAlertDataDir)
		Private Shared _inst As PSAlertDataDirSv
		''' <summary>
		''' Created on first read and reused after that; the private constructor leaves this
		''' property as the only way to get an instance.
		''' </summary>
		Public Shared ReadOnly Property Inst As PSAlertDataDirSv
			Get
				If _inst Is Nothing Then
					_inst = New PSAlertDataDirSv()
				End If
				Return _inst
			End Get
		End Property

		''' <summary>
		''' Column descriptors used to build where, update and order clauses.
		''' </summary>
		Private prop As PSAlertData.lProp
		Private Sub New()
			prop = PSAlertData.Prop
		End Sub


		''' <summary>
		''' Sets LastWatchGroupData_ID to wgdpk on every row whose LastMeterData_ID equals
		''' meterdataid; if no row matches, nothing changes.
		''' </summary>
		Public Sub UpdatePDlastwgdata(meterdataid As Long, wgdpk As Long)
			Dim jn As JoinInfo = GetNewJoin()
			jn.Where(prop.LastMeterData_ID, meterdataid)
			jn.AddUpdate(prop.LastWatchGroupData_ID, wgdpk)
			PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.QueryUpdate)
		End Sub
		''' <summary>
		''' With the default pk of -1, no where clause is added, so every alert data row gets the
		''' WatchGroupData_ID of its matching current meter data row. Rows with no match are left
		''' alone because of the inner join. A pk of 42 limits the update to PSAlertData_ID 42, and
		''' a pk of 0 still filters.
		''' </summary>
		Public Sub UpdateLastWdataId(Optional pk As Long = -1)
			Dim sql$ = "UPDATE PSAlertDatas "
			sql &= " SET  LastWatchGroupData_ID = AACurrentMeterData.WatchGroupData_ID"
			sql &= " From PSAlertDatas INNER Join"
			sql &= " AACurrentMeterData On PSAlertDatas.LastMeterData_ID = AACurrentMeterData.MeterData_ID"
			If pk > -1 Then
				sql &= " where PSAlertDatas.PSAlertData_ID  = " & pk.ToString
			End If
			PerformsqlNonquery(sql)
		End Sub

		''' <summary>
		''' Both ends of the UpdateTime range are inclusive, so equal start and end dates return
		''' only rows stamped at exactly that time.
		''' </summary>
		Public Function GetAlerts(Of t As {PSAlertDataDir, New})(startdate As Date,
								 endDate As Date) As List(Of t)
			Dim ji As JoinInfo(Of t) = GetNewJoin(Of t)
			ji.WhereGreaterorEqual(prop.UpdateTime, startdate)
			ji.WhereLessorEqual(prop.UpdateTime, endDate)
			Return GetListFromQuery(ji.GetMe)
		End Function

	End Class


	''' <summary>
	''' Untyped service; its public constructor means instances can exist besides Inst.
	''' </summary>
	Public Class GeneralService
		Inherits SQLLib.Serv.ServiceBase

		Private Shared _inst As GeneralService

		Public Sub New()
		End Sub

		Public Shared ReadOnly Property Inst As GeneralService
			Get
				If _inst Is Nothing Then
					_inst = New GeneralService
				End If
				Return _inst
			End Get
		End Property

		''' <summary>
		''' Returns the same settings object as BaseService, so typed and untyped services share
		''' connection settings.
		''' </summary>
		Public Overrides Function GetCondata() As IConnectionData

			Return PsSettings.Inst
		End Function

	End Class

	Public Class BaseService(Of T As {SQLLib.SqlObject, New})
		Inherits SQLLib.Serv.SQLService(Of T)


		Public Sub New()
			' Runs each time a derived service is constructed, which for the singletons is their
			' first use.
			TWMHolder.Inst.InitNamespace("PSDAL")
		End Sub
		Public Overrides Function GetCondata() As IConnectionData

			Return PSApp.PsSettings.Inst
		End Function

		Public Sub setReg(reg As PsSettings)
			Me._sh.Init(reg)
		End Sub

	End Class


	Public Class PSAlertDataSv
		Inherits BaseService(Of PSAlertData)

#Region "Singleton"
		Private Shared _inst As PSAlertDataSv
		Public Shared ReadOnly Property Inst() As PSAlertDataSv
			Get
				If _inst Is Nothing Then
					_inst = New PSAlertDataSv
				End If
				Return _inst
			End Get
		End Property
		Private prop As PSAlertData.lProp
		Private Sub New()
			prop = PSAlertData.Prop
		End Sub
#End Region

		''' <summary>
		''' Same statement as PSAlertDataDirSv.UpdateLastWdataId; -1 updates every joined row.
		''' </summary>
		Public Sub UpdateLastWdataId(Optional pk As Long = -1)
			Dim sql$ = "UPDATE PSAlertDatas "
			sql &= " SET  LastWatchGroupData_ID = AACurrentMeterData.WatchGroupData_ID"
			sql &= " From PSAlertDatas INNER Join"
			sql &= " AACurrentMeterData On PSAlertDatas.LastMeterData_ID = AACurrentMeterData.MeterData_ID"
			If pk > -1 Then
				sql &= " where PSAlertDatas.PSAlertData_ID  = " & pk.ToString
			End If
			PerformsqlNonquery(sql)
		End Sub

		''' <summary>
		''' The first argument, amcpk, is matched against LastMeterData_ID, and the second is the
		''' value written.
		''' </summary>
		Public Sub UpdateLastWddataId(amcpk As Long, wgdid As Long)
			Dim jn As JoinInfo = GetNewJoin()
			jn.AddUpdate(prop.LastWatchGroupData_ID, wgdid)
			jn.Where(prop.LastMeterData_ID, amcpk)
			PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.QueryUpdate)
			jn = Nothing
		End Sub
		''' <summary>
		''' Moves the alerts of the old long session to the new long session id (as the meter data move).
		''' </summary>
		Public Sub UpdateLongSessionids(newlongsessionid As Long, oldlongsessionid As Long)
			Dim jn As JoinInfo = GetNewJoin()
			jn.AddUpdate(prop.LongSession_ID, newlongsessionid)
			jn.Where(prop.LongSession_ID, oldlongsessionid)
			PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.QueryUpdate)
			jn = Nothing
		End Sub
		''' <summary>
		''' Deletes every alert data row for the machine; egm must not be Nothing, since its EGM_ID
		''' is read.
		''' </summary>
		Public Sub DeletFromEGM(egm As IEGM)
			Dim jn As JoinInfo = GetNewJoin()
			jn.Where(prop.EGM_ID, egm.EGM_ID)
			PerformActionQuery(jn.GetMe, JoinInfo.queryTypes.QueryDelete)
			jn = Nothing
		End Sub
		''' <summary>
		''' No filter is added, so the whole table is returned.
		''' </summary>
		Public Function SampleFunction() As List(Of PSAlertData)
			Dim ji As JoinInfo = GetNewJoin()
			Return GetListFromQuery(ji.GetMe)
		End Function
		''' <summary>
		''' Both ends of the UpdateTime range are inclusive.
		''' </summary>
		Public Function GetAlerts(Of t As {PSAlertData, New})(startdate As Date,
								 endDate As Date, Optional stype As ReportTypes = ReportTypes.none) As List(Of t)

			Dim ji As JoinInfo(Of t) = GetNewJoin(Of t)
			ji.WhereGreaterorEqual(prop.UpdateTime, startdate)
			ji.WhereLessorEqual(prop.UpdateTime, endDate)
			Return GetListFromQuery(ji.GetMe)
		End Function
	End Class

	Public Class PSAlertSv
		Inherits BaseService(Of PSAlert)

#Region "Singleton"
		Private Shared _inst As PSAlertSv
		Public Shared ReadOnly Property Inst() As PSAlertSv
			Get
				If _inst Is Nothing Then
					_inst = New PSAlertSv
				End If
				Return _inst
			End Get
		End Property
		Private prop As PSAlert.lProp
		Private Sub New()
			prop = PSAlert.Prop
		End Sub
#End Region

		Public Function SampleFunction() As List(Of PSAlert)
			Dim ji As JoinInfo = GetNewJoin()
			Return GetListFromQuery(ji.GetMe)
		End Function

		Public Function GetAllbyOneType(Of t As {PSAlert, New})(atype As AlertTypes) As List(Of t)
			Dim ji As JoinInfo(Of t) = GetNewJoin(Of t)
			ji.Where(prop.AlertType, atype)
			Return GetListFromQuery(Of t)(ji.GetMe)
		End Function
		Public Function GetAllbyTypes(Of t As {PSAlert, New})(lst As List(Of AlertTypes)) As List(Of t)
			Dim ji As JoinInfo(Of t) = GetNewJoin(Of t)
			ji.WhereIn(prop.AlertType, lst)
			Return GetListFromQuery(Of t)(ji.GetMe)
		End Function

		''' <summary>
		''' No ordering is set, so if several definitions share the type, this query does not decide
		''' which one is returned.
		''' </summary>
		Public Function GetOneByType(Of t As {PSAlert, New})(atype As AlertTypes) As t
			Dim ji As JoinInfo(Of t) = GetNewJoin(Of t)
			ji.Where(prop.AlertType, atype)
			Return GetOne(ji.GetMe)
		End Function
		''' <summary>The alert definitions that apply to play without a card (uncarded, or both).</summary>
		Public Function GetallNonCardedAlerts(Of t As {PSAlert, New})() As List(Of t)
			Dim ji As JoinInfo(Of t) = GetNewJoin(Of t)
			' The enum members are cast to Integer for the comparison; carded-only definitions are
			' left out.
			ji.WhereIn(prop.CardedUncarded, New List(Of Integer) From {CInt(IsCardedPlay.UnCarded), CInt(IsCardedPlay.CardedandUnCarded)})
			Return GetListFromQuery(ji.GetMe)
		End Function
		Public Function GetNonFundsoutAlerts(Of t As {PSAlert, New})() As List(Of t)
			Dim ji As JoinInfo(Of t) = GetNewJoin(Of t)
			' Returns every definition except those of type FundsOut.
			ji.WhereNotEqual(prop.AlertType, AlertTypes.FundsOut)
			Return GetListFromQuery(ji.GetMe)
		End Function

		''' <summary>
		''' With no list, all alerts are returned; with a list, only those primary keys are
		''' returned. Either way they are sorted by AlertName.
		''' </summary>
		Public Function ZGetByName(Optional lstPk As List(Of Integer) = Nothing) As List(Of PSAlert)
			Dim ji As JoinInfo = GetNewJoin()
			If lstPk IsNot Nothing Then
				ji.WhereIn(prop.PrimaryKey, lstPk)
			End If

			ji.OrderAscending(prop.AlertName)
			Return GetListFromQuery(ji.GetMe)
		End Function
		''' <summary>
		''' Returns the definitions of the three jackpot types.
		''' </summary>
		Public Function ZGetmulti() As List(Of PSAlert)
			Dim lst As New List(Of AlertTypes)

			lst.Add(AlertTypes.BigJackPot)
			lst.Add(AlertTypes.SmallJackpot)
			lst.Add(AlertTypes.ProgessiveJackpot)
			Dim ji As JoinInfo = GetNewJoin()

			ji.WhereIn(prop.AlertType, lst)
			Return GetListFromQuery(ji.GetMe)

		End Function

	End Class

End Namespace
