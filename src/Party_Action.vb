''' <summary>
''' Its only method, party_action, has an empty body and does nothing.
''' </summary>
Public Class Party_Action
    Public Sub party_action()
    End Sub
End Class
