''' <summary>
''' The way back to the host program: the forms call OnMessageEvent, and the host, subscribed to
''' MessageEvent, receives the message (for example PNOTA_1542_01 to open that journal entry).
''' </summary>
Public Class Class1
    Public Shared Event MessageEvent(ByVal Messaggio As String)

    Public Shared Sub OnMessageEvent(ByVal Messaggio As String)
        RaiseEvent MessageEvent(Messaggio)
    End Sub
End Class
