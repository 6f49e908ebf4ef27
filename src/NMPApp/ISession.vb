Imports NMPApp.PlaySafe

''' <summary>
''' A session is only a session, with propties not dependent on 
''' Forms based stuff.
''' The base watchgroupdata is 
''' Session besides being just a session, links together the other
''' sessions.
''' So it is different to the amlmiscalertrow.
''' </summary>
''' <remarks></remarks>
Public Interface ISession
    ''' <summary>
    ''' Session prior to this one this one. Not necessarily the last session, but the next session after the 
    ''' previous on in order of time
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property PrevSession_ID As Long
    ''' <summary>
    ''' Session after this session
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property NextSession_ID As Long

    Property AlertData_ID As Long

    ''' <summary>
    ''' These hold boundary times of the sessions named by PrevSession_ID and NextSession_ID;
    ''' update them together with those IDs.
    ''' </summary>
    Property LastPrevUpdate As DateTime
    Property FirstNextUpdate As DateTime

    Property LastUpdate As DateTime
    Property FirstUpdate As DateTime


    Property EGM_ID As Integer

    Property Session_ID As Long

    ''' <summary>
    ''' PK is read-only and separate from Session_ID.
    ''' </summary>
    ReadOnly Property PK As Long
End Interface
