''' <summary>
''' The FatturaPA 1.2 document that Avvio fills and serializes. Members are declared in the element
''' order of the published schema; lists are written as repeated elements and members left unset
''' (Nothing) are not written.
''' </summary>
Public Class FatturaElettronica
    <XmlAttribute()> Public Property versione As String
    Public Property FatturaElettronicaHeader As FatturaElettronicaHeader
    Public Property FatturaElettronicaBody As FatturaElettronicaBody
End Class

Public Class FatturaElettronicaHeader
    Public Property DatiTrasmissione As DatiTrasmissione
    Public Property CedentePrestatore As CedentePrestatore
    Public Property CessionarioCommittente As CessionarioCommittente
    Public Property TerzoIntermediarioOSoggettoEmittente As TerzoIntermediarioOSoggettoEmittente
    Public Property SoggettoEmittente As String
End Class

Public Class DatiTrasmissione
    Public Property IdTrasmittente As IdTrasmittente
    Public Property ProgressivoInvio As String
    Public Property FormatoTrasmissione As String
    Public Property CodiceDestinatario As String
    Public Property ContattiTrasmittente As ContattiTrasmittente
    Public Property PECDestinatario As String
End Class

Public Class IdTrasmittente
    Public Property IdPaese As String
    Public Property IdCodice As String
End Class

Public Class ContattiTrasmittente
    Public Property Telefono As String
    Public Property Email As String
End Class

Public Class CedentePrestatore
    Public Property DatiAnagrafici As DatiAnagrafici
    Public Property Sede As Sede
End Class

Public Class DatiAnagrafici
    Public Property IdFiscaleIVA As IdFiscaleIVA
    Public Property CodiceFiscale As String
    Public Property Anagrafica As Anagrafica
    Public Property RegimeFiscale As String
End Class

Public Class IdFiscaleIVA
    Public Property IdPaese As String
    Public Property IdCodice As String
End Class

Public Class Anagrafica
    Public Property Denominazione As String
    Public Property Nome As String
    Public Property Cognome As String
    Public Property Titolo As String
    Public Property CodEORI As String
End Class

Public Class Sede
    Public Property Indirizzo As String
    Public Property CAP As String
    Public Property Comune As String
    Public Property Provincia As String
    Public Property Nazione As String
End Class

Public Class CessionarioCommittente
    Public Property DatiAnagrafici As DatiAnagrafici
    Public Property Sede As Sede
End Class

Public Class TerzoIntermediarioOSoggettoEmittente
    Public Property DatiAnagrafici As DatiAnagraficiSoggettoEmittente
End Class

Public Class DatiAnagraficiSoggettoEmittente
    Public Property IdFiscaleIVA As IdFiscaleIVA
    Public Property CodiceFiscale As String
    Public Property Anagrafica As Anagrafica
End Class

Public Class FatturaElettronicaBody
    Public Property DatiGenerali As DatiGenerali
    Public Property DatiBeniServizi As DatiBeniServizi
    Public Property DatiPagamento As DatiPagamento
End Class

Public Class DatiGenerali
    Public Property DatiGeneraliDocumento As DatiGeneraliDocumento
    <XmlElement("DatiOrdineAcquisto")> Public Property DatiOrdineAcquisto As List(Of DatiOrdineAcquisto)
End Class

Public Class DatiGeneraliDocumento
    Public Property TipoDocumento As String
    Public Property Divisa As String
    Public Property Data As String
    Public Property Numero As String
    Public Property DatiRitenuta As DatiRitenuta
    <XmlElement("DatiCassaPrevidenziale")> Public Property DatiCassaPrevidenziale As List(Of DatiCassaPrevidenziale)
    Public Property ImportoTotaleDocumento As String
    Public Property Causale As String
End Class

Public Class DatiRitenuta
    Public Property TipoRitenuta As String
    Public Property ImportoRitenuta As String
    Public Property AliquotaRitenuta As String
    Public Property CausalePagamento As String
End Class

Public Class DatiCassaPrevidenziale
    Public Property TipoCassa As String
    Public Property AlCassa As String
    Public Property ImportoContributoCassa As String
    Public Property ImponibileCassa As String
    Public Property AliquotaIVA As String
    Public Property Natura As String
End Class

Public Class DatiOrdineAcquisto
    Public Property IdDocumento As String
    Public Property CodiceCUP As String
    Public Property CodiceCIG As String
End Class

Public Class DatiBeniServizi
    <XmlElement("DettaglioLinee")> Public Property DettaglioLinee As List(Of DettaglioLinee)
    <XmlElement("DatiRiepilogo")> Public Property DatiRiepilogo As List(Of DatiRiepilogo)
End Class

Public Class DettaglioLinee
    Public Property NumeroLinea As String
    Public Property CodiceArticolo As CodiceArticolo
    Public Property Descrizione As String
    Public Property Quantita As String
    Public Property UnitaMisura As String
    Public Property PrezzoUnitario As String
    Public Property ScontoMaggiorazione As ScontoMaggiorazione
    Public Property PrezzoTotale As String
    Public Property AliquotaIVA As String
    Public Property Natura As String
    Public Property AltriDatiGestionali As AltriDatiGestionali
End Class

Public Class CodiceArticolo
    Public Property CodiceTipo As String
    Public Property CodiceValore As String
End Class

Public Class ScontoMaggiorazione
    Public Property Tipo As String
    Public Property Importo As String
End Class

Public Class AltriDatiGestionali
    Public Property TipoDato As String
    Public Property RiferimentoTesto As String
    Public Property RiferimentoNumero As String
    Public Property RiferimentoData As String
End Class

Public Class DatiRiepilogo
    Public Property AliquotaIVA As String
    Public Property Natura As String
    Public Property ImponibileImporto As String
    Public Property Imposta As String
    Public Property EsigibilitaIVA As String
    Public Property RiferimentoNormativo As String
End Class

Public Class DatiPagamento
    Public Property CondizioniPagamento As String
    <XmlElement("DettaglioPagamento")> Public Property DettaglioPagamento As List(Of DettaglioPagamento)
End Class

Public Class DettaglioPagamento
    Public Property ModalitaPagamento As String
    Public Property DataScadenzaPagamento As String
    Public Property ImportoPagamento As String
    Public Property IBAN As String
End Class
