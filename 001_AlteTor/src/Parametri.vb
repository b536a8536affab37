''' <summary>
''' What the host program hands to the forms: connection string, user, password and fiscal year.
''' </summary>
Public Module Parametri
    Public Connessione As String = ""
    Public Ute As String = ""
    Public Pas As String = ""
    Public AnnoEsercizio As Integer
End Module
