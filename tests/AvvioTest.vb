Imports System.IO

Public Class AvvioTest
    <Fact>
    Sub GetStringaXML_restituisce_la_fattura_con_i_caratteri_oltre_126_come_riferimenti()
        Dim f As New FatturaDiProva
        f.Testa("ragsoc") = "Città è"
        Dim testo As String = Nothing
        Dim a = f.Avvio()
        Dim messaggi = Raccogli(Sub() testo = a.GetStringaXML())
        Assert.Empty(messaggi)
        Assert.Contains("<Denominazione>Citt&#224; &#232;</Denominazione>", testo)
        Dim x = XElement.Parse(testo)
        Assert.Equal("{http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2}FatturaElettronica", x.Name.ToString)
        Assert.Equal("00001", x...<ProgressivoInvio>.Value)
        Assert.Equal("122.00", x...<ImportoTotaleDocumento>.Value)
    End Sub
End Class
