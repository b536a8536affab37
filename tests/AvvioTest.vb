Imports System.IO
Imports System.Text

''' <summary>Part 2: what Avvio does for its host, then the rules that the invoice XML rests on.</summary>
Public Class AvvioTest
    ''' <summary>
    ''' Returns the text of the first descendant with that bare name, or Nothing when there is none,
    ''' so a test can assert that an element is left out by expecting Nothing. A plain string
    ''' converts to a name with no namespace, so only unqualified elements are found. Children are
    ''' looked up this way, while only the root carries the namespace that the escaping test checks.
    ''' </summary>
    Private Shared Function Valore(ByVal x As XElement, ByVal nome As String) As String
        Dim e = x.Descendants(nome).FirstOrDefault()
        Return If(e Is Nothing, Nothing, e.Value)
    End Function

    ''' <summary>
    ''' The overload that takes a user and password returns True once it connects. ProgressivoInvio
    ''' takes the progressive argument "00007" as given, while Numero "7" comes from the fixture's
    ''' nrdoc.
    ''' </summary>
    <Fact>
    Sub impostaConnessioneUP_apre_la_connessione_e_usa_fattura_sede_e_progressivo()
        Dim f As New FatturaDiProva
        Dim a As New NPFatturaElettronicaV121.Avvio
        Assert.True(a.impostaConnessioneUP(f.Database(), "utente", "segreta", 1, "PRINC", f.Cartella, "00007"))
        Dim testo As String = Nothing
        ' The messages shown during generation are not checked here; only the resulting XML is.
        Raccogli(Sub() testo = a.GetStringaXML())
        Dim x = XElement.Parse(testo)
        Assert.Equal("00007", Valore(x, "ProgressivoInvio"))
        Assert.Equal("7", Valore(x, "Numero"))
    End Sub

    ''' <summary>
    ''' Each character above 126 becomes one decimal reference to its whole code point: à is 224, è
    ''' is 232, € is 8364, and the emoji is a single 128512 rather than two surrogate halves.
    ''' </summary>
    <Fact>
    Sub GetStringaXML_restituisce_la_fattura_con_i_caratteri_oltre_126_come_riferimenti()
        Dim f As New FatturaDiProva
        f.Testa("ragsoc") = "Città è € 😀"
        Dim testo As String = Nothing
        Dim a = f.Avvio()
        ' An empty list means generation showed no message.
        Assert.Empty(Raccogli(Sub() testo = a.GetStringaXML()))
        Assert.Contains("<Denominazione>Citt&#224; &#232; &#8364; &#128512;</Denominazione>", testo)
        Dim x = XElement.Parse(testo)
        Assert.Equal("{http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2}FatturaElettronica", x.Name.ToString)
        ' FPA12 follows from the fixture's ChkPubblicaAmministrazione being True, and the total
        ' 122.0 is printed with two decimals and a dot.
        Assert.Equal("FPA12", x.@versione)
        Assert.Equal("122.00", Valore(x, "ImportoTotaleDocumento"))
        ' With no third-party fiscal data in AziendaAltriDati the issuer is CC; the intermediary
        ' test shows the TZ case.
        Assert.Equal("CC", Valore(x, "SoggettoEmittente"))
        ' Only the writing methods create a file, and its name joins country, VAT code and
        ' progressive: here IT, 01234567890 and 00001.
        Assert.False(File.Exists(f.Cartella & "IT01234567890_00001.xml"))
    End Sub

    <Fact>
    Sub WriteXML_scrive_il_file_utf8_senza_bom_col_nome_da_paese_codice_e_progressivo()
        Dim f As New FatturaDiProva
        f.Testa("ragsoc") = "Città"
        Dim a = f.Avvio()
        Raccogli(Sub() a.WriteXML())
        Dim byteFile = File.ReadAllBytes(f.Cartella & "IT01234567890_00001.xml")
        ' A first byte of "<" rules out a UTF-8 byte order mark, which would begin with 0xEF.
        Assert.Equal(AscW("<"), CInt(byteFile(0)))
        ' The strict decoder throws on invalid bytes, and the file holds "Città" literally, unlike
        ' the returned string, which uses references.
        Dim testo = New UTF8Encoding(False, True).GetString(byteFile)
        Assert.Contains("<Denominazione>Città</Denominazione>", testo)
    End Sub

    <Fact>
    Sub GetStringaEScriviXLM_scrive_il_file_e_restituisce_il_testo()
        Dim f As New FatturaDiProva
        f.Testa("ragsoc") = "Città"
        Dim a = f.Avvio()
        Dim percorso As String = Nothing, testo As String = Nothing
        ' Both outputs come back through ByRef arguments. The returned text uses character
        ' references while the written file keeps the literal character, so the two are encoded
        ' separately.
        Raccogli(Sub() a.GetStringaEScriviXLM(percorso, testo))
        Assert.Contains("<Denominazione>Citt&#224;</Denominazione>", testo)
        Assert.Contains("<Denominazione>Città</Denominazione>", File.ReadAllText(f.Cartella & "IT01234567890_00001.xml"))
    End Sub

    ''' <summary>
    ''' Each case spoils one input and expects exactly one message and Nothing from Xml. A different
    ''' codicesede, or a body whose only row is a CP cassa row, gives the body message. An empty
    ''' payment or summary list gives the Pnota message, and a one-letter currency ends in an error.
    ''' </summary>
    <Theory>
    <InlineData("sede", "Corpo Fattura o dati riepilogo iva assenti.")>
    <InlineData("corpo", "Corpo Fattura o dati riepilogo iva assenti.")>
    <InlineData("pagamenti", "Attenzione, mancano i dati di pagamento o di riepilogo iva della Pnota. Controllare la generazione dello scadenziario e la Pnota.")>
    <InlineData("riepilogo", "Attenzione, mancano i dati di pagamento o di riepilogo iva della Pnota. Controllare la generazione dello scadenziario e la Pnota.")>
    <InlineData("valuta", "Errore: ")>
    Sub Dati_mancanti_o_errati_danno_il_messaggio_e_nessun_testo(ByVal caso As String, ByVal atteso As String)
        Dim f As New FatturaDiProva
        Select Case caso
            ' Avvio asks for sede PRINC, so the header row no longer matches it.
            Case "sede" : f.Testa("codicesede") = "ALTRA"
            ' A CP row is turned into cassa data rather than a line, as the cassa test shows, so
            ' no line remains.
            Case "corpo" : f.Corpo(0)("codArt") = "CP"
            Case "pagamenti" : f.Pagamenti.Clear()
            Case "riepilogo" : f.Riepilogo.Clear()
            Case "valuta" : f.Testa("valuta") = "E"
        End Select
        Dim messaggi As List(Of String) = Nothing
        Assert.Null(f.Xml(messaggi))
        ' StartsWith leaves the rest of the text free, and Assert.Single also hands back the one
        ' message.
        Assert.StartsWith(atteso, Assert.Single(messaggi))
        ' The error message ends with the last line label passed: 556 comes just before Divisa.
        If caso = "valuta" Then Assert.EndsWith(" 556", messaggi(0))
    End Sub

    ''' <summary>
    ''' When the flag is null the IPA length decides: six characters, as in UFABCD, give FPA12, and
    ''' seven, as in ABCDEFG, give FPR12. A True or False flag overrides the length either way.
    ''' </summary>
    <Theory>
    <InlineData(Nothing, "UFABCD", "FPA12")>
    <InlineData(Nothing, "ABCDEFG", "FPR12")>
    <InlineData(True, "ABCDEFG", "FPA12")>
    <InlineData(False, "UFABCD", "FPR12")>
    Sub Formato_da_flag_pubblica_amministrazione_o_lunghezza_IPA(ByVal flag As Object, ByVal ipa As String, ByVal atteso As String)
        Dim f As New FatturaDiProva
        ' Inserisci stores Nothing as DBNull, so the column becomes SQL NULL.
        f.Testa("ChkPubblicaAmministrazione") = flag
        f.Testa("IPA") = ipa
        Dim x = f.Xml()
        Assert.Equal(atteso, Valore(x, "FormatoTrasmissione"))
        ' The same format is repeated in the root's versione attribute, and CodiceDestinatario is
        ' the IPA code in every case.
        Assert.Equal(atteso, x.@versione)
        Assert.Equal(ipa, Valore(x, "CodiceDestinatario"))
    End Sub

    ''' <summary>
    ''' The PEC address is written, trimmed, only when CodiceDestinatario is the generic 0000000. A
    ''' blank address or any other code leaves PECDestinatario out.
    ''' </summary>
    <Theory>
    <InlineData("0000000", " pec@cliente.it ", "pec@cliente.it")>
    <InlineData("0000000", "   ", Nothing)>
    <InlineData("ABCDEFG", "pec@cliente.it", Nothing)>
    Sub PEC_solo_col_codice_destinatario_generico(ByVal ipa As String, ByVal pec As String, ByVal atteso As String)
        Dim f As New FatturaDiProva
        f.Testa("IPA") = ipa
        f.Testa("EmailCertificata") = pec
        Assert.Equal(atteso, Valore(f.Xml(), "PECDestinatario"))
    End Sub

    <Fact>
    Sub Telefono_ed_email_validi_vanno_ciascuno_nel_suo_elemento()
        Dim f As New FatturaDiProva
        ' A ten-digit telephone number and a full address are both accepted, and each gets its own
        ' element.
        f.Testa("AzTel") = "0212345678"
        f.Testa("AzEmail") = "info@fornitore.it"
        Dim contatti = f.Xml().Descendants("ContattiTrasmittente").Single()
        Assert.Equal("0212345678", contatti.<Telefono>.Value)
        Assert.Equal("info@fornitore.it", contatti.<Email>.Value)
    End Sub

    ''' <summary>
    ''' A four-digit telephone number and a six-character address are both rejected, and with
    ''' neither left the whole ContattiTrasmittente block is omitted.
    ''' </summary>
    <Fact>
    Sub Contatti_fuori_misura_non_sono_scritti()
        Dim f As New FatturaDiProva
        f.Testa("AzTel") = "1234"
        f.Testa("AzEmail") = "a@b.it"
        Assert.Empty(f.Xml().Descendants("ContattiTrasmittente"))
    End Sub

    ''' <summary>
    ''' A VAT number of 12 or more characters is split after two characters: FR12345678901 gives FR
    ''' and 12345678901, and IT01234567890 gives IT and 01234567890. With AZPICF True the
    ''' transmitter's IdCodice is the fiscal code as stored, in lower case, while both CodiceFiscale
    ''' elements are upper-cased.
    ''' </summary>
    <Fact>
    Sub Partite_iva_di_12_o_piu_caratteri_portano_il_paese_e_il_codice_fiscale_prevale_se_scelto()
        Dim f As New FatturaDiProva
        f.Testa("AZPI") = "IT01234567890"
        f.Testa("AZPICF") = True
        f.Testa("AZCF") = "rssmra80a01f205x"
        f.Testa("PartitaIva") = "FR12345678901"
        f.Testa("codicefiscale") = "cf123"
        Dim x = f.Xml()
        Assert.Equal("rssmra80a01f205x", x...<IdTrasmittente>.<IdCodice>.Value)
        Assert.Equal({"FR", "12345678901"}, x...<CessionarioCommittente>...<IdFiscaleIVA>.Elements.Select(Function(e) e.Value))
        Assert.Equal({"IT", "01234567890"}, x...<CedentePrestatore>...<IdFiscaleIVA>.Elements.Select(Function(e) e.Value))
        Assert.Equal("RSSMRA80A01F205X", x...<CedentePrestatore>...<CodiceFiscale>.Value)
        Assert.Equal("CF123", x...<CessionarioCommittente>...<CodiceFiscale>.Value)
    End Sub

    ''' <summary>
    ''' The 11-character VAT number takes its country from AZStato. A four-character fiscal code is
    ''' left out, and a null customer VAT number drops the customer's IdFiscaleIVA.
    ''' </summary>
    <Fact>
    Sub Partite_iva_brevi_prendono_il_paese_dallo_stato_e_i_dati_vuoti_mancano()
        Dim f As New FatturaDiProva
        f.Testa("AZPI") = "01234567890"
        f.Testa("AZCF") = "1234"
        f.Testa("PartitaIva") = Nothing
        Dim x = f.Xml()
        Assert.Equal({"IT", "01234567890"}, x...<CedentePrestatore>...<IdFiscaleIVA>.Elements.Select(Function(e) e.Value))
        Assert.Empty(x...<CedentePrestatore>...<CodiceFiscale>)
        Assert.Empty(x...<CessionarioCommittente>...<IdFiscaleIVA>)
    End Sub

    <Fact>
    Sub Terzo_intermediario_presente_da_SoggettoEmittente_TZ()
        Dim f As New FatturaDiProva
        ' Replacing Azienda drops its default keys, so isFelEmettiAncheRigheNote is given again.
        ' State ID 1 resolves to DE through the AgenziaEntrateStatiEsteri row that Database
        ' inserts, and the code is trimmed.
        f.Azienda = FatturaDiProva.Valori("TZ_IdFiscaleIva_IDStatoEstero", 1, "TZ_IdFiscaleIva_IdCodice", " 123456789 ",
                                          "TZ_Anagrafica_Denominazione", "Intermediario GmbH", "isFelEmettiAncheRigheNote", False)
        Dim x = f.Xml()
        Dim terzo = x...<TerzoIntermediarioOSoggettoEmittente>.Single()
        Assert.Equal({"DE", "123456789"}, terzo...<IdFiscaleIVA>.Elements.Select(Function(e) e.Value))
        Assert.Equal("Intermediario GmbH", terzo...<Denominazione>.Value)
        ' Third-party data switch the issuer from CC to TZ.
        Assert.Equal("TZ", Valore(x, "SoggettoEmittente"))
    End Sub

    ''' <summary>
    ''' Withholding is written only when ragestione is True; a natural person gets RT01, and anyone
    ''' else gets RT02.
    ''' </summary>
    <Theory>
    <InlineData(True, True, "RT01")>
    <InlineData(True, False, "RT02")>
    <InlineData(False, False, Nothing)>
    Sub Ritenuta_solo_se_gestita(ByVal gestita As Boolean, ByVal personaFisica As Boolean, ByVal atteso As String)
        Dim f As New FatturaDiProva
        f.Testa("ragestione") = gestita
        f.Testa("chkPersonaFisica") = personaFisica
        f.Testa("raimporto") = 20.0
        f.Testa("raperc") = 20.0
        Dim x = f.Xml()
        Assert.Equal(atteso, Valore(x, "TipoRitenuta"))
        If gestita Then
            ' Type, amount and rate come in that order, with the numbers at four decimals,
            ' followed by causale A, although the fixture sets none.
            Assert.Equal({atteso, "20.0000", "20.0000", "A"}, x...<DatiRitenuta>.Elements.Select(Function(e) e.Value))
        End If
    End Sub

    ''' <summary>
    ''' Cassa data come from the CP row: type TC22, rate 4, and the row's 40 as the contribution.
    ''' The taxable base is 100, which equals Totimponibile 140 less that 40. The VAT rate is 0, and
    ''' natura N3 comes from chkNonImponibile.
    ''' </summary>
    <Fact>
    Sub Cassa_previdenziale_dalla_riga_CP_che_non_diventa_linea()
        Dim f As New FatturaDiProva
        Dim cp = FatturaDiProva.RigaProdotto()
        cp("rigo") = 2 : cp("codArt") = "CP" : cp("imponibile") = 40.0 : cp("perciva") = 0.0 : cp("chkNonImponibile") = True
        f.Corpo.Add(cp)
        f.Testa("Totimponibile") = 140.0
        f.Testa("cmbtipocassa") = "TC22"
        f.Testa("percCP") = 4.0
        Dim x = f.Xml()
        Assert.Equal({"TC22", "4.0000", "40.0000", "100.0000", "0.0000", "N3"}, x...<DatiCassaPrevidenziale>.Elements.Select(Function(e) e.Value))
        ' The CP row produces no DettaglioLinee of its own, which leaves the single product line.
        Assert.Single(x...<DettaglioLinee>)
    End Sub

    ''' <summary>
    ''' The default invoice has no purchase order block, and a CIG alone gives a block holding only
    ''' CodiceCIG.
    ''' </summary>
    <Fact>
    Sub Ordine_di_acquisto_solo_con_numero_CUP_o_CIG()
        Dim f As New FatturaDiProva
        Assert.Empty(f.Xml()...<DatiOrdineAcquisto>)
        f = New FatturaDiProva
        f.Testa("CIG") = "Z1234567"
        Assert.Equal("<DatiOrdineAcquisto><CodiceCIG>Z1234567</CodiceCIG></DatiOrdineAcquisto>", f.Xml()...<DatiOrdineAcquisto>.Single().ToString(SaveOptions.DisableFormatting))
    End Sub

    ''' <summary>
    ''' With unit price 10, quantity 5 and Sconto1 10, the discount is per unit. 1.00 is 10 per cent
    ''' of 10, and also (5×10 − 45) / 5. The line total stays at the stored imponibile of 45.
    ''' </summary>
    <Fact>
    Sub Sconto_di_riga_per_unita_e_unita_di_misura_vuota_omessa()
        Dim f As New FatturaDiProva
        Dim r = f.Corpo(0)
        r("Valunitario") = 10.0 : r("Qta") = 5.0 : r("imponibile") = 45.0 : r("Sconto1") = 10.0 : r("UM") = "  "
        Dim linea = f.Xml()...<DettaglioLinee>.Single()
        Assert.Equal("SC", linea...<Tipo>.Value)
        Assert.Equal("1.00", linea...<Importo>.Value)
        ' A UM made only of blanks leaves UnitaMisura out.
        Assert.Empty(linea.<UnitaMisura>)
        ' Leaf values appear in document order: quantity has four decimals, unit price and total
        ' have six, and the discount amount and VAT rate have two.
        Assert.Equal({"1", "AswArtFor", "ART1", "Articolo", "5.0000", "10.000000", "SC", "1.00", "45.000000", "22.00"}, linea.Descendants.Where(Function(e) Not e.HasElements).Select(Function(e) e.Value))
    End Sub

    ''' <summary>
    ''' The six flags are tested in order from N1 to N6 and the first True wins, so chkReverse,
    ''' which every case also sets, shows only when it is the flag under test. The summary's
    ''' descrizione becomes RiferimentoNormativo.
    ''' </summary>
    <Theory>
    <InlineData("chkEscluseExArt15", "N1")>
    <InlineData("chkNonSoggette", "N2")>
    <InlineData("chkNonImponibile", "N3")>
    <InlineData("chkesente", "N4")>
    <InlineData("chkregimedelmargine", "N5")>
    <InlineData("chkReverse", "N6")>
    Sub Natura_a_iva_zero_dal_primo_flag_in_linea_e_riepilogo(ByVal flag As String, ByVal atteso As String)
        Dim f As New FatturaDiProva
        f.Corpo(0)("perciva") = 0.0
        ' Keys are case-insensitive, so this overwrites the False already in the row.
        f.Corpo(0)(flag) = True
        f.Corpo(0)("chkReverse") = True
        f.Riepilogo(0)("percIva") = 0.0
        f.Riepilogo(0)(flag) = True
        f.Riepilogo(0)("chkReverse") = True
        f.Riepilogo(0)("descrizione") = "Art. 10"
        Dim x = f.Xml()
        Assert.Equal(atteso, x...<DettaglioLinee>.<Natura>.Value)
        Assert.Equal(atteso, x...<DatiRiepilogo>.<Natura>.Value)
        Assert.Equal("Art. 10", x...<DatiRiepilogo>.<RiferimentoNormativo>.Value)
    End Sub

    <Theory>
    <InlineData(False, "1,2", 1)>
    <InlineData(True, "1,2,3", 2)>
    Sub Righe_nota_solo_se_richieste_con_natura_N2_e_riepilogo_N2_aggiunto(ByVal emettiNote As Boolean, ByVal numeri As String, ByVal riepiloghi As Integer)
        Dim f As New FatturaDiProva
        f.Azienda("isFelEmettiAncheRigheNote") = emettiNote
        Dim nota = FatturaDiProva.RigaProdotto()
        nota("rigo") = 2 : nota("TipoRiga") = " nota " : nota("descrArt") = ""
        Dim ultima = FatturaDiProva.RigaProdotto()
        ultima("rigo") = 3
        f.Corpo.Add(nota)
        f.Corpo.Add(ultima)
        Dim x = f.Xml()
        Assert.Equal(numeri, String.Join(",", x...<NumeroLinea>.Select(Function(e) e.Value)))
        Assert.Equal(riepiloghi, x...<DatiRiepilogo>.Count)
        If emettiNote Then
            Dim righeNota = x...<DettaglioLinee>(1)
            ' The empty description becomes "-", the amounts and rate are zero with two decimals,
            ' and natura is N2.
            Assert.Equal({"2", "-", "0.00", "0.00", "0.00", "N2"}, righeNota.Elements.Select(Function(e) e.Value))
            ' The added summary has rate 0.00, natura N2, and a zero taxable amount and tax.
            Assert.Equal({"0.00", "N2", "0.00", "0.00"}, x...<DatiRiepilogo>(1).Elements.Select(Function(e) e.Value))
        End If
    End Sub

    ''' <summary>
    ''' An existing zero-rate N2 summary covers the note, so no second summary is added, and
    ''' chkivaSplitment sets EsigibilitaIVA to S.
    ''' </summary>
    <Fact>
    Sub Riepilogo_N2_gia_presente_non_aggiunge_la_riga_per_le_note()
        Dim f As New FatturaDiProva
        f.Azienda("isFelEmettiAncheRigheNote") = True
        f.Corpo(0)("TipoRiga") = "NOTA"
        f.Riepilogo(0)("percIva") = 0.0
        f.Riepilogo(0)("chkNonSoggette") = True
        f.Riepilogo(0)("chkivaSplitment") = True
        Dim riepilogo = f.Xml()...<DatiRiepilogo>.Single()
        Assert.Equal("N2", riepilogo.<Natura>.Value)
        Assert.Equal("S", riepilogo.<EsigibilitaIVA>.Value)
    End Sub

    ''' <summary>
    ''' RiferimentoNumero "12" gets two decimals, while "3,5" has its comma turned into a dot and
    ''' keeps one decimal. The date is written as year-month-day.
    ''' </summary>
    <Theory>
    <InlineData("12", "12.00")>
    <InlineData("3,5", "3.5")>
    Sub Altri_dati_gestionali_con_TipoDato(ByVal numero As String, ByVal atteso As String)
        Dim f As New FatturaDiProva
        f.Corpo(0)("TipoDato") = "DDT"
        f.Corpo(0)("RiferimentoTesto") = "consegna"
        f.Corpo(0)("RiferimentoNumero") = numero
        f.Corpo(0)("RiferimentoData") = New Date(2026, 2, 1)
        Assert.Equal({"DDT", "consegna", atteso, "2026-02-01"}, f.Xml()...<AltriDatiGestionali>.Elements.Select(Function(e) e.Value))
    End Sub

    ''' <summary>
    ''' AzioneScad Genera with one rate gives TP02, and with three rates TP01. Acconto gives TP03,
    ''' and Manuale gives no CondizioniPagamento, though DatiPagamento is still written.
    ''' </summary>
    <Theory>
    <InlineData("Genera", 1, "TP02")>
    <InlineData("Genera", 3, "TP01")>
    <InlineData("Acconto", 1, "TP03")>
    <InlineData("Manuale", 1, Nothing)>
    Sub Condizioni_di_pagamento(ByVal azione As String, ByVal rate As Integer, ByVal atteso As String)
        Dim f As New FatturaDiProva
        f.Testa("AzioneScad") = azione
        f.Testa("Scadrate") = rate
        Dim x = f.Xml()
        Assert.Single(x...<DatiPagamento>)
        Assert.Equal(atteso, Valore(x, "CondizioniPagamento"))
    End Sub

    ''' <summary>
    ''' A credit note that closes its schedule gets no DatiPagamento at all.
    ''' </summary>
    <Fact>
    Sub Nota_di_credito_che_chiude_non_ha_dati_di_pagamento()
        Dim f As New FatturaDiProva
        f.Testa("AzioneScad") = "Chiude (NdC)"
        Assert.Empty(f.Xml()...<DatiPagamento>)
    End Sub

    ''' <summary>
    ''' All seven payments share idPnotaGener 500, the header's IdPnota, and their rates run from 1
    ''' to 7.
    ''' </summary>
    <Fact>
    Sub Modalita_di_pagamento_dal_testo_e_IBAN_senza_spazi_o_assente()
        Dim f As New FatturaDiProva
        Dim testi = {"contanti", "Vista Fattura", "Ri.Ba.", "Giro conto su conti di contab. speciale", "Trattenuta su somme già riscosse", "Bonifico ", "SEPA Dir Debit B2B"}
        f.Pagamenti.Clear()
        For i = 0 To testi.Length - 1
            f.Pagamenti.Add(FatturaDiProva.Valori("idPnotaGener", 500, "rata", i + 1, "tipopag", testi(i), "DataScadorPag", New Date(2026, 5, i + 1),
                                                  "CntrValutaAzienda", 10.5, "IBAN", If(i = 0, Nothing, "it60 x054")))
        Next
        ' Each payment text maps to the code listed in the same position; the sixth, "Bonifico "
        ' with its trailing space, expects no ModalitaPagamento.
        Dim dettagli = f.Xml()...<DettaglioPagamento>
        Assert.Equal({"MP01", "MP01", "MP12", "MP15", "MP22", Nothing, "MP21"}, dettagli.Select(Function(d) d.<ModalitaPagamento>.Value))
        ' After ModalitaPagamento come the due date and the amount, with 10.5 written to two
        ' decimals; a null IBAN adds no element.
        Assert.Equal({"2026-05-01", "10.50"}, dettagli(0).Elements.Skip(1).Select(Function(e) e.Value))
        ' The IBAN "it60 x054" is upper-cased and its space removed.
        Assert.Equal({"2026-05-02", "10.50", "IT60X054"}, dettagli(1).Elements.Skip(1).Select(Function(e) e.Value))
    End Sub
End Class
