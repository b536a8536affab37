Imports AlteTor
Imports Telerik.WinControls.UI

''' <summary>Part 1: what the forms do on the SQL Server stand-in's sample data, then their branches.</summary>
Public Class ControlliAnaliticiTest
    Implements IDisposable

    ''' <summary>
    ''' Strings raised through Class1.MessageEvent during a test, kept in the order they arrive.
    ''' </summary>
    Private ReadOnly Messaggi As New List(Of String)
    ''' <summary>
    ''' The handler is kept in a field so Dispose removes the same delegate. RemoveHandler with a
    ''' fresh lambda would not match, and the shared event would keep this instance.
    ''' </summary>
    Private ReadOnly Ricevi As Class1.MessageEventEventHandler = Sub(m) Messaggi.Add(m)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with an empty list and its
    ''' own subscription.
    ''' </summary>
    Public Sub New()
        AddHandler Class1.MessageEvent, Ricevi
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        RemoveHandler Class1.MessageEvent, Ricevi
        ' ToList copies OpenForms first, because disposing a form removes it from the collection
        ' being walked.
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Joins one column's values with commas in row order; an empty table gives "".
    ''' </summary>
    Private Shared Function Colonna(ByVal t As DataTable, ByVal nome As String) As String
        Return String.Join(",", t.Rows.Cast(Of DataRow).Select(Function(r) r(nome).ToString()))
    End Function

    ''' <summary>
    ''' Istituzionale is checked by default, and the years run newest first with the first one
    ''' selected. The sede combo appears only once RB_Sedi_SoloSede is chosen.
    ''' </summary>
    <Fact>
    Sub Caricamento_imposta_titolo_combo_e_tipo_movimento()
        Dim f = Apri()
        Assert.Equal("Controlli Analitici - Fondazione Alte Tor", f.Text)
        Assert.True(Controllo(Of CheckBox)(f, "Ck_Tipo_Istituzionale").Checked)
        Assert.False(Controllo(Of CheckBox)(f, "Ck_Tipo_Commerciale").Checked)
        Dim anni = Controllo(Of ComboBox)(f, "CB_AnnoEsercizio")
        Assert.Equal({"01/01/2026 al 31/12/2026", "01/01/2025 al 31/12/2025"}, anni.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        Assert.Equal(0, anni.SelectedIndex)
        Dim sedi = Controllo(Of ComboBox)(f, "CB_Sede")
        Assert.Equal({"NORD - Sede Nord", "PRINC - Sede principale", "SUD - Sede Sud"}, sedi.Items.Cast(Of Object).Select(Function(i) i.ToString()))
        Assert.Equal(0, sedi.SelectedIndex)
        Assert.False(sedi.Visible)
        Controllo(Of RadioButton)(f, "RB_Sedi_SoloSede").Checked = True
        Assert.True(sedi.Visible)
    End Sub

    <Fact>
    Sub OK_esegue_i_controlli_e_riempie_griglie_e_titoli()
        Dim f = Apri()
        ' The two avvisi are the one PdC row and the one Rip row, and the popup is closed after
        ' the run.
        Assert.Equal({"Elaborazione terminata" & vbNewLine & vbNewLine & "Ci sono 2 avvisi"}, EseguiControlli(f))
        Assert.False(Controllo(Of RadPopupContainer)(f, "RadPopupContainer1").Visible)
        Assert.Equal("1001", Colonna(Righe(f, "RGV_PdC_1"), "IDPNota"))
        Assert.Equal("1002", Colonna(Righe(f, "RGV_Rip_1"), "IDPNota"))
        Assert.Equal({0, 0, 0}, {"RGV_Rip_2", "RGV_Rip_3", "RGV_Coge_1"}.Select(Function(g) Righe(f, g).Rows.Count))
        ' Each page and grid caption gets its row count in brackets. The two grids have an empty
        ' saved caption, so only " (n)" remains.
        Assert.Equal({"PdC (1)", "Rip (1)", "COGE (0)", " (1)", " (0)"},
                     {"RadPageViewPage_PdC", "RadPageViewPage_Rip", "RadPageViewPage_COGE", "RGV_Rip_1", "RGV_Coge_2"}.Select(Function(c) Controllo(Of Control)(f, c).Text))
        ' A second run appends the counts to the saved captions, not to the previous ones.
        Controllo(Of RadPopupEditor)(f, "RadPopupEditor1").PerformClick()
        ' Adding commercial movements widens the search. The second run starts from
        ' RadButton_AnnullaScelte after RadPopupEditor1 reopens the popup, and PdC then counts 3
        ' rows.
        Controllo(Of CheckBox)(f, "Ck_Tipo_Commerciale").Checked = True
        Assert.Equal({"Elaborazione terminata" & vbNewLine & vbNewLine & "Ci sono 4 avvisi"},
                     Raccogli(Sub() Controllo(Of RadButton)(f, "RadButton_AnnullaScelte").PerformClick()))
        Assert.Equal("PdC (3)", Controllo(Of Control)(f, "RadPageViewPage_PdC").Text)
    End Sub

    <Fact>
    Sub Doppio_clic_su_una_riga_manda_la_registrazione_all_host()
        Dim f = Apri()
        EseguiControlli(f)
        ' The DataGridView inside the RadGridView receives the double click on cell 0,0, which is
        ' the row with IDPNota 1002.
        Dim griglia = Controllo(Of RadGridView)(f, "RGV_Rip_1").Controls.OfType(Of DataGridView).Single()
        Simula(griglia, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
        ' The message joins PNOTA, the record's IDPNota and its sede with underscores.
        Assert.Equal({"PNOTA_1002_PRINC"}, Messaggi)
    End Sub

    ''' <summary>
    ''' Bold follows focus and leaves the control that loses it. After the click on the label, the
    ''' label is bold while the box is unchecked and not bold.
    ''' </summary>
    <Fact>
    Sub Il_fuoco_mette_in_grassetto_e_il_clic_sull_etichetta_cambia_la_casella()
        Dim f = Apri()
        f.Activate()
        Dim commerciale = Controllo(Of CheckBox)(f, "Ck_Tipo_Commerciale")
        Dim tutte = Controllo(Of RadioButton)(f, "RB_Sedi_Tutte")
        Dim etichetta = Controllo(Of Label)(f, "Lbl_Escludi_AperturaChiusura")
        Dim escludi = Controllo(Of CheckBox)(f, "Ck_Escludi_AperturaChiusura")
        commerciale.Focus()
        Attendi(Function() commerciale.Font.Bold)
        Assert.True(commerciale.Font.Bold)
        tutte.Focus()
        Attendi(Function() tutte.Font.Bold)
        Assert.False(commerciale.Font.Bold)
        Assert.True(tutte.Font.Bold)
        Simula(etichetta, "OnClick", EventArgs.Empty)
        Attendi(Function() etichetta.Font.Bold)
        Assert.True(etichetta.Font.Bold)
        Assert.False(escludi.Checked)
        Assert.False(escludi.Font.Bold)
    End Sub

    <Fact>
    Sub RadForm1_mostra_l_anno_e_Apri_manda_la_registrazione()
        ' The year argument appears in TextBox3, and the number typed into TextBox1 is trimmed
        ' before being sent with sede PRINC.
        Dim f As New RadForm1(Connessione, "sa", "segreta", 2026)
        f.Show()
        Assert.Equal("2026", Controllo(Of TextBox)(f, "TextBox3").Text)
        Controllo(Of TextBox)(f, "TextBox1").Text = " 1542 "
        Controllo(Of Button)(f, "Button1").PerformClick()
        Assert.Equal({"PNOTA_1542_PRINC"}, Messaggi)
    End Sub

    ''' <summary>
    ''' Tutte gives PRINC and NORD, SoloPR gives the principal sede, SoloDecentrate the others, and
    ''' SoloSede the one chosen in the combo. SUD has no problem rows in the sample data, so its
    ''' result is empty.
    ''' </summary>
    <Theory>
    <InlineData("RB_Sedi_Tutte", "", "PRINC,NORD")>
    <InlineData("RB_Sedi_SoloPR", "", "PRINC")>
    <InlineData("RB_Sedi_SoloDecentrate", "", "NORD")>
    <InlineData("RB_Sedi_SoloSede", "NORD", "NORD")>
    <InlineData("RB_Sedi_SoloSede", "SUD", "")>
    Sub Sedi_dal_pulsante_scelto_e_sede_dalla_combo(ByVal pulsante As String, ByVal sede As String, ByVal attese As String)
        Dim f = Apri()
        Controllo(Of RadioButton)(f, pulsante).Checked = True
        Dim sedi = Controllo(Of ComboBox)(f, "CB_Sede")
        ' The combo items are ObjElementi.Elementi2 objects whose Valore holds the sede code.
        If sede <> "" Then sedi.SelectedItem = sedi.Items.Cast(Of ObjElementi.Elementi2).Single(Function(i) i.Valore = sede)
        EseguiControlli(f)
        Assert.Equal(attese, Colonna(Righe(f, "RGV_PdC_1"), "CodiceSede"))
    End Sub

    <Fact>
    Sub Senza_escludere_le_righe_senza_problemi_arrivano_anche_quelle()
        Dim f = Apri()
        ' With the exclusion off, 1002, which has no PdC problem, appears beside 1001.
        Controllo(Of CheckBox)(f, "Ck_Escludi_RigheNoProblemi").Checked = False
        EseguiControlli(f)
        Assert.Equal("1001,1002", Colonna(Righe(f, "RGV_PdC_1"), "IDPNota"))
    End Sub

    <Fact>
    Sub L_anno_viene_dalla_combo()
        Dim f = Apri()
        ' Index 1 is the earlier year, whose sample row 1006 shows in both the PdC grid and the
        ' COGE grid.
        Controllo(Of ComboBox)(f, "CB_AnnoEsercizio").SelectedIndex = 1
        Controllo(Of RadioButton)(f, "RB_Sedi_Tutte").Checked = True
        EseguiControlli(f)
        Assert.Equal("1006", Colonna(Righe(f, "RGV_PdC_1"), "IDPNota"))
        Assert.Equal("1006", Colonna(Righe(f, "RGV_Coge_2"), "IDPNota"))
    End Sub

    <Fact>
    Sub Una_procedura_che_fallisce_lascia_caricate_le_altre_griglie()
        Dim f = Apri()
        ' legacy_alter_table stops SQLite from rewriting views and triggers that name the table,
        ' so the Rip query fails with "no such table". The Finally restores the name for later
        ' tests.
        EseguiSql("PRAGMA legacy_alter_table = ON; ALTER TABLE PNotaRipartizione RENAME TO PNotaRipartizione_Assente")
        Dim messaggi As List(Of String)
        Try
            messaggi = EseguiControlli(f)
        Finally
            EseguiSql("ALTER TABLE PNotaRipartizione_Assente RENAME TO PNotaRipartizione")
        End Try
        ' The error comes first, then a summary that counts only the PdC row. The Rip grid keeps
        ' no data source, and its caption gets no count.
        Assert.Equal(2, messaggi.Count)
        Assert.Contains("no such table", messaggi(0))
        Assert.Equal("Elaborazione terminata" & vbNewLine & vbNewLine & "C'è un solo avviso", messaggi(1))
        Assert.Equal("1001", Colonna(Righe(f, "RGV_PdC_1"), "IDPNota"))
        Assert.NotNull(Righe(f, "RGV_Coge_1"))
        Assert.Null(Controllo(Of RadGridView)(f, "RGV_Rip_1").DataSource)
        Assert.Equal("Rip", Controllo(Of Control)(f, "RadPageViewPage_Rip").Text)
    End Sub

    <Fact>
    Sub Senza_connessione_l_utente_e_avvisato_e_la_finestra_si_chiude()
        ' Port 1 with a two-second timeout makes the connection fail quickly, and the form shows
        ' one message and disposes itself.
        Dim f As New frmControlliAnalitici("Data Source=127.0.0.1,1;Connect Timeout=2", "sa", "segreta", 2026)
        Dim messaggi = Raccogli(Sub()
                                    f.Show()
                                    Attendi(Function() f.IsDisposed)
                                End Sub)
        Assert.True(f.IsDisposed)
        Assert.StartsWith("Connessione al database non riuscita", Assert.Single(messaggi))
    End Sub

    ''' <summary>
    ''' With Passività unchecked, the current year keeps one avviso and the earlier year has none.
    ''' </summary>
    <Theory>
    <InlineData("Ck_TipoConto_Passivita", "Non ci sono righe di avvisi", 1)>
    <InlineData("Ck_TipoConto_Passivita", "C'è un solo avviso", 0)>
    Sub Riepilogo_per_nessuno_o_un_avviso(ByVal casella As String, ByVal atteso As String, ByVal anno As Integer)
        Dim f = Apri()
        Controllo(Of CheckBox)(f, casella).Checked = False
        Controllo(Of ComboBox)(f, "CB_AnnoEsercizio").SelectedIndex = anno
        Assert.Equal({"Elaborazione terminata" & vbNewLine & vbNewLine & atteso}, EseguiControlli(f))
    End Sub
End Class
