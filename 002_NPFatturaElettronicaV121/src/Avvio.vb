' Builds an Italian FatturaElettronica v1.2 XML invoice for one document from ADO recordsets, then
' writes it to a file, returns it as a string, or both. The caller first calls impostaConnessione
' or impostaConnessioneUP. Either one opens the shared connection and stores the document id,
' sede, output folder and progressive number in fields. Then one of WriteXML, GetStringaXML or
' GetStringaEScriviXLM runs, and all three go through WriteXMLInterno. That method reads the head,
' body, payment, VAT summary and company tables, fills the header and body objects field by field,
' and serializes the result with a cached XmlSerializer. During generation, missing data and
' runtime errors are reported by message box, and fatturaOK becomes True only when a generation
' reaches its normal end.
Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization
Imports System.Text

''' <summary>
''' ComClass exposes the public members to COM clients under the three fixed identifiers below, so
''' changing them breaks existing registrations.
''' </summary>
<ComClass(Avvio.ClassId, Avvio.InterfaceId, Avvio.EventsId)>
Public Class Avvio

#Region "GUID COM"
    Public Const ClassId As String = "273a7619-20ae-4993-80fb-06564800f06f"
    Public Const InterfaceId As String = "eef8708f-3d31-4f61-ac2d-959f48b3f0e7"
    Public Const EventsId As String = "41252253-25c9-4ee5-824d-19c55547c814"
#End Region

    ''' <summary>
    ''' There is one connection per instance, reopened by each connection call and used by every
    ''' query in WriteXMLInterno. Its recordsets are static read-only cursors, so RecordCount is
    ''' known right after Open.
    ''' </summary>
    Private db As New ADODB.Connection
    ''' <summary>
    ''' idFatt, codicesede, percorso and progressivoInvio are set only by the two connection methods
    ''' and read by WriteXMLInterno. The first two select the document, percorso prefixes the file
    ''' name, and progressivoInvio goes into both ProgressivoInvio and the file name.
    ''' </summary>
    Private idFatt As Integer
    Private codicesede As String
    Private percorso As String
    Private progressivoInvio As String
    Private trasm As New IdTrasmittente
    ''' <summary>
    ''' Set False whenever a connection is opened and True only after WriteXMLInterno reaches its
    ''' normal end; the error handler sets it False again.
    ''' </summary>
    Private fatturaOK As Boolean

    '  Definizione della tabella di traduzione delle ModalitàPagamento da Firebird a FPA
    Const ModalitaPagamento_MP01_Contanti As String = "Contanti"
    Const ModalitaPagamento_MP01_Contrassegno As String = "Contrassegno"
    Const ModalitaPagamento_MP01_RimessaDiretta As String = "Rimessa Diretta"
    Const ModalitaPagamento_MP01_VistaFattura As String = "Vista Fattura"
    Const ModalitaPagamento_MP02_AssegnoBancario As String = "Assegno Bancario"
    Const ModalitaPagamento_MP03_AssegnoCircolare As String = "Assegno Circolare"
    Const ModalitaPagamento_MP04_ContantiPressoTesoreria As String = "Contanti presso tesoreria"
    Const ModalitaPagamento_MP05_AddebitoSuCC As String = "Addebito su c.c."
    Const ModalitaPagamento_MP05_Bonifico As String = "Bonifico"
    Const ModalitaPagamento_MP06_Cambiale As String = "Cambiale"
    Const ModalitaPagamento_MP07_BollettinoBancario As String = "Bollettino bancario"
    Const ModalitaPagamento_MP08_CartaDiPagamento As String = "Carta di Pagamento"
    Const ModalitaPagamento_MP09_RID As String = "RID"
    Const ModalitaPagamento_MP10_RIDUtenze As String = "RID utenze"
    Const ModalitaPagamento_MP11_RIDVeloce As String = "RID veloce"
    Const ModalitaPagamento_MP12_RiBa As String = "Ri.Ba."
    Const ModalitaPagamento_MP13_MAV As String = "MAV"
    Const ModalitaPagamento_MP14_QuetanziaErario As String = "Quetanzia Erario"
    Const ModalitaPagamento_MP15_GCsuContabspeciale As String = "GC su contab. speciale"
    Const ModalitaPagamento_MP16_DomiciliazioneBancaria As String = "Domiciliazione Bancaria"
    Const ModalitaPagamento_MP17_DomiciliazionePostale As String = "Domiciliazione Postale"
    Const ModalitaPagamento_MP18_BollettinodiccPostale As String = "Bollettino di c/c Postale"
    Const ModalitaPagamento_MP19_SEPADirectDebit As String = "SEPA Direct Debit"
    Const ModalitaPagamento_MP20_SEPADirDebitCore As String = "SEPA Dir Debit Core"
    Const ModalitaPagamento_MP21_SEPADirDebitB2B As String = "SEPA Dir Debit B2B"
    Const ModalitaPagamento_MP22_TrattenutaSusommeGiaRiscosse As String = "Trattenuta su somme già riscosse"


    ''' <summary>
    ''' Path of the last file written by this instance. It persists between calls, so a call that
    ''' writes no file still returns the name set by an earlier one.
    ''' </summary>
    Private NomeFileFinale As String = ""

    ''' <summary>
    ''' Built once with the overrides, which never change, and shared by every call.
    ''' </summary>
    Private Shared cFatturaSerializer As XmlSerializer


    ''' <summary>
    ''' Shows the given text in a message box and always returns True, with no other effect.
    ''' </summary>
    Function messaggio(ByVal PROVA As String) As Boolean
        MsgBox(PROVA)
        Return True
    End Function

    ''' <summary>
    ''' Must be called before any generation method. It opens the instance's single ADO
    ''' connection, closing it first if an earlier call left it open. There is no error
    ''' handler here, so failures reach the caller instead of returning False.
    ''' </summary>
    Function impostaConnessione(ByVal connessione As String, ByVal fIdFatt As Integer, ByVal fsede As String, ByVal fpercorso As String, ByVal fprogressivoInvio As String) As Boolean
        impostaConnessione = False
        fatturaOK = False
        ' Closing an already open connection first lets the same instance be pointed at another
        ' database or document; a closed connection is opened directly.
        If db.State = ADODB.ObjectStateEnum.adStateOpen Then db.Close()
        db.Open(connessione)
        idFatt = fIdFatt
        codicesede = fsede
        percorso = fpercorso
        progressivoInvio = fprogressivoInvio
        impostaConnessione = True
    End Function
    ''' <summary>
    ''' Same steps as impostaConnessione, but the user name and password are passed to Open as
    ''' separate arguments instead of inside the connection string.
    ''' </summary>
    Function impostaConnessioneUP(ByVal connessione As String, ByVal u As String, ByVal p As String, ByVal fIdFatt As Integer, ByVal fsede As String, ByVal fpercorso As String, ByVal fprogressivoInvio As String) As Boolean
        impostaConnessioneUP = False
        fatturaOK = False
        If db.State = ADODB.ObjectStateEnum.adStateOpen Then db.Close()
        db.Open(connessione, u, p)
        idFatt = fIdFatt
        codicesede = fsede
        percorso = fpercorso
        progressivoInvio = fprogressivoInvio
        impostaConnessioneUP = True
    End Function



    ' scrive il file XML, ritorna il percorso del file
    Function WriteXML() As String
        Dim stringaXMLsca As String = ""
        Return WriteXMLInterno(True, False, stringaXMLsca)
    End Function

    ''' <summary>
    ''' Serializes to memory only, with no file and no Process.Start, and returns the text after
    ''' TrattaStringa; a failure before serialization leaves the empty string.
    ''' </summary>
    Function GetStringaXML() As String
        Dim stringaXMLsca As String = ""
        WriteXMLInterno(False, True, stringaXMLsca)
        Return stringaXMLsca
    End Function

    ''' <summary>
    ''' Both outputs come from one pass over the data: the same object graph is serialized once to
    ''' the file and once to memory, and the two ByRef arguments receive the path and the escaped
    ''' text.
    ''' </summary>
    Sub GetStringaEScriviXLM(ByRef percorsofile As String, ByRef stringaXML As String)
        Dim stringaXMLsca As String = ""
        percorsofile = WriteXMLInterno(True, True, stringaXMLsca)
        stringaXML = stringaXMLsca
    End Sub


    ' scrive il file XML e/o restituisce la stringa XML, ritorna il percorso del file
    Private Function WriteXMLInterno(ByVal bScriviFile As Boolean, ByVal bGetStringaXml As Boolean, ByRef stringaXML As String) As String

        ' Any runtime error jumps to errorHandler, which reports Erl. Erl is the most recent
        ' numeric label passed, so the numbered labels through this method let the message point
        ' to the section that failed.
        On Error GoTo errorHandler

        ' SCRIVI IL FILE XML

        ' definizice delle variabili
        Dim FattC As New ADODB.Recordset
        ' FER is opened later only for the body row with codart 'CP', which feeds the cassa
        ' previdenziale section.
        Dim FER As ADODB.Recordset

        '**************************************
        ' richiede i dati della Pnota Contabili
        Dim rsFEPag As ADODB.Recordset ' scadenziario  tabella FatturaElettronicaPag
        Dim rsFERiePilogo As ADODB.Recordset ' riepilogo iva tabella FatturaElettronicaRiepilogo
        Dim rsCorpoFattura As ADODB.Recordset

        rsFEPag = New ADODB.Recordset
        rsFERiePilogo = New ADODB.Recordset
        rsCorpoFattura = New ADODB.Recordset


        ' cambio la notazione separatore dei decimali, per impostazione internazionale 
        Dim cInvar As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("en-us")

