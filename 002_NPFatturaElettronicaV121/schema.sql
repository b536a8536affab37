-- Tables that Avvio reads, with the columns it reads (plain SQL, SQLite dialect).
CREATE TABLE FatturaElettronicaTesta (
    iddoc INTEGER, codicesede VARCHAR(10), IdPnota INTEGER,
    AZPICF BOOLEAN, AZPI VARCHAR(28), AZCF VARCHAR(16), AZStato VARCHAR(2), AzRagSoc VARCHAR(200),
    AZIndirizzo VARCHAR(100), AZCap VARCHAR(10), "AZCittà" VARCHAR(100), AZProv VARCHAR(2),
    AzTel VARCHAR(20), AzEmail VARCHAR(256), cmbRegimeFiscale VARCHAR(4),
    ChkPubblicaAmministrazione BOOLEAN, IPA VARCHAR(7), EmailCertificata VARCHAR(256),
    PartitaIva VARCHAR(28), codicefiscale VARCHAR(16), ragsoc VARCHAR(200), indirizzo VARCHAR(100),
    cap VARCHAR(10), citta VARCHAR(100), prov VARCHAR(2), Stato VARCHAR(2),
    tipofattelettr VARCHAR(4), valuta VARCHAR(10), Datadoc DATETIME, nrdoc VARCHAR(20),
    TotDocumento DOUBLE, Totimponibile DOUBLE, Causaledocumento VARCHAR(500),
    chkPersonaFisica BOOLEAN, ragestione BOOLEAN, raimporto DOUBLE, raperc DOUBLE,
    cmbtipocassa VARCHAR(4), percCP DOUBLE, NRORD VARCHAR(20), CUP VARCHAR(15), CIG VARCHAR(15),
    AzioneScad VARCHAR(20), Scadrate INTEGER
);
CREATE TABLE FatturaElettronicacorpo (
    iddoctesta INTEGER, rigo INTEGER, TipoRiga VARCHAR(10), codArt VARCHAR(50), descrArt VARCHAR(1000),
    UM VARCHAR(20), Qta DOUBLE, Valunitario DOUBLE, imponibile DOUBLE, perciva DOUBLE, Sconto1 DOUBLE,
    chkEscluseExArt15 BOOLEAN, chkNonSoggette BOOLEAN, chkNonImponibile BOOLEAN, chkesente BOOLEAN,
    chkregimedelmargine BOOLEAN, chkReverse BOOLEAN,
    TipoDato VARCHAR(10), RiferimentoTesto VARCHAR(60), RiferimentoNumero VARCHAR(20), RiferimentoData DATETIME
);
CREATE TABLE fatturaelettronicapag (
    idPnotaGener INTEGER, rata INTEGER, tipopag VARCHAR(50), DataScadorPag DATETIME,
    CntrValutaAzienda DOUBLE, IBAN VARCHAR(34)
);
CREATE TABLE FatturaElettronicariepilogo (
    idpnota INTEGER, codice VARCHAR(10), percIva DOUBLE, totImponibile DOUBLE, totImposta DOUBLE,
    descrizione VARCHAR(100), chkEscluseExArt15 BOOLEAN, chkNonSoggette BOOLEAN, chkNonImponibile BOOLEAN,
    chkesente BOOLEAN, chkregimedelmargine BOOLEAN, chkReverse BOOLEAN, chkivaSplitment BOOLEAN
);
CREATE TABLE AziendaAltriDati (
    TZ_IdFiscaleIva_IDStatoEstero INTEGER, TZ_IdFiscaleIva_IdCodice VARCHAR(28), TZ_CodiceFiscale VARCHAR(16),
    TZ_Anagrafica_Denominazione VARCHAR(80), TZ_Anagrafica_Nome VARCHAR(60), TZ_Anagrafica_Cognome VARCHAR(60),
    TZ_Titolo VARCHAR(10), TZ_CodEORI VARCHAR(17), isFelEmettiAncheRigheNote BOOLEAN
);
CREATE TABLE AgenziaEntrateStatiEsteri (IDStatoEstero INTEGER, StatoEstero_ISO3166_C2 VARCHAR(2));
