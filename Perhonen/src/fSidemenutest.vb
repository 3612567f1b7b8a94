''' <summary>
''' Empty class body that adds no members or behavior here.
''' </summary>
Public Class fSidemenutest

End Class
