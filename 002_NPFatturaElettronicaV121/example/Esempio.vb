''' <summary>
''' Does the host program's part: creates Avvio, sets the connection, calls the generation methods
''' and prints what they return. The host's user answers the message boxes that Avvio shows; here a
''' timer prints and closes them.
''' Argomenti: connessione idFatt sede percorso progressivo [utente password]
''' </summary>
Module Esempio
    Sub Main(ByVal args As String())
        Dim fattura As New NPFatturaElettronicaV121.Avvio
        If args.Length >= 7 Then
            fattura.impostaConnessioneUP(args(0), args(5), args(6), CInt(args(1)), args(2), args(3), args(4))
        Else
            fattura.impostaConnessione(args(0), CInt(args(1)), args(2), args(3), args(4))
        End If

        Dim chiudi As New Timer With {.Interval = 200}
        AddHandler chiudi.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        Dim testo = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                        If testo IsNot Nothing Then Console.WriteLine("MsgBox: " & testo.GetValue(f)) : f.Close()
                                    Next
                                End Sub
        chiudi.Start()

        Console.WriteLine("GetStringaXML:")
        Console.WriteLine(fattura.GetStringaXML())
        Console.WriteLine("WriteXML: " & fattura.WriteXML())
        Dim percorsofile As String = "", stringaXML As String = ""
        fattura.GetStringaEScriviXLM(percorsofile, stringaXML)
        Console.WriteLine("GetStringaEScriviXLM: " & percorsofile)
        Console.WriteLine(stringaXML)
    End Sub
End Module
