Namespace ObjElementi
    ''' <summary>
    ''' A combo box item: the value that the code reads and the text that the combo shows.
    ''' </summary>
    Public Class Elementi2
        Public Valore As String
        Public Descrizione As String

        Public Sub New(ByVal Valore As String, ByVal Descrizione As String)
            Me.Valore = Valore
            Me.Descrizione = Descrizione
        End Sub

        Public Overrides Function ToString() As String
            Return Descrizione
        End Function
    End Class
End Namespace