1:
        ' The head is filtered by document id and sede, with single quotes in the sede doubled so
        ' the value fits inside the SQL literal. Body rows are filtered by document id only and
        ' exclude code 'CP', which is read separately.
        FattC.Open("select * from FatturaElettronicaTesta where iddoc=" & idFatt & " and codicesede='" & Replace(codicesede, "'", "''") & "'", db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        rsCorpoFattura.Open("select * from FatturaElettronicacorpo where iddoctesta=" & idFatt & " and codart <> 'CP' order by rigo ", db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

        ' The head and at least one non-CP body row are both required; otherwise a message is
        ' shown and an empty path is returned before anything is built.
        If FattC.RecordCount > 0 And rsCorpoFattura.RecordCount > 0 Then
        Else
            MsgBox("Corpo Fattura o dati riepilogo iva assenti.")
            Return ""
        End If


        ' Instalments and VAT summary rows are found through the head's IdPnota, not the document
        ' id. They are ordered by rata and by codice, which is the order they take in the XML.
        rsFEPag.Open("select * from fatturaelettronicapag where idPnotaGener=" & FattC.Fields("IdPnota").Value & " order by rata ", db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        rsFERiePilogo.Open("select * from FatturaElettronicariepilogo where idpnota=" & FattC.Fields("IdPnota").Value & " order by codice ", db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

        ' Either set being empty stops generation with an empty path. Because of this and the
        ' earlier test, the later loops always have rows to read.
        If rsFEPag.RecordCount = 0 Or rsFERiePilogo.RecordCount = 0 Then
            MsgBox("Attenzione, mancano i dati di pagamento o di riepilogo iva della Pnota. Controllare la generazione dello scadenziario e la Pnota.")
            Return ""
        End If


        '******************
        ' sezione identificazione fornitore
        ' tabella dati azienda
        '*****************

        ' il database è su msaccess quindi NoLockList è inutile
        Dim rsAzienda = New ADODB.Recordset
        ' Company data is read from the current, first row of AziendaAltriDati. The LEFT JOIN
        ' keeps that row even when no foreign state matches; the ISO code is then null and the
        ' third-party VAT id is left out.
        rsAzienda.Open("select AziendaAltriDati.* ,AgenziaEntrateStatiEsteri.StatoEstero_ISO3166_C2 from AziendaAltriDati " & _
                        "LEFT JOIN AgenziaEntrateStatiEsteri ON AgenziaEntrateStatiEsteri.IDStatoEstero = AziendaAltriDati.TZ_IdFiscaleIva_IDStatoEstero", db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)


        ' The object graph is built bottom-up: each child object is filled and then assigned to
        ' its parent before serialization.
        Dim objXMLFattura As New FatturaElettronica ' dichiarzione oggetto principale
        Dim objXMLFatturaHeader As New FatturaElettronicaHeader
        Dim objXMLFatturaTrasmissione As New DatiTrasmissione
        Dim objXMLFatturaIdentificativoTrasmittente As New IdTrasmittente
        Dim ChkPubblicaAmministrazione As Boolean

        ' IdTrasmittente uses the fiscal code when AZPICF is True and the VAT number otherwise.
        ' The country comes from AZStato in both cases, and these two values also make up the file
        ' name.
        If FattC.Fields("AZPICF").Value = True Then
            ' se è inserita la partiva iva e il codice fiscale prevale quest'ultimo
2:
            objXMLFatturaIdentificativoTrasmittente.IdCodice = FattC.Fields("AZCF").Value
        Else
            objXMLFatturaIdentificativoTrasmittente.IdCodice = FattC.Fields("AZPI").Value
        End If
        objXMLFatturaIdentificativoTrasmittente.IdPaese = FattC.Fields("AZStato").Value

        ' ProgressivoInvio is written exactly as passed to the connection call, without padding or
        ' validation.
        objXMLFatturaTrasmissione.IdTrasmittente = objXMLFatturaIdentificativoTrasmittente
        objXMLFatturaTrasmissione.ProgressivoInvio = progressivoInvio

        ChkPubblicaAmministrazione = False
        ' When the stored flag is null, the recipient code length decides: 6 characters leaves the
        ' flag False, 7 sets it True, and any other length leaves it False. A stored value is
        ' negated, so a stored True gives False.
        If FattC.Fields("ChkPubblicaAmministrazione").Value Is DBNull.Value Then
            ' workaround ricevuto in data 9 ottobre 2018 
            If FattC.Fields("IPA").Value.ToString.Count() = 6 Then
                ChkPubblicaAmministrazione = False
            ElseIf FattC.Fields("IPA").Value.ToString.Count() = 7 Then
                ChkPubblicaAmministrazione = True
            End If
        Else
            ChkPubblicaAmministrazione = Not (FattC.Fields("ChkPubblicaAmministrazione").Value)
        End If

        ' True selects FPR12 and False FPA12. The same flag later picks the root versione, so the
        ' two values always agree.
        If ChkPubblicaAmministrazione Then
            objXMLFatturaTrasmissione.FormatoTrasmissione = "FPR12"
        Else
            objXMLFatturaTrasmissione.FormatoTrasmissione = "FPA12"
        End If


        ' The IPA value is copied to CodiceDestinatario as it is, with no length test.
        objXMLFatturaTrasmissione.CodiceDestinatario = FattC.Fields("IPA").Value

        '*************************************************************************
        ' Se c'è il codice destinatario "0000000", essendo la partita iva dell'azienda
        ' cercare nel DB le pec da usare al posto del Codice Destinatario invio
        '*************************************************************************

1701:
        ' With the code '0000000', the recipient's certified email, trimmed, is also written as
        ' PECDestinatario when it is present and not blank. CodiceDestinatario keeps '0000000'.
        If FattC.Fields("IPA").Value = "0000000" Then
            ' cerco la pec inserita
1702:
            If Not (FattC.Fields("EmailCertificata").Value Is DBNull.Value) Then
1703:
                If FattC.Fields("EmailCertificata").Value.ToString.Trim <> "" Then
1704:
                    objXMLFatturaTrasmissione.PECDestinatario = FattC.Fields("EmailCertificata").Value.ToString.Trim
                End If
            End If
        End If


        Dim objXMLFatturatrasmContatti As New ContattiTrasmittente
        Dim IsObjContattiValido As Boolean = False

        ' se ci sono dati telefonici validi
        If Not FattC.Fields("AzTel").Value Is DBNull.Value Then
            ' A phone of 5 to 12 characters and an email of 7 to 256 are accepted, and values out
            ' of range are dropped silently. ContattiTrasmittente is attached only if at least one
            ' passes, so an empty contacts element never appears.
            If FattC.Fields("AzTel").Value.ToString.Length >= 5 And _
                FattC.Fields("AzTel").Value.ToString.Length <= 12 Then
                objXMLFatturatrasmContatti.Telefono = FattC.Fields("AzTel").Value
                IsObjContattiValido = True
            End If
        End If

        If Not FattC.Fields("AzEmail").Value Is DBNull.Value Then
            If FattC.Fields("AzEmail").Value.ToString.Length >= 7 And _
                FattC.Fields("AzEmail").Value.ToString.Length <= 256 Then
                objXMLFatturatrasmContatti.Email = FattC.Fields("AzEmail").Value
                IsObjContattiValido = True
            End If
        End If
        If IsObjContattiValido Then
            objXMLFatturaTrasmissione.ContattiTrasmittente = objXMLFatturatrasmContatti
        End If


        objXMLFatturaHeader.DatiTrasmissione = objXMLFatturaTrasmissione

        Dim objXMLCedente As New CedentePrestatore ' oggetto che descrive il cedente prestatore
        Dim objXMLFatturaCedentePrestDatiAnagrafici As New DatiAnagrafici
        Dim objXMLFatturaIdFiscale As New IdFiscaleIVA

3:
        ' A VAT number of 12 or more characters is treated as carrying its country prefix:
        ' 'IT01234567890' gives IdPaese 'IT' and IdCodice '01234567890'. A shorter one gives
        ' AZStato and the whole number. IIf evaluates both branches, so Substring runs even for
        ' short values, and a value under two characters raises an error handled by errorHandler.
        objXMLFatturaIdFiscale.IdPaese = IIf(Len(FattC.Fields("AZPI").Value) >= 12, _
                                             FattC.Fields("AZPI").Value.ToString.Substring(0, 2), _
                                             FattC.Fields("AZStato").Value)

        objXMLFatturaIdFiscale.IdCodice = IIf(Len(FattC.Fields("AZPI").Value) >= 12, _
                                             FattC.Fields("AZPI").Value.ToString.Substring(2), _
                                             FattC.Fields("AZPI").Value)

        objXMLFatturaCedentePrestDatiAnagrafici.IdFiscaleIVA = objXMLFatturaIdFiscale

        ' The seller's fiscal code is written only when it has at least 5 characters, and it is
        ' uppercased.
        If Len(FattC.Fields("AZCF").Value) >= 5 Then ' controlla che il dato fiscale sia valorizzato
            objXMLFatturaCedentePrestDatiAnagrafici.CodiceFiscale = FattC.Fields("AZCF").Value.ToString.ToUpper
        End If

        Dim objXMLFatturaCedentePrestatoreAnagrafica As New Anagrafica
        ' TroncaStringa applies the same maximum lengths throughout: 80 for names, 60 for address
        ' and town, 5 for postal code, and 2 for province and country.
        objXMLFatturaCedentePrestatoreAnagrafica.Denominazione = TroncaStringa(FattC.Fields("AzRagSoc").Value, 80)

        objXMLFatturaCedentePrestDatiAnagrafici.Anagrafica = objXMLFatturaCedentePrestatoreAnagrafica
        ' RegimeFiscale is copied from the stored value without any mapping, so the table has to
        ' hold the code exactly as it must appear in the XML.
        objXMLFatturaCedentePrestDatiAnagrafici.RegimeFiscale = FattC.Fields("cmbRegimeFiscale").Value
        objXMLCedente.DatiAnagrafici = objXMLFatturaCedentePrestDatiAnagrafici

        Dim objXMLFatturaCedentePrestatoreSede As New Sede
        objXMLFatturaCedentePrestatoreSede.Indirizzo = TroncaStringa(FattC.Fields("AZIndirizzo").Value.ToString.ToUpper, 60)
        objXMLFatturaCedentePrestatoreSede.CAP = TroncaStringa(FattC.Fields("AZCap").Value.ToString.ToUpper, 5)
        objXMLFatturaCedentePrestatoreSede.Comune = TroncaStringa(FattC.Fields("AZCittà").Value.ToString.ToUpper, 60)
        objXMLFatturaCedentePrestatoreSede.Provincia = TroncaStringa(FattC.Fields("AZProv").Value.ToString.ToUpper, 2)
        objXMLFatturaCedentePrestatoreSede.Nazione = TroncaStringa(FattC.Fields("AZStato").Value.ToString.ToUpper, 2)
        objXMLCedente.Sede = objXMLFatturaCedentePrestatoreSede

4:
        objXMLFatturaHeader.CedentePrestatore = objXMLCedente

        '******************************************
        ' Cessionario Committente
        '******************************************

        Dim objXMLFatturaCessionarioCommittente As New CessionarioCommittente ' oggetto che apre / chiude il tag Cessionario Committente
        Dim objXMLFatturaCessionarioCommDatiAnagrafici As New DatiAnagrafici ' oggetto che apre e chiude la tag dei dati Anagrafici
        ' DBNull.ToString returns an empty string, so a null and an empty VAT number both skip
        ' IdFiscaleIVA. The split by length follows the seller's rule, with Stato as the fallback
        ' country.
        If Not String.IsNullOrEmpty(FattC.Fields("PartitaIva").Value.ToString) Then
            Dim objXMLFatturaCessCommIdFiscale As New IdFiscaleIVA
            objXMLFatturaCessCommIdFiscale.IdPaese = IIf(Len(FattC.Fields("PartitaIva").Value) >= 12, _
                                                   FattC.Fields("PartitaIva").Value.ToString.Substring(0, 2), _
                                                   FattC.Fields("Stato").Value)

            objXMLFatturaCessCommIdFiscale.IdCodice = IIf(Len(FattC.Fields("PartitaIva").Value) >= 12, _
                                                   FattC.Fields("PartitaIva").Value.ToString.Substring(2), _
                                                   FattC.Fields("PartitaIva").Value)

            objXMLFatturaCessionarioCommDatiAnagrafici.IdFiscaleIVA = objXMLFatturaCessCommIdFiscale

        End If
        ' The buyer's fiscal code is written uppercased whenever it is not null or empty, without
        ' the 5-character minimum applied to the seller.
        If Not String.IsNullOrEmpty(FattC.Fields("codicefiscale").Value.ToString) Then
            objXMLFatturaCessionarioCommDatiAnagrafici.CodiceFiscale = FattC.Fields("codicefiscale").Value.ToString.ToUpper
        End If
        Dim objXMLFatturaCessionarioCommittenteAnagrafica As New Anagrafica ' oggetto contenente la ragione sociale del destinatario

        objXMLFatturaCessionarioCommittenteAnagrafica.Denominazione = TroncaStringa(FattC.Fields("ragsoc").Value, 80)

        objXMLFatturaCessionarioCommDatiAnagrafici.Anagrafica = objXMLFatturaCessionarioCommittenteAnagrafica
        objXMLFatturaCessionarioCommittente.DatiAnagrafici = objXMLFatturaCessionarioCommDatiAnagrafici

        ' Sede del Cliente
        Dim objXMLFatturaCessionarioCommittenteSede As New Sede
5:
        ' The buyer's address goes through the same uppercasing and truncation as the seller's.
        objXMLFatturaCessionarioCommittenteSede.Indirizzo = TroncaStringa(FattC.Fields("indirizzo").Value.ToString.ToUpper, 60)
        objXMLFatturaCessionarioCommittenteSede.CAP = TroncaStringa(FattC.Fields("cap").Value.ToString.ToUpper, 5)
        objXMLFatturaCessionarioCommittenteSede.Comune = TroncaStringa(FattC.Fields("citta").Value.ToString.ToUpper, 60)
        objXMLFatturaCessionarioCommittenteSede.Provincia = TroncaStringa(FattC.Fields("prov").Value.ToString.ToUpper, 2)
        objXMLFatturaCessionarioCommittenteSede.Nazione = TroncaStringa(FattC.Fields("stato").Value.ToString.ToUpper, 2)

        objXMLFatturaCessionarioCommittente.Sede = objXMLFatturaCessionarioCommittenteSede

        objXMLFatturaHeader.CessionarioCommittente = objXMLFatturaCessionarioCommittente


        ' Becomes True if any third-party field is filled. It decides both whether the
        ' TerzoIntermediarioOSoggettoEmittente block is attached and whether SoggettoEmittente is
        ' TZ or CC.
        Dim IsObjTerzoIntermediarioValido As Boolean = False

        '****************************************************************************
        ' TerzoIntermediario
        Dim objXMLFatturaDatiTerzoIntermediario As New DatiAnagraficiSoggettoEmittente
        Dim objXMLFatturaTerzoIntermediarioSoggettoEmittente As New TerzoIntermediarioOSoggettoEmittente

550:
        ' The third-party VAT id is written only when the joined ISO country code exists, and its
        ' IdCodice is trimmed. A tax code with no matching country leaves IdFiscaleIVA unset.
        If Not String.IsNullOrEmpty(rsAzienda.Fields("StatoEstero_ISO3166_C2").Value.ToString) Then
            IsObjTerzoIntermediarioValido = True
            Dim objXMLFatturaTerzoIntermediarioIdFiscaleIVA As New IdFiscaleIVA
5501:
            objXMLFatturaTerzoIntermediarioIdFiscaleIVA.IdPaese = rsAzienda.Fields("StatoEstero_ISO3166_C2").Value.ToString
5502:
            objXMLFatturaTerzoIntermediarioIdFiscaleIVA.IdCodice = rsAzienda.Fields("TZ_IdFiscaleIva_IdCodice").Value.ToString.Trim
5503:
            objXMLFatturaDatiTerzoIntermediario.IdFiscaleIVA = objXMLFatturaTerzoIntermediarioIdFiscaleIVA
        End If
551:
        If Not String.IsNullOrEmpty(rsAzienda.Fields("TZ_CodiceFiscale").Value.ToString) Then
            IsObjTerzoIntermediarioValido = True
            objXMLFatturaDatiTerzoIntermediario.CodiceFiscale = rsAzienda.Fields("TZ_CodiceFiscale").Value.ToString.ToUpper
        End If
        Dim objXMLFatturaTerzoIntermediarioAnagrafica As New Anagrafica
552:
        If Not String.IsNullOrEmpty(rsAzienda.Fields("TZ_Anagrafica_Denominazione").Value.ToString) Then
            IsObjTerzoIntermediarioValido = True
            objXMLFatturaTerzoIntermediarioAnagrafica.Denominazione = rsAzienda.Fields("TZ_Anagrafica_Denominazione").Value.ToString
        End If
        If Not String.IsNullOrEmpty(rsAzienda.Fields("TZ_Anagrafica_Nome").Value.ToString) Then
            IsObjTerzoIntermediarioValido = True
            objXMLFatturaTerzoIntermediarioAnagrafica.Nome = rsAzienda.Fields("TZ_Anagrafica_Nome").Value.ToString
        End If
553:
        If Not String.IsNullOrEmpty(rsAzienda.Fields("TZ_Anagrafica_Cognome").Value.ToString) Then
            IsObjTerzoIntermediarioValido = True
            objXMLFatturaTerzoIntermediarioAnagrafica.Cognome = rsAzienda.Fields("TZ_Anagrafica_Cognome").Value.ToString
        End If
554:
        If Not String.IsNullOrEmpty(rsAzienda.Fields("TZ_Titolo").Value.ToString) Then
            IsObjTerzoIntermediarioValido = True
            objXMLFatturaTerzoIntermediarioAnagrafica.Titolo = rsAzienda.Fields("TZ_Titolo").Value.ToString
        End If
555:
        If Not String.IsNullOrEmpty(rsAzienda.Fields("TZ_CodEORI").Value.ToString) Then
            IsObjTerzoIntermediarioValido = True
            objXMLFatturaTerzoIntermediarioAnagrafica.CodEORI = rsAzienda.Fields("TZ_CodEORI").Value.ToString
        End If

        ' The Anagrafica object is always attached to the third-party data, but the whole block
        ' reaches the header only when the flag is True.
        objXMLFatturaDatiTerzoIntermediario.Anagrafica = objXMLFatturaTerzoIntermediarioAnagrafica


        objXMLFatturaTerzoIntermediarioSoggettoEmittente.DatiAnagrafici = objXMLFatturaDatiTerzoIntermediario
556:
        ' With no third-party field filled, the block is left out and SoggettoEmittente is CC; any
        ' single filled field makes it TZ.
        If IsObjTerzoIntermediarioValido = True Then
            objXMLFatturaHeader.TerzoIntermediarioOSoggettoEmittente = objXMLFatturaTerzoIntermediarioSoggettoEmittente
            objXMLFatturaHeader.SoggettoEmittente = "TZ"
        Else
            objXMLFatturaHeader.SoggettoEmittente = "CC"
        End If



        objXMLFattura.FatturaElettronicaHeader = objXMLFatturaHeader ' inserito l'header completo


        '**********************************************************************
        ' COMINCIA IL CORPO DELLA FATTURA
        '**********************************************************************
        Dim objXMLBody As New FatturaElettronicaBody ' dichiarazione dell'oggetto principale



        Dim objXMLFatturaDatiGenerali As New DatiGenerali ' dichiarazione del tag a singolo elemento 
        Dim objXMLFatturaOggettoDatiGeneraliDocumento As New DatiGeneraliDocumento ' dichiarazione del tag Dati Generali Documento
        Dim objXMLFatturaDatiOrdineAcquisto As DatiOrdineAcquisto


        ' TipoDocumento is taken verbatim from the head.
        objXMLFatturaOggettoDatiGeneraliDocumento.TipoDocumento = FattC.Fields("tipofattelettr").Value
        ' Only the first three characters of valuta are used, uppercased. A shorter value makes
        ' Substring fail and sends control to errorHandler.
        objXMLFatturaOggettoDatiGeneraliDocumento.Divisa = FattC.Fields("valuta").Value.ToString.Substring(0, 3).ToUpper
6:
        ' The yyyy-MM-dd format writes a four-digit year, then a two-digit month and day, joined
        ' by hyphens.
        objXMLFatturaOggettoDatiGeneraliDocumento.Data = Format(FattC.Fields("Datadoc").Value, "yyyy-MM-dd")
        objXMLFatturaOggettoDatiGeneraliDocumento.Numero = FattC.Fields("nrdoc").Value
        ' F02 with the en-us culture gives two decimals and a dot, so 1234.5 becomes '1234.50'.
        objXMLFatturaOggettoDatiGeneraliDocumento.ImportoTotaleDocumento = Double.Parse(FattC.Fields("TotDocumento").Value).ToString("F02", cInvar)
        Dim Causale1 As String
61:
        ' A null causale adds nothing. Otherwise it is cut to 200 characters and trimmed, and a
        ' zero-length result is also skipped because the If treats a length of zero as False.
        If FattC.Fields("Causaledocumento").Value Is System.DBNull.Value Then

        Else
            Causale1 = TroncaStringa(FattC.Fields("Causaledocumento").Value, 200).Trim
            If Causale1.Length Then
                objXMLFatturaOggettoDatiGeneraliDocumento.Causale = Causale1
            End If
        End If


62:
        ' The document object is attached here, before the ritenuta and cassa data are filled in.
        ' Because it is a reference, the assignments made to it below still appear in the output.
        objXMLFatturaDatiGenerali.DatiGeneraliDocumento = objXMLFatturaOggettoDatiGeneraliDocumento
        '******************************************************************************
        ' QUESTO BLOCCO DI CODICE è CORRETTO SOLO SE HO UNA RITENUTA D'ACCONTO
        '******************************************************************************
        Dim objXMLDatiRitenuta As New DatiRitenuta
        ' chkPersonaFisica 0 gives RT02 and any other value gives RT01; CausalePagamento is always
        ' A.
        objXMLDatiRitenuta.TipoRitenuta = IIf(FattC.Fields("chkPersonaFisica").Value = 0, "RT02", "RT01")
7:
        ' Amount and rate use four decimals, so a rate of 20 becomes '20.0000'.
        objXMLDatiRitenuta.ImportoRitenuta = Double.Parse(FattC.Fields("raimporto").Value).ToString("F04", cInvar)
8:
        objXMLDatiRitenuta.AliquotaRitenuta = Double.Parse(FattC.Fields("raperc").Value).ToString("F04", cInvar)
        objXMLDatiRitenuta.CausalePagamento = "A"

        ' The ritenuta object is always built from the head fields but attached only when
        ' ragestione is True, so its values are otherwise discarded.
        If FattC.Fields("ragestione").Value = True Then
            objXMLFatturaOggettoDatiGeneraliDocumento.DatiRitenuta = objXMLDatiRitenuta
        End If

        '****************************************************
        ' Cassa previdenziale
        '****************************************************
        FER = New ADODB.Recordset
        Dim TotaleImportoCP As Double = 0
        FER.Open("select * from FatturaElettronicacorpo where iddoctesta=" & idFatt & " and codart='CP' " _
                , db, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        ' se è stata inserita la cassa previdenziale allora viene riempita codesta sezione
        If FER.RecordCount() = 1 Then
            Dim objElencoCassaPrevidenziale As New List(Of DatiCassaPrevidenziale)
            Dim objCassaPrevidenziale As New DatiCassaPrevidenziale
            ' TipoCassa is copied from cmbtipocassa without mapping, and AlCassa comes from the
            ' head's percCP with four decimals.
            objCassaPrevidenziale.TipoCassa = FattC.Fields("cmbtipocassa").Value
            objCassaPrevidenziale.AlCassa = Double.Parse(FattC.Fields("percCP").Value).ToString("F04", cInvar)
            ' Calcola il valore dell'imponibile su cui sta caricato il contributo

9:
            TotaleImportoCP = Double.Parse(rsCorpoFattura.Fields("imponibile").Value).ToString("F04", cInvar)

10:
            ' ImportoContributoCassa is the CP row's own imponibile, and ImponibileCassa is the
            ' head total minus it. With Totimponibile 1040 and a CP row of 40, the contribution is
            ' '40.0000' and the base is '1000.0000'.
            objCassaPrevidenziale.ImportoContributoCassa = Double.Parse(FER.Fields("imponibile").Value).ToString("F04", cInvar)
11:
            objCassaPrevidenziale.ImponibileCassa = (Double.Parse(FattC.Fields("Totimponibile").Value) - Double.Parse(FER.Fields("Imponibile").Value)).ToString("F04", cInvar)

12:
            ' The contribution's VAT rate comes from the CP row. When that rate is 0, the first
            ' exemption flag set, checked in order N1 to N6, gives Natura; if none is set, Natura
            ' stays empty.
            objCassaPrevidenziale.AliquotaIVA = Double.Parse(FER.Fields("perciva").Value).ToString("F04", cInvar)

            If FER.Fields("perciva").Value = 0 Then
                If FER.Fields("chkEscluseExArt15").Value = True Then
                    objCassaPrevidenziale.Natura = "N1"
                ElseIf FER.Fields("chkNonSoggette").Value = True Then
                    objCassaPrevidenziale.Natura = "N2"
                ElseIf FER.Fields("chkNonImponibile").Value = True Then
                    objCassaPrevidenziale.Natura = "N3"
                ElseIf FER.Fields("chkesente").Value = True Then
                    objCassaPrevidenziale.Natura = "N4"
                ElseIf FER.Fields("chkregimedelmargine").Value = True Then
                    objCassaPrevidenziale.Natura = "N5"
                ElseIf FER.Fields("chkReverse").Value = True Then
                    objCassaPrevidenziale.Natura = "N6"
                End If
            End If
            objElencoCassaPrevidenziale.Add(objCassaPrevidenziale)
            objXMLFatturaOggettoDatiGeneraliDocumento.DatiCassaPrevidenziale = objElencoCassaPrevidenziale

        End If
        FER.Close()

        ' DatiOrdineAcquisto is a one-item list, attached only when at least one of NRORD, CUP or
        ' CIG is not null or empty. Each present value fills its own field.
        Dim presenzaSezioneDatiOrdineAcquisto As Boolean = False


        objXMLFatturaDatiOrdineAcquisto = New DatiOrdineAcquisto

        If Not String.IsNullOrEmpty(FattC.Fields("NRORD").Value.ToString) Then
            objXMLFatturaDatiOrdineAcquisto.IdDocumento = FattC.Fields("NRORD").Value
            presenzaSezioneDatiOrdineAcquisto = True
        End If

        If Not String.IsNullOrEmpty(FattC.Fields("CUP").Value.ToString) Then
            objXMLFatturaDatiOrdineAcquisto.CodiceCUP = FattC.Fields("CUP").Value
            presenzaSezioneDatiOrdineAcquisto = True
        End If

        If Not String.IsNullOrEmpty(FattC.Fields("CIG").Value.ToString) Then
            objXMLFatturaDatiOrdineAcquisto.CodiceCIG = FattC.Fields("CIG").Value
            presenzaSezioneDatiOrdineAcquisto = True
        End If

        If presenzaSezioneDatiOrdineAcquisto Then
            Dim objElencoDatiOrdineAcquisto As New List(Of DatiOrdineAcquisto)
            objElencoDatiOrdineAcquisto.Add(objXMLFatturaDatiOrdineAcquisto)
            objXMLFatturaDatiGenerali.DatiOrdineAcquisto = objElencoDatiOrdineAcquisto
        End If


        objXMLBody.DatiGenerali = objXMLFatturaDatiGenerali

        '*************************************
        ' inserito nel body della fattura i dati generali
        ' *************************************

        Dim objXMLDatiBeniServizi As New DatiBeniServizi

        If rsCorpoFattura.RecordCount > 0 Then

            Dim objElencoXmlDettaglioLinee As New List(Of DettaglioLinee)
            ' Sollecita il posizionamento sulla prima riga
            rsCorpoFattura.MoveFirst()


            ' Records whether any note line was emitted, so the VAT summary can add a matching N2
            ' entry after the loop.
            Dim IsRigaNotaInserita As Boolean
            IsRigaNotaInserita = False


            Dim ContaRigheDettaglio As Integer = 0

            Do Until rsCorpoFattura.EOF


                ' Both values are declared with an initializer inside the loop, so they restart
                ' for each row. IsDettaglioLinee stays False only for a note row that is not
                ' emitted, and such a row adds nothing.
                Dim IsDettaglioLinee As Boolean = False
                Dim objXMLDettaglioLinee As New DettaglioLinee
                ' Rows whose TipoRiga is 'NOTA', ignoring case and surrounding spaces, jump to the
                ' note branch and skip all pricing fields.
                If rsCorpoFattura.Fields("TipoRiga").Value.ToString.ToUpper.Trim = "NOTA" Then
                    GoTo NotaRigaRif
                End If

                '**********************************************
                ' processa e inserisce solo le righe normali e quelle note se attive
                ' altrimenti salta inserimenti
                '**********************************************

                IsDettaglioLinee = True
                ContaRigheDettaglio = ContaRigheDettaglio + 1

                objXMLDettaglioLinee.NumeroLinea = ContaRigheDettaglio

                Dim objXmlCodiceArticolo As New CodiceArticolo
                ' CodiceTipo is always this literal, and CodiceValore is the article code cut to
                ' 35 characters.
                objXmlCodiceArticolo.CodiceTipo = "AswArtFor"
                objXmlCodiceArticolo.CodiceValore = TroncaStringa(rsCorpoFattura.Fields("codArt").Value, 35)
                objXMLDettaglioLinee.CodiceArticolo = objXmlCodiceArticolo

                objXMLDettaglioLinee.Descrizione = TroncaStringa(rsCorpoFattura.Fields("descrArt").Value, 1000)

                ' A blank unit of measure is set to Nothing, so XmlSerializer omits the
                ' UnitaMisura element instead of writing it empty.
                Dim strXMLlineaUnitaMisura As String = TroncaStringa(rsCorpoFattura.Fields("UM").Value, 10).Trim()
                If strXMLlineaUnitaMisura = "" Then
                    objXMLDettaglioLinee.UnitaMisura = vbNullString
                Else
                    objXMLDettaglioLinee.UnitaMisura = strXMLlineaUnitaMisura
                End If

13:
                ' Quantity has four decimals, prices have six and the VAT rate two: Qta 3 gives
                ' '3.0000', Valunitario 12.5 gives '12.500000' and imponibile 37.5 gives
                ' '37.500000'.
                objXMLDettaglioLinee.Quantita = Double.Parse(rsCorpoFattura.Fields("Qta").Value).ToString("F04", cInvar)
14:
                objXMLDettaglioLinee.PrezzoUnitario = Double.Parse(rsCorpoFattura.Fields("Valunitario").Value).ToString("F06", cInvar)

15:
                objXMLDettaglioLinee.PrezzoTotale = Double.Parse(rsCorpoFattura.Fields("imponibile").Value).ToString("F06", cInvar)


16:
                objXMLDettaglioLinee.AliquotaIVA = Double.Parse(rsCorpoFattura.Fields("perciva").Value).ToString("F02", cInvar)

                '*************************************************
                '  Gestione dello Sconto
                '*************************************************
                Dim Tsconto As Decimal = 0
                ' Sconto1 only decides whether a discount element is written. The amount written
                ' is derived from price, quantity and net amount, not from this percentage.
                If IsDBNull(rsCorpoFattura.Fields("Sconto1").Value) = False Then
                    Tsconto = rsCorpoFattura.Fields("Sconto1").Value
                End If
                If (Tsconto <> 0) Then
                    ' The discount is the gross total minus imponibile, divided by quantity to
                    ' give a per-unit amount. Price 10, quantity 4 and imponibile 36 give 4 in
                    ' total and '1.00' per unit. With quantity 0 the total is used unchanged,
                    ' which avoids a division by zero.
                    Dim ImportoTotaleSconto As Decimal = rsCorpoFattura.Fields("Valunitario").Value * rsCorpoFattura.Fields("Qta").Value - rsCorpoFattura.Fields("imponibile").Value
                    Dim ImportoUnitarioSconto As Decimal = ImportoTotaleSconto
                    If rsCorpoFattura.Fields("Qta").Value <> 0 Then ImportoUnitarioSconto = ImportoTotaleSconto / rsCorpoFattura.Fields("Qta").Value

                    objXMLDettaglioLinee.ScontoMaggiorazione = New ScontoMaggiorazione
                    objXMLDettaglioLinee.ScontoMaggiorazione.Tipo = "SC"
                    objXMLDettaglioLinee.ScontoMaggiorazione.Importo = ImportoUnitarioSconto.ToString("F02", cInvar)
                End If

                ' Natura is set only for rows with an article code and a zero VAT rate. The first
                ' exemption flag that is True, in order N1 to N6, wins, and if none is True,
                ' Natura stays empty.
                If Not String.IsNullOrEmpty(rsCorpoFattura.Fields("codArt").Value.ToString) Then

                    If CDbl(rsCorpoFattura.Fields("perciva").Value) = 0 Then
                        If rsCorpoFattura.Fields("chkEscluseExArt15").Value = True Then
                            objXMLDettaglioLinee.Natura = "N1"
                        ElseIf rsCorpoFattura.Fields("chkNonSoggette").Value = True Then
                            objXMLDettaglioLinee.Natura = "N2"
                        ElseIf rsCorpoFattura.Fields("chkNonImponibile").Value = True Then
                            objXMLDettaglioLinee.Natura = "N3"
                        ElseIf rsCorpoFattura.Fields("chkesente").Value = True Then
                            objXMLDettaglioLinee.Natura = "N4"
                        ElseIf rsCorpoFattura.Fields("chkregimedelmargine").Value = True Then
                            objXMLDettaglioLinee.Natura = "N5"
                        ElseIf rsCorpoFattura.Fields("chkReverse").Value = True Then
                            objXMLDettaglioLinee.Natura = "N6"
                        End If
                    End If

                End If


                ' Ordinary rows jump past the note branch to the management-data step that both
                ' kinds of row share.
                GoTo ControlloAltriDatiGestionali
NotaRigaRif:

                Dim elaboraRigaNota As Boolean = False

                ' Note rows are emitted only when the company flag isFelEmettiAncheRigheNote is
                ' True. A null or False flag drops them entirely, without advancing
                ' ContaRigheDettaglio.
                If Not IsDBNull(rsAzienda.Fields("isFelEmettiAncheRigheNote").Value) Then
                    If rsAzienda.Fields("isFelEmettiAncheRigheNote").Value = True Then
                        elaboraRigaNota = True
                    End If
                End If

                If elaboraRigaNota Then

                    IsDettaglioLinee = True
                    ContaRigheDettaglio = ContaRigheDettaglio + 1

                    objXMLDettaglioLinee.NumeroLinea = ContaRigheDettaglio
                    ' A note line carries only its description, '-' when empty, cut to 1000
                    ' characters. Quantity and unit are Nothing so they are omitted, prices and
                    ' rate are '0.00', and Natura is N2 because a zero rate needs one.
                    objXMLDettaglioLinee.Descrizione = TroncaStringa(IIf(String.IsNullOrEmpty(rsCorpoFattura.Fields("descrArt").Value), "-", rsCorpoFattura.Fields("descrArt").Value), 1000)
                    objXMLDettaglioLinee.UnitaMisura = vbNullString
                    objXMLDettaglioLinee.Quantita = vbNullString
17:
                    objXMLDettaglioLinee.PrezzoUnitario = "0.00"
18:
                    objXMLDettaglioLinee.PrezzoTotale = "0.00"
749:
                    objXMLDettaglioLinee.AliquotaIVA = "0.00"
748:
                    objXMLDettaglioLinee.Natura = "N2"
                    IsRigaNotaInserita = True
                End If

ControlloAltriDatiGestionali:
                ' Inserimento opzionale. Il nome del campo è in linea generale compreso tra 1 e 10 caratteri.
                ' Il contenuto del campo può avere dimensione variabile fino a 50 caratteri 

                If IsDettaglioLinee Then
751:
                    ' AltriDatiGestionali is created only when TipoDato is not null. Each of the
                    ' three references is then added only if its own column is not null.
                    If Not IsDBNull(rsCorpoFattura.Fields("TipoDato").Value) Then
752:
                        objXMLDettaglioLinee.AltriDatiGestionali = New AltriDatiGestionali
753:
                        objXMLDettaglioLinee.AltriDatiGestionali.TipoDato = rsCorpoFattura.Fields("TipoDato").Value
754:
                        If Not IsDBNull(rsCorpoFattura.Fields("RiferimentoTesto").Value) Then
755:
                            objXMLDettaglioLinee.AltriDatiGestionali.RiferimentoTesto = rsCorpoFattura.Fields("RiferimentoTesto").Value
                        End If
756:
                        If Not IsDBNull(rsCorpoFattura.Fields("RiferimentoNumero").Value) Then

758:
                            ' Commas become dots and a whole number gains '.00', so '12,5' becomes
                            ' '12.5' and '7' becomes '7.00'.
                            Dim RiferNumeric As String = rsCorpoFattura.Fields("RiferimentoNumero").Value
                            RiferNumeric = RiferNumeric.Replace(",", ".")

                            If Not (RiferNumeric.Contains(".")) Then
                                RiferNumeric = RiferNumeric + ".00"
                            End If

                            objXMLDettaglioLinee.AltriDatiGestionali.RiferimentoNumero = RiferNumeric
                        End If
759:
                        If Not IsDBNull(rsCorpoFattura.Fields("RiferimentoData").Value) Then
760:
                            objXMLDettaglioLinee.AltriDatiGestionali.RiferimentoData = Format(rsCorpoFattura.Fields("RiferimentoData").Value, "yyyy-MM-dd")
                        End If
                    End If
                End If


                ' Only emitted rows are added to the list, but MoveNext runs for every row, so the
                ' loop always advances.
                If IsDettaglioLinee Then
                    objElencoXmlDettaglioLinee.Add(objXMLDettaglioLinee)
                End If
                rsCorpoFattura.MoveNext()
            Loop

            ' The list is assigned even when every row was a dropped note; in that case it is
            ' empty.
            objXMLDatiBeniServizi.DettaglioLinee = objElencoXmlDettaglioLinee

            Dim objEleDatiRiepilogo As New List(Of DatiRiepilogo) ' variabile che contiene la dichiarazione degli oggetti riepilogativi
            ' separati per ciascuna tipologia di iva usata

            Dim IsRiepilogoN2Presente As Boolean

            ' One DatiRiepilogo is built per summary row, in codice order, with two decimals for
            ' rate, taxable amount and tax.
            If rsFERiePilogo.RecordCount() > 0 Then


                ' reimposta la variabile di controllo valorizzazione
                IsRiepilogoN2Presente = False
                rsFERiePilogo.MoveFirst()
                Do Until rsFERiePilogo.EOF
                    Dim objDatiRiepilogoSingoliElementi As New DatiRiepilogo
20:
                    objDatiRiepilogoSingoliElementi.AliquotaIVA = Double.Parse(rsFERiePilogo.Fields("percIva").Value).ToString("F02", cInvar)
21:
                    objDatiRiepilogoSingoliElementi.ImponibileImporto = Double.Parse(rsFERiePilogo.Fields("totImponibile").Value).ToString("F02", cInvar)
22:
                    objDatiRiepilogoSingoliElementi.Imposta = Double.Parse(rsFERiePilogo.Fields("totImposta").Value).ToString("F02", cInvar)

                    ' For a zero rate, Natura follows the same N1 to N6 order as the lines,
                    ' IsRiepilogoN2Presente records an N2 row, and RiferimentoNormativo is copied
                    ' from descrizione. Non-zero rates carry neither value.
                    If rsFERiePilogo.Fields("percIva").Value = 0 Then
                        If rsFERiePilogo.Fields("chkEscluseExArt15").Value = True Then
                            objDatiRiepilogoSingoliElementi.Natura = "N1"
                        ElseIf rsFERiePilogo.Fields("chkNonSoggette").Value = True Then
                            objDatiRiepilogoSingoliElementi.Natura = "N2"
                            IsRiepilogoN2Presente = True
                        ElseIf rsFERiePilogo.Fields("chkNonImponibile").Value = True Then
                            objDatiRiepilogoSingoliElementi.Natura = "N3"
                        ElseIf rsFERiePilogo.Fields("chkesente").Value = True Then
                            objDatiRiepilogoSingoliElementi.Natura = "N4"
                        ElseIf rsFERiePilogo.Fields("chkregimedelmargine").Value = True Then
                            objDatiRiepilogoSingoliElementi.Natura = "N5"
                        ElseIf rsFERiePilogo.Fields("chkReverse").Value = True Then
                            objDatiRiepilogoSingoliElementi.Natura = "N6"
                        End If
                        objDatiRiepilogoSingoliElementi.RiferimentoNormativo = rsFERiePilogo.Fields("descrizione").Value

                    End If

                    ' The split-payment flag is accepted as either 1 or True, because a Boolean
                    ' True compared with a number is -1 and would not equal 1. A set flag gives
                    ' EsigibilitaIVA 'S', and anything else gives 'I'.
                    If rsFERiePilogo.Fields("chkivaSplitment").Value = 1 Or rsFERiePilogo.Fields("chkivaSplitment").Value = True Then
                        objDatiRiepilogoSingoliElementi.EsigibilitaIVA = "S"
                    Else
                        objDatiRiepilogoSingoliElementi.EsigibilitaIVA = "I"
                    End If

                    objEleDatiRiepilogo.Add(objDatiRiepilogoSingoliElementi)
                    rsFERiePilogo.MoveNext()
                Loop
            End If
            ' Note lines are written with Natura N2. If no summary row already carried N2, a
            ' zero N2 summary entry is added so that the N2 used by the lines has a matching
            ' DatiRiepilogo. Only N2 rows in the loop above set IsRiepilogoN2Presente.
            If IsRigaNotaInserita And IsRiepilogoN2Presente = False Then
                Dim objDatiRiepilogoSingoliElementi As New DatiRiepilogo
                objDatiRiepilogoSingoliElementi.AliquotaIVA = "0.00"
                objDatiRiepilogoSingoliElementi.ImponibileImporto = "0.00"
                objDatiRiepilogoSingoliElementi.Imposta = "0.00"
                objDatiRiepilogoSingoliElementi.Natura = "N2"
                ' EsigibilitaIVA is Nothing, so this added N2 entry is written without that
                ' element.
                objDatiRiepilogoSingoliElementi.EsigibilitaIVA = Nothing
                objEleDatiRiepilogo.Add(objDatiRiepilogoSingoliElementi)
                IsRigaNotaInserita = False
                IsRiepilogoN2Presente = True
            End If


            objXMLDatiBeniServizi.DatiRiepilogo = objEleDatiRiepilogo

            '*********************************************************


            objXMLBody.DatiBeniServizi = objXMLDatiBeniServizi
            '************************************************************
            '           CONDIZIONI PAGAMENTO
            '*************************************************************
            If FattC.Fields("AzioneScad").Value <> "Chiude (NdC)" Then
                Dim objXMLElementoPagamento As New DatiPagamento

                ' 'Genera' with one instalment gives TP02 and with more gives TP01, while
                ' 'Acconto' gives TP03. Any other value leaves CondizioniPagamento unset, but the
                ' instalment details are still written.
                If FattC.Fields("AzioneScad").Value = "Genera" Then
                    If FattC.Fields("Scadrate").Value = 1 Then
                        objXMLElementoPagamento.CondizioniPagamento = "TP02"
                    Else
                        objXMLElementoPagamento.CondizioniPagamento = "TP01"
                    End If
                ElseIf FattC.Fields("AzioneScad").Value = "Acconto" Then
                    objXMLElementoPagamento.CondizioniPagamento = "TP03"
                ElseIf FattC.Fields("AzioneScad").Value = "Chiude (NdC)" Then
                    objXMLElementoPagamento.CondizioniPagamento = "TP02"
                End If

                '*************************************************************************
                ' variabili per avvalorare il dato previsto da specifiche su XML
                '*************************************************************************

                Dim objXMLPagamentoDettaglioPagamento As DettaglioPagamento
                Dim dettagliopagamento As New List(Of DettaglioPagamento)


                If rsFEPag.RecordCount > 0 Then

                    rsFEPag.MoveFirst()
                    ' One DettaglioPagamento is built per instalment, in rata order.
                    Do Until rsFEPag.EOF

                        objXMLPagamentoDettaglioPagamento = New DettaglioPagamento

                        ' A tipopag text matching none of the constants or the extra MP15 literal
                        ' leaves ModalitaPagamento unset for that instalment.
                        Dim TestoModPagamento As String = rsFEPag.Fields("tipopag").Value.ToString.ToUpper

                        If TestoModPagamento = ModalitaPagamento_MP01_Contanti.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP01"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP01_Contrassegno.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP01"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP01_RimessaDiretta.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP01"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP01_VistaFattura.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP01"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP02_AssegnoBancario.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP02"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP03_AssegnoCircolare.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP03"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP04_ContantiPressoTesoreria.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP04"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP05_AddebitoSuCC.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP05"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP05_Bonifico.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP05"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP06_Cambiale.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP06"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP07_BollettinoBancario.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP07"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP08_CartaDiPagamento.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP08"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP09_RID.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP09"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP10_RIDUtenze.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP10"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP11_RIDVeloce.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP11"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP12_RiBa.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP12"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP13_MAV.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP13"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP14_QuetanziaErario.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP14"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP15_GCsuContabspeciale.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP15"
                        ElseIf TestoModPagamento = "Giro conto su conti di contab. speciale".ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP15"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP16_DomiciliazioneBancaria.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP16"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP17_DomiciliazionePostale.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP17"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP18_BollettinodiccPostale.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP18"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP19_SEPADirectDebit.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP19"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP20_SEPADirDebitCore.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP20"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP21_SEPADirDebitB2B.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP21"
                        ElseIf TestoModPagamento = ModalitaPagamento_MP22_TrattenutaSusommeGiaRiscosse.ToUpper Then
                            objXMLPagamentoDettaglioPagamento.ModalitaPagamento = "MP22"
                        End If

                        ' The due date is written as yyyy-MM-dd. The amount is the
                        ' company-currency value with two decimals and a dot, so 250 becomes
                        ' '250.00'.
                        objXMLPagamentoDettaglioPagamento.DataScadenzaPagamento = Format(rsFEPag.Fields("DataScadorPag").Value, "yyyy-MM-dd")
23:
                        objXMLPagamentoDettaglioPagamento.ImportoPagamento = Double.Parse(rsFEPag.Fields("CntrValutaAzienda").Value).ToString("F02", cInvar)
                        Replace(objXMLPagamentoDettaglioPagamento.ImportoPagamento, ",", ".")
                        ' Spaces are removed and letters uppercased, so "it60 x054" becomes
                        ' "IT60X054". A payment without IBAN, such as cash, writes none.
                        If rsFEPag.Fields("IBAN").Value.ToString <> "" Then
                            objXMLPagamentoDettaglioPagamento.IBAN = Replace(rsFEPag.Fields("IBAN").Value, " ", "").ToUpper
                        End If

                        dettagliopagamento.Add(objXMLPagamentoDettaglioPagamento)

                        rsFEPag.MoveNext()
                    Loop

                End If
                objXMLElementoPagamento.DettaglioPagamento = dettagliopagamento
                objXMLBody.DatiPagamento = objXMLElementoPagamento
            End If


            ' The body reaches the invoice only on this branch, together with everything from here
            ' to the return.
            objXMLFattura.FatturaElettronicaBody = objXMLBody

            '*************************************************************************
            ' processo generazione
            '*********************************************************************
            ' imposta l'elemento radice con il nameSpace richiesto
            Dim root As XmlRootAttribute = New XmlRootAttribute
            ' This override puts the root element into the v1.2 namespace, and the p prefix
            ' declared below maps to that same namespace.
            root.Namespace = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"
            Dim attributes As XmlAttributes = New XmlAttributes

            attributes.XmlRoot = root

            Dim overrideAttributi As XmlAttributeOverrides = New XmlAttributeOverrides()
            overrideAttributi.Add(GetType(FatturaElettronica), attributes)


            Dim overrideAttributiLista As XmlAttributes = New XmlAttributes
            Dim elemento As XmlElementAttribute = New XmlElementAttribute()
            ' An element override with an empty namespace, applied to both header and body, leaves
            ' those two children unqualified, so only the root carries the p prefix.
            elemento.Namespace = ""
            overrideAttributiLista.XmlElements.Add(elemento)

24:
            overrideAttributi.Add(GetType(FatturaElettronica), "FatturaElettronicaHeader", overrideAttributiLista)
            overrideAttributi.Add(GetType(FatturaElettronica), "FatturaElettronicaBody", overrideAttributiLista)

            ' versione follows the same flag as FormatoTrasmissione: False gives FPA12 and True
            ' gives FPR12.
            If Not ChkPubblicaAmministrazione Then
                objXMLFattura.versione = "FPA12"
            Else
                objXMLFattura.versione = "FPR12"
            End If

            ' Each XmlSerializer built with overrides generates its own assembly, which the
            ' runtime neither caches nor unloads. The serializer is therefore built on the first
            ' call and reused, and overrides built on later calls go unused.
            If cFatturaSerializer Is Nothing Then cFatturaSerializer = New XmlSerializer(objXMLFattura.GetType, overrideAttributi)

            Dim ns As XmlSerializerNamespaces = New XmlSerializerNamespaces
            ' Declares the ds, p and xsi prefixes on the root. p matches the root namespace set
            ' above, so the root is written with that prefix.
            ns.Add("ds", "http://www.w3.org/2000/09/xmldsig#")
            ns.Add("p", "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")
            ns.Add("xsi", "http://www.w3.org/2001/XMLSchema-instance")

            ' genera il file XML contenente la fattura in formato XML
            If bScriviFile Then
                ' The name is plain concatenation, so percorso has to end with a path separator.
                ' 'C:\out\' with IT, 01234567890 and progressive 00001 gives
                ' 'C:\out\IT01234567890_00001.xml'. File.Create overwrites any existing file with
                ' that name.
                NomeFileFinale = percorso + objXMLFatturaIdentificativoTrasmittente.IdPaese + objXMLFatturaIdentificativoTrasmittente.IdCodice + "_" + objXMLFatturaTrasmissione.ProgressivoInvio + ".xml"
                Dim myFileWriteSTR As System.IO.FileStream = System.IO.File.Create(NomeFileFinale)

25:
                ' New UTF8Encoding with no arguments writes no byte order mark.
                cFatturaSerializer.Serialize(New StreamWriter(myFileWriteSTR, New UTF8Encoding), objXMLFattura, ns)

                ' puliamo il buffer
                myFileWriteSTR.Close()

            End If

            ' imposta la variabile di stringa restituita da funzione
            If bGetStringaXml Then

                ' The string comes from a second serialization into memory. Resetting Position to
                ' 0 is what lets ReadToEnd read the bytes from the start.
                Dim myFileWriteSTR As System.IO.MemoryStream = New System.IO.MemoryStream

                cFatturaSerializer.Serialize(New StreamWriter(myFileWriteSTR, New UTF8Encoding), objXMLFattura, ns)
                myFileWriteSTR.Flush()
                myFileWriteSTR.Position = 0
                Dim sw As System.IO.StreamReader = New StreamReader(myFileWriteSTR)
                stringaXML = sw.ReadToEnd()

                myFileWriteSTR.Close()

            End If


            ' Inserito trattamento dati stringa
            stringaXML = TrattaStringa(stringaXML)

            ' apre il file generato con il programma associato
            If bScriviFile Then
                ' The file keeps plain UTF-8 characters and only the returned string goes through
                ' TrattaStringa, so the two outputs differ for characters above code 126.
                ' Process.Start opens the file with the program associated with .xml.
                Process.Start(NomeFileFinale)
            End If

            WriteXMLInterno = NomeFileFinale

        Else
            MsgBox("Attenzione, contattare LorbeZa.com in quanto la fattura risulta vuota. Grazie.")
            Return ""
        End If

        rsCorpoFattura.Close()
        FattC.Close()
        rsFEPag.Close()
        rsFERiePilogo.Close()
        rsAzienda.Close()

        fatturaOK = True
        Exit Function
errorHandler:
        ' The message shows the error text and Erl, the last numeric label reached. The function
        ' then returns Nothing, unless the path had already been assigned before the failure.
        MsgBox("Errore: " & Err.Description & " " & Err.Erl)
        fatturaOK = False
    End Function

    ''' <summary>
    ''' Mid from position 1 returns at most MaxSize characters and leaves a shorter input unchanged,
    ''' so 'ABCDEF' with 2 gives 'AB'.
    ''' </summary>
    Private Function TroncaStringa(ByVal stringaInput As String, ByVal MaxSize As Integer) As String
        TroncaStringa = Mid(stringaInput, 1, MaxSize)
    End Function

    ''' <summary>
    ''' Characters with code 0–126 are copied unchanged. The others are replaced by a numeric
    ''' reference to their Unicode code point: "è" becomes "&amp;#232;", "€" "&amp;#8364;".
    ''' </summary>
    Private Function TrattaStringa(ByVal stringaInput As String) As String

        ' Scrive rimanendo all'interno della tabella ASCII estesa
        Dim StringaWrite As String = ""

        Dim Xasc As Integer
        Dim i As Integer

        ' Mid and the loop counter are 1-based, while Char.ConvertToUtf32 below takes a 0-based
        ' index, hence i - 1.
        For i = 1 To Len(stringaInput)
            Xasc = AscW(Mid(stringaInput, i, 1))
            Select Case Xasc
                ' Code 127 and everything above it are escaped, including DEL.
                Case 0 To 126
                    StringaWrite = StringaWrite & Mid(stringaInput, i, 1)
                Case &HD800 To &HDBFF
                    ' A surrogate pair is one character outside the BMP: one reference to its code point.
                    StringaWrite = StringaWrite & "&#" & Char.ConvertToUtf32(stringaInput, i - 1) & ";"
                    ' Skips the low surrogate already consumed, so U+1F600 yields only
                    ' '&#128512;'.
                    i = i + 1
                Case Else
                    ' A lone low surrogate also falls here and is written as its own code.
                    StringaWrite = StringaWrite & "&#" & Xasc & ";"
            End Select
        Next
        TrattaStringa = StringaWrite
    End Function


End Class
