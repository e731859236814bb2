''' <summary>
''' Declares no members, so it holds no state and no behavior.
''' </summary>
Public Class Enemy_Action

End Class
