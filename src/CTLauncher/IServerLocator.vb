Option Strict On

' Locating the server is a separate job from connecting to it. A locator
' hands back a server and what it knows about it together: ServerDetails.
Public Interface IServerLocator

	' Finds a server. Nothing means none was found; the reason is left in problem.
	Function Locate(
		ByRef problem As String) As ServerDetails

End Interface
