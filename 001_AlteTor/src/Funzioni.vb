Public Module Funzioni
    ''' <summary>
    ''' Selects the combo item whose Valore equals the value; with no such item the selection stays.
    ''' </summary>
    Public Sub PosizionaComboBox(ByVal CB As ComboBox, ByVal Valore As String)
        For i As Integer = 0 To CB.Items.Count - 1
            If CType(CB.Items(i), ObjElementi.Elementi2).Valore = Valore Then
                CB.SelectedIndex = i
                Exit Sub
            End If
        Next
    End Sub
End Module
