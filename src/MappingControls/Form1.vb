''' <summary>
''' An empty Windows Forms form class that declares no members here.
''' </summary>
Public Class Form1

End Class
