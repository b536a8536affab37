''' <summary>
''' Runs an action while a timer on the same thread closes each MsgBox that it opens, keeping the
''' texts that the user would have read.
''' </summary>
Friend Module Messaggi
    Function Raccogli(ByVal azione As Action) As List(Of String)
        Dim testi As New List(Of String)
        Dim chiudi As New Timer With {.Interval = 100}
        AddHandler chiudi.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        Dim testo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        If testo IsNot Nothing Then testi.Add(testo.GetValue(f)) : f.Close()
                                    Next
                                End Sub
        chiudi.Start()
        Try
            azione()
        Finally
            chiudi.Dispose()
        End Try
        Return testi
    End Function
End Module
