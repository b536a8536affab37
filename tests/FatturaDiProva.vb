Imports System.Data.Odbc
Imports System.IO

''' <summary>
''' One invoice in a new SQLite database made from part 2's schema. A test changes the values it
''' needs, then runs Avvio on it.
''' </summary>
Friend Class FatturaDiProva
    ''' <summary>
    ''' Builds a case-insensitive dictionary from name and value pairs. "perciva" and "percIva"
    ''' therefore name one key, and a repeated name keeps its last value. An odd count throws
    ''' IndexOutOfRangeException on the last name.
    ''' </summary>
    Public Shared Function Valori(ParamArray coppie As Object()) As Dictionary(Of String, Object)
        Dim d As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i = 0 To coppie.Length - 1 Step 2
            d(coppie(i)) = coppie(i + 1)
        Next
        Return d
    End Function

    ''' <summary>
    ''' One product line: 2 at 50 gives 100, at VAT 22 and with no natura flag.
    ''' </summary>
    Public Shared Function RigaProdotto() As Dictionary(Of String, Object)
        Return Valori("iddoctesta", 1, "rigo", 1, "TipoRiga", "", "codArt", "ART1", "descrArt", "Articolo", "UM", "pz",
                      "Qta", 2.0, "Valunitario", 50.0, "imponibile", 100.0, "perciva", 22.0, "Sconto1", 0.0,
                      "chkEscluseExArt15", False, "chkNonSoggette", False, "chkNonImponibile", False,
                      "chkesente", False, "chkregimedelmargine", False, "chkReverse", False)
    End Function

    ''' <summary>
    ''' The matching VAT summary: 100 plus 22 of tax gives the header's TotDocumento of 122, and
    ''' idpnota 500 ties it to the header's IdPnota.
    ''' </summary>
    Public Shared Function RigaRiepilogo() As Dictionary(Of String, Object)
        Return Valori("idpnota", 500, "codice", "22", "percIva", 22.0, "totImponibile", 100.0, "totImposta", 22.0,
                      "descrizione", "Iva 22%", "chkEscluseExArt15", False, "chkNonSoggette", False,
                      "chkNonImponibile", False, "chkesente", False, "chkregimedelmargine", False,
                      "chkReverse", False, "chkivaSplitment", False)
    End Function

    ''' <summary>
    ''' Header row for invoice 1 of sede PRINC. A test may change or add any key before Database
    ''' runs, because the dictionaries are read only there.
    ''' </summary>
    Public Testa As Dictionary(Of String, Object) = Valori(
        "iddoc", 1, "codicesede", "PRINC", "IdPnota", 500, "AZPICF", False, "AZPI", "01234567890",
        "AZCF", "01234567890", "AZStato", "IT", "AzRagSoc", "Fornitore Srl", "AZIndirizzo", "Via Roma 1",
        "AZCap", "20100", "AZCittà", "Milano", "AZProv", "MI", "cmbRegimeFiscale", "RF01",
        "ChkPubblicaAmministrazione", True, "IPA", "UFABCD", "PartitaIva", "09876543210",
        "ragsoc", "Cliente Spa", "indirizzo", "Corso Italia 2", "cap", "10100", "citta", "Torino",
        "prov", "TO", "Stato", "IT", "tipofattelettr", "TD01", "valuta", "EUR",
        "Datadoc", New Date(2026, 3, 15), "nrdoc", "7", "TotDocumento", 122.0, "Totimponibile", 100.0,
        "chkPersonaFisica", False, "ragestione", False, "raimporto", 0.0, "raperc", 0.0,
        "percCP", 0.0, "AzioneScad", "Genera", "Scadrate", 1)
    Public Corpo As New List(Of Dictionary(Of String, Object)) From {RigaProdotto()}
    ''' <summary>
    ''' One transfer payment of the full 122 in a single rate, linked by idPnotaGener 500.
    ''' </summary>
    Public Pagamenti As New List(Of Dictionary(Of String, Object)) From {
        Valori("idPnotaGener", 500, "rata", 1, "tipopag", "Bonifico", "DataScadorPag", New Date(2026, 4, 30),
               "CntrValutaAzienda", 122.0, "IBAN", "IT60X0542811101000000123456")}
    Public Riepilogo As New List(Of Dictionary(Of String, Object)) From {RigaRiepilogo()}
    ''' <summary>
    ''' Holds only the note flag; the TZ test replaces the whole dictionary.
    ''' </summary>
    Public Azienda As Dictionary(Of String, Object) = Valori("isFelEmettiAncheRigheNote", False)
    ''' <summary>
    ''' A fresh folder name for each instance, ending in the separator so file names can be appended
    ''' directly.
    ''' </summary>
    Public ReadOnly Cartella As String = Path.Combine(Path.GetTempPath(), "fattura_" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    ''' <summary>Writes the database and returns its ADO connection string.</summary>
    Public Function Database() As String
        ' The rows are written from the fields as they stand at the time of this call.
        Directory.CreateDirectory(Cartella)
        Dim connessione = "Driver=SQLite3;Database=" & Cartella & "dati.db"
        Using cn As New OdbcConnection(connessione)
            cn.Open()
            Dim schema = File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "schema.sql"))
            ' The schema is split at every semicolon, and blank pieces are skipped.
            For Each istruzione In schema.Split(";"c).Where(Function(s) s.Trim() <> "")
                Using cmd As New OdbcCommand(istruzione, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
            ' State ID 1 maps to DE, which the intermediary test relies on.
            Inserisci(cn, "AgenziaEntrateStatiEsteri", Valori("IDStatoEstero", 1, "StatoEstero_ISO3166_C2", "DE"))
            Inserisci(cn, "FatturaElettronicaTesta", Testa)
            Inserisci(cn, "AziendaAltriDati", Azienda)
            Corpo.ForEach(Sub(r) Inserisci(cn, "FatturaElettronicacorpo", r))
            Pagamenti.ForEach(Sub(r) Inserisci(cn, "fatturaelettronicapag", r))
            Riepilogo.ForEach(Sub(r) Inserisci(cn, "FatturaElettronicariepilogo", r))
        End Using
        Return connessione
    End Function

    ''' <summary>An Avvio connected to invoice 1 of PRINC, progressive 00001.</summary>
    Public Function Avvio() As NPFatturaElettronicaV121.Avvio
        Dim a As New NPFatturaElettronicaV121.Avvio
        ' Invoice 1 and sede PRINC, with the temp folder as the output folder and progressive
        ' 00001, which also names the written file.
        a.impostaConnessione(Database(), 1, "PRINC", Cartella, "00001")
        Return a
    End Function

    Private Shared Sub Inserisci(ByVal cn As OdbcConnection, ByVal tabella As String, ByVal riga As Dictionary(Of String, Object))
        ' The columns are the dictionary keys in double quotes, each bound to a positional ?
        ' parameter. Keys and Values enumerate in the same order, so names and values line up.
        Dim sql = "INSERT INTO " & tabella & " (""" & String.Join(""",""", riga.Keys) & """) VALUES (" & String.Join(",", riga.Keys.Select(Function(k) "?")) & ")"
        Using cmd As New OdbcCommand(sql, cn)
            For Each v In riga.Values
                ' Nothing becomes DBNull, so the column is stored as NULL.
                cmd.Parameters.AddWithValue("", If(v, DBNull.Value))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>GetStringaXML, parsed, with the messages shown meanwhile.</summary>
    Public Function Xml(Optional ByRef messaggi As List(Of String) = Nothing) As XElement
        ' Returns Nothing when no text comes back, as on the failure paths, and passes the
        ' messages out through the ByRef argument.
        Dim testo As String = Nothing
        Dim a = Avvio()
        messaggi = Raccogli(Sub() testo = a.GetStringaXML())
        Return If(String.IsNullOrEmpty(testo), Nothing, XElement.Parse(testo))
    End Function
End Class
