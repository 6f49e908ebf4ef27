''' <summary>
''' Empty class that declares no members and holds no state.
''' </summary>
Public Class WgHolder3


End Class
