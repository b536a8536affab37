''' <summary>
''' Does the host program's part: opens a form with the connection parameters and prints each
''' message that Class1 hands on.
''' Argomenti: connessione utente password anno [RadForm1]
''' </summary>
Module Esempio
    Sub Main(ByVal args As String())
        AddHandler AlteTor.Class1.MessageEvent, Sub(messaggio) Console.WriteLine(messaggio)
        Dim anno = CInt(args(3))
        If args.Length > 4 AndAlso args(4) = "RadForm1" Then
            Application.Run(New AlteTor.RadForm1(args(0), args(1), args(2), anno))
        Else
            Application.Run(New AlteTor.frmControlliAnalitici(args(0), args(1), args(2), anno))
        End If
    End Sub
End Module
