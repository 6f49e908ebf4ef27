' Groups AMC records into runs that share a LongSession_ID, following the dictionary's enumeration
' order. Each record also gets its parent EGM from the hashtable when its EGM_ID is found there.
' Records in one run point to the same SortObject. Their SessionCount, Minutesatmachines and
' TotalCashIn properties report totals for the whole run. Call buidsortobj before reading these
' properties.
Namespace AlertTest
Public Class AmcPres
    Inherits CyroRo.ServiceFuncs.PMMachineInfoHandler.EGMHolder.ADLHolder.AMC
    Public so As SortObject
    Public Shared Sub buidsortobj(lst As Dictionary(Of Object, AmcPres), egmht As Hashtable)
        Dim _so As SortObject = Nothing
        For Each amc As AmcPres In lst.Values
            If egmht.ContainsKey(amc.EGM_ID) Then
                amc.EGM_Parent = DirectCast(egmht(amc.EGM_ID), DAL.OBJ.EGM)
            End If
            If _so Is Nothing Then
                amc.so = New SortObject(amc)
            Else
                ' Only adjacent records are merged, so LongSession_IDs 5,5,7,5 give the runs
                ' {5,5}, {7} and {5}.
                If _so.shouldadd(amc) Then
                    _so.Add(amc)
                    amc.so = _so
                Else
                    amc.so = New SortObject(amc)
                End If
            End If
            _so = amc.so
        Next
    End Sub
    Public ReadOnly Property SessionCount As Integer
        Get
            Return so.SessionCount
        End Get
    End Property
    Public ReadOnly Property Minutesatmachines As Integer
        Get
            Return so.Minutesatmachines
        End Get
    End Property
    Public ReadOnly Property TotalCashIn As Integer
        Get
            Return so.TotalCashIn
        End Get
    End Property
End Class
Public Class SortObject
    Private _lst As List(Of AmcPres)
    Public Sub New(amc As AmcPres)
        _lst = New List(Of AmcPres)
        _lst.Add(amc)
    End Sub
    Public Function shouldadd(AMC As AmcPres) As Boolean
        ' A run is matched only against its first member's LongSession_ID.
        If AMC.LongSession_ID = _lst(0).LongSession_ID Then
            Return True
        Else
            Return False
        End If
    End Function
    Public Sub Add(amc As AmcPres)
        _lst.Add(amc)
    End Sub
    Public ReadOnly Property SessionCount As Integer
        Get
            Dim cnt As Integer
            Dim pam As New AmcPres
            For Each amc In _lst
                ' Counts changes between consecutive members, starting from a new AmcPres. For
                ' example, Session_IDs 3,3,4,3 give 3 unless the new instance's Session_ID is 3.
                If amc.Session_ID <> pam.Session_ID Then
                    cnt += 1
                End If
                pam = amc
            Next
            Return cnt
        End Get
    End Property
    Public ReadOnly Property TotalCashIn As Integer
        Get
            Dim t As New AmcPres
            Dim _tcash As Long
            For Each amc In _lst
                ' The total is built as a Long, so CInt throws OverflowException when it falls
                ' outside Integer range.
                _tcash += amc.Debit_Non_Electronic + amc.ElectronicFundsIn - amc.TicketedFundsIn
            Next
            Return CInt(_tcash)
        End Get
    End Property
    Public ReadOnly Property Minutesatmachines As Integer
        Get
            Dim mintime As Date = Date.MaxValue
            Dim maxtime As Date = Date.MinValue
            Dim am As New AmcPres
            For Each amc In _lst
                If mintime > amc.UpdateTime Then
                    mintime = amc.UpdateTime
                End If
                If maxtime < amc.UpdateTime Then
                    maxtime = amc.UpdateTime
                End If
            Next
            ' This is the span from earliest to latest UpdateTime. CInt rounds halves to even, so
            ' 45.5 minutes gives 46.
            Return CInt((maxtime - mintime).TotalMinutes)
        End Get
    End Property
    Public ReadOnly Property SessionidList As List(Of Long)
        Get
            Dim lst As New List(Of Long)
            For Each amc In _lst
                ' Keeps each distinct Session_ID once, in first-seen order.
                If lst.Contains(amc.Session_ID) = False Then
                    lst.Add(amc.Session_ID)
                End If
            Next
            Return lst
        End Get
    End Property
End Class
End Namespace
