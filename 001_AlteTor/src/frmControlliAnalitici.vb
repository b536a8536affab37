' A Windows Forms screen that connects to SQL Server, lets the user choose a fiscal year, a site
' filter and a set of check options, and then runs three stored procedures and shows their warning
' rows in six Telerik grids across three pages. The parameterised constructor stores the
' connection data in Parametri. Load starts a timer, and the timer's EseguiLoad opens the shared
' connection CnNPS, fills the combos, wires the focus and double-click handlers, and saves the
' original captions. Each refresh builds every EXEC string from a template through
' SostituisciValori. It then binds the result sets and appends row counts to the saved captions,
' so EseguiLoad must have run before any refresh. Double-clicking a row forwards a message built
' from that row's IDPNota and CodiceSede through Class1.OnMessageEvent.
Imports System.Data.SqlClient

Public Class frmControlliAnalitici

    ''' <summary>
    ''' Single connection opened by Connetti and reused by every GetDataSet call for the life of the
    ''' form; nothing here closes it.
    ''' </summary>
    Private CnNPS As SqlConnection

#Region "Database"
    ''' <summary>
    ''' Opens CnNPS from Parametri, with the host's user and password when one is given. On failure
    ''' the user is told and the result is False.
    ''' </summary>
    Private Function Connetti() As Boolean
        Try
            Dim cs As New SqlConnectionStringBuilder(Parametri.Connessione)
            ' An empty Ute keeps whatever authentication the stored connection string already
            ' specifies; otherwise the user and password replace any found in it.
            If Parametri.Ute <> "" Then
                cs.UserID = Parametri.Ute
                cs.Password = Parametri.Pas
            End If
            CnNPS = New SqlConnection(cs.ConnectionString)
            CnNPS.Open()
            Return True
        Catch ex As Exception
            MsgBox("Connessione al database non riuscita" & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical, Me.Text)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills a DataSet, one table per result set, through the adapter on CnNPS. Every caller passes
    ''' Flag False; errors reach the caller.
    ''' </summary>
    Private Function GetDataSet(ByVal sSql As String, ByRef QRY As SqlDataAdapter, ByVal Flag As Boolean) As DataSet
        Dim DS As New DataSet
        ' The adapter passed in by the caller is given the command, so the caller could reuse it
        ' afterwards; Fill adds one DataTable per result set returned, in order, which the grid
        ' loaders index as Tables(0), (1), (2).
        QRY.SelectCommand = New SqlCommand(sSql, CnNPS)
        QRY.Fill(DS)
        Return DS
    End Function
#End Region


#Region "Salvataggio"
    ''' <summary>
    ''' Captions of the pages and grids as designed, captured once in EseguiLoad, so each refresh
    ''' can append a fresh "(n)" count to the base text instead of stacking counts from earlier
    ''' runs.
    ''' </summary>
    Dim SalvaTextRadPageViewPage_PdC As String = ""
    Dim SalvaTextRadPageViewPage_Rip As String = ""
    Dim SalvaTextRadPageViewPage_COGE As String = ""
    Dim SalvaTextRGV_Rip_1 As String = ""
    Dim SalvaTextRGV_Rip_2 As String = ""
    Dim SalvaTextRGV_Rip_3 As String = ""
    Dim SalvaTextRGV_Coge_1 As String = ""
    Dim SalvaTextRGV_Coge_2 As String = ""
#End Region

#Region "Init form"
    Public Sub New()

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

    End Sub


    ''' <summary>
    ''' Values are stored before Load fires, because Connetti reads them from Parametri; the
    ''' parameterless constructor leaves Parametri as it already is.
    ''' </summary>
    Public Sub New(ByVal Connessione As String, ByVal Ute As String, ByVal Pas As String, ByVal AnnoEsercizio As Integer)

        ' La chiamata è richiesta da Progettazione Windows Form.
        InitializeComponent()

        Parametri.Connessione = Connessione
        Parametri.Ute = Ute
        Parametri.Pas = Pas
        Parametri.AnnoEsercizio = AnnoEsercizio
    End Sub


    Private Sub frmControlliAnalitici_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The real loading is deferred to the timer tick, so it runs from the message loop after
        ' Load has returned rather than inside the Load event.
        TimerLoad.Enabled = True
    End Sub

    Private Sub TimerLoad_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerLoad.Tick
        ' Disabled first so the tick, and therefore EseguiLoad, runs only once.
        TimerLoad.Enabled = False
        EseguiLoad()
    End Sub

    Private Sub EseguiLoad()

        ' Without a connection every later query would fail, so the form closes itself.
        If Not Connetti() Then Me.Close() : Exit Sub

        Dim DRAzienda As DataRow
        Dim sSql As String = "Select * from AziendaAnagrafica"
        ' Takes the first row of AziendaAnagrafica, so the table needs at least one row or Rows(0)
        ' throws here.
        DRAzienda = GetDataSet(sSql, New SqlDataAdapter, False).Tables(0).Rows(0)
        Me.Text &= " - " & DRAzienda.Item("RagSoc")

        ' DefTipoMov is evaluated as a truth value: true pre-checks the institutional type,
        ' anything else the commercial one.
        If DRAzienda.Item("DefTipoMov") Then
            Ck_Tipo_Istituzionale.Checked = True
        Else
            Ck_Tipo_Commerciale.Checked = True
        End If
        CaricaCombo_AnnoEsercizio(CB_AnnoEsercizio)

        CaricaCombo_Sede(CB_Sede)
        ' Syncs the site combo's visibility with the radio button's initial state, since
        ' CheckedChanged may not fire at startup.
        MostraComboSedi(RB_Sedi_SoloSede.Checked)

        ' Every check box and radio button of the filter panel gets the same pair of handlers,
        ' which bold the control's text while it has focus and restore it on leaving.
        AddHandler Ck_Tipo_Istituzionale.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_Tipo_Commerciale.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_Tipo_Previsionale.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_Tipo_ExtraC.GotFocus, AddressOf CkGotFocus

        AddHandler Ck_AnalisiSu_Progetti.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_AnalisiSu_Commesse.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_AnalisiSu_CdC.GotFocus, AddressOf CkGotFocus

        AddHandler RB_Sedi_Tutte.GotFocus, AddressOf CkGotFocus
        AddHandler RB_Sedi_SoloPR.GotFocus, AddressOf CkGotFocus
        AddHandler RB_Sedi_SoloDecentrate.GotFocus, AddressOf CkGotFocus
        AddHandler RB_Sedi_SoloSede.GotFocus, AddressOf CkGotFocus

        AddHandler Ck_TipoConto_Attivita.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_TipoConto_Passivita.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_TipoConto_Costi.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_TipoConto_Ricavi.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_TipoConto_ContiOrdine.GotFocus, AddressOf CkGotFocus

        AddHandler Ck_Escludi_AperturaChiusura.GotFocus, AddressOf CkGotFocus
        AddHandler Ck_Escludi_RigheNoProblemi.GotFocus, AddressOf CkGotFocus

        AddHandler Ck_Tipo_Istituzionale.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_Tipo_Commerciale.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_Tipo_Previsionale.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_Tipo_ExtraC.LostFocus, AddressOf CkLostFocus

        AddHandler Ck_AnalisiSu_Progetti.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_AnalisiSu_Commesse.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_AnalisiSu_CdC.LostFocus, AddressOf CkLostFocus

        AddHandler RB_Sedi_Tutte.LostFocus, AddressOf CkLostFocus
        AddHandler RB_Sedi_SoloPR.LostFocus, AddressOf CkLostFocus
        AddHandler RB_Sedi_SoloDecentrate.LostFocus, AddressOf CkLostFocus
        AddHandler RB_Sedi_SoloSede.LostFocus, AddressOf CkLostFocus

        AddHandler Ck_TipoConto_Attivita.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_TipoConto_Passivita.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_TipoConto_Costi.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_TipoConto_Ricavi.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_TipoConto_ContiOrdine.LostFocus, AddressOf CkLostFocus

        AddHandler Ck_Escludi_AperturaChiusura.LostFocus, AddressOf CkLostFocus
        AddHandler Ck_Escludi_RigheNoProblemi.LostFocus, AddressOf CkLostFocus

        ' All six grids share one double-click handler, so every result set shown must expose
        ' IDPNota and CodiceSede columns for RGVCellDoubleClick to read.
        AddHandler RGV_PdC_1.CellDoubleClick, AddressOf RGVCellDoubleClick
        AddHandler RGV_Rip_1.CellDoubleClick, AddressOf RGVCellDoubleClick
        AddHandler RGV_Rip_2.CellDoubleClick, AddressOf RGVCellDoubleClick
        AddHandler RGV_Rip_3.CellDoubleClick, AddressOf RGVCellDoubleClick
        AddHandler RGV_Coge_1.CellDoubleClick, AddressOf RGVCellDoubleClick
        AddHandler RGV_Coge_2.CellDoubleClick, AddressOf RGVCellDoubleClick

        ' Must run after InitializeComponent and before the first CaricaGriglie, which rebuilds
        ' these captions from the saved values.
        SalvaTextRadPageViewPage_PdC = RadPageViewPage_PdC.Text
        SalvaTextRadPageViewPage_Rip = RadPageViewPage_Rip.Text
        SalvaTextRadPageViewPage_COGE = RadPageViewPage_COGE.Text

        SalvaTextRGV_Rip_1 = RGV_Rip_1.Text
        SalvaTextRGV_Rip_2 = RGV_Rip_2.Text
        SalvaTextRGV_Rip_3 = RGV_Rip_3.Text

        SalvaTextRGV_Coge_1 = RGV_Coge_1.Text
        SalvaTextRGV_Coge_2 = RGV_Coge_2.Text

    End Sub

#End Region

#Region "Caricamento combo"
    ''' <summary>
    ''' Fills the fiscal-year combo from AziendaEsercIva; each item's key is the start date as a
    ''' yyyyMMdd integer and its text shows start and end dates.
    ''' </summary>
    Private Sub CaricaCombo_AnnoEsercizio(ByRef CB As ComboBox)

        CB.Items.Clear()
        Dim Annoid As Integer = -1
        Dim DS As DataSet
        Dim sSql As String

        sSql = "SELECT * FROM AziendaEsercIva"
        DS = GetDataSet(sSql, New SqlDataAdapter, False)

        sSql = "DataInizioEs DESC"

        Dim Esercizio As DataRow
        ' Rows are sorted by start date descending, so the first row seen is the most recent year.
        For Each Esercizio In DS.Tables(0).Select("", sSql)
            If Annoid = -1 Then
                ' Only the first (latest) year's key is kept; with an empty table Annoid stays -1
                ' and the combo stays empty.
                Annoid = DateToInteger(Esercizio.Item("DataInizioEs"))
            End If
            CB.Items.Add(New ObjElementi.Elementi2(DateToInteger(Esercizio.Item("DataInizioEs")), Format(Esercizio.Item("DataInizioEs"), "dd/MM/yyyy") & " al " & Format(Esercizio.Item("DataFineEs"), "dd/MM/yyyy")))
        Next

        ' The key of the latest year goes to PosizionaComboBox together with the combo.
        PosizionaComboBox(CB, Annoid)

    End Sub

    ''' <summary>
    ''' Fills the site combo from ULAnagrafica, keyed by Codice and showing "Codice - RagSoc".
    ''' </summary>
    Private Sub CaricaCombo_Sede(ByRef CB As ComboBox)

        CB.Items.Clear()
        Dim DS As DataSet
        Dim sSql As String

        sSql = "SELECT * FROM ULAnagrafica"
        DS = GetDataSet(sSql, New SqlDataAdapter, False)

        sSql = "Codice"
        Dim PrID As String = "-1"

        Dim riga As DataRow
        ' Sorted by Codice ascending; the first code becomes PrID, which stays "-1" if the table
        ' has no rows.
        For Each riga In DS.Tables(0).Select("", sSql)
            If PrID = "-1" Then
                PrID = riga.Item("Codice")
            End If
            CB.Items.Add(New ObjElementi.Elementi2(riga.Item("Codice"), riga.Item("Codice") & " - " & riga.Item("RagSoc")))
        Next

        PosizionaComboBox(CB, PrID)

    End Sub
#End Region

#Region "data to integer"
    Private Function DateToInteger(ByVal valore As Date) As Integer
        ' Packs a date into the decimal digits yyyyMMdd: year Y, month 3 and day 15 give Y*10000 +
        ' 300 + 15, so the last four digits read 0315. SostituisciValori relies on the year being
        ' the first four characters.
        Return valore.Year * 10000 + valore.Month * 100 + valore.Day
    End Function
#End Region

#Region "lbl"
    ''' <summary>
    ''' Bolds the focused control's text by building a new Font from the current one with the Bold
    ''' style.
    ''' </summary>
    Private Sub CkGotFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is System.Windows.Forms.CheckBox Then
            Dim ckBox As CheckBox = CType(sender, CheckBox)
            ' The closing-entries check box is matched by Name, and its text lives in
            ' Lbl_Escludi_AperturaChiusura, so the label is bolded instead of the check box.
            If ckBox.Name = Ck_Escludi_AperturaChiusura.Name Then
                Dim f As New Drawing.Font(Lbl_Escludi_AperturaChiusura.Font, FontStyle.Bold)
                Lbl_Escludi_AperturaChiusura.Font = f
            Else
                Dim f As New Drawing.Font(ckBox.Font, FontStyle.Bold)
                ckBox.Font = f
            End If
        ElseIf TypeOf sender Is System.Windows.Forms.RadioButton Then
            Dim f As New Drawing.Font(CType(sender, RadioButton).Font, FontStyle.Bold)
            CType(sender, RadioButton).Font = f
        End If
    End Sub

    ''' <summary>
    ''' Mirror of CkGotFocus: rebuilds the same font with the Regular style, applied to the label
    ''' for the closing-entries check box.
    ''' </summary>
    Private Sub CkLostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        If TypeOf sender Is System.Windows.Forms.CheckBox Then
            Dim ckBox As CheckBox = CType(sender, CheckBox)
            If ckBox.Name = Ck_Escludi_AperturaChiusura.Name Then
                Dim f As New Drawing.Font(Lbl_Escludi_AperturaChiusura.Font, FontStyle.Regular)
                Lbl_Escludi_AperturaChiusura.Font = f
            Else
                Dim f As New Drawing.Font(ckBox.Font, FontStyle.Regular)
                ckBox.Font = f
            End If
        ElseIf TypeOf sender Is System.Windows.Forms.RadioButton Then
            Dim f As New Drawing.Font(CType(sender, RadioButton).Font, FontStyle.Regular)
            CType(sender, RadioButton).Font = f
        End If
    End Sub

    Private Sub Lbl_Escludi_AperturaChiusura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Lbl_Escludi_AperturaChiusura.Click
        ' Focus is moved first so CkGotFocus bolds the label, making a label click behave like
        ' clicking the check box itself.
        Ck_Escludi_AperturaChiusura.Focus()
        Ck_Escludi_AperturaChiusura.Checked = Not Ck_Escludi_AperturaChiusura.Checked
    End Sub
#End Region


    Private Sub RadButton_Aggiorna_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadButton_Aggiorna.Click
        ' The options popup is closed before the possibly long reload so it does not stay open
        ' over the grids.
        RadPopupEditor1.PopupEditorElement.ClosePopup()
        CaricaGriglie()
    End Sub

    Private Sub RadButton_AnnullaScelte_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadButton_AnnullaScelte.Click
        RadPopupEditor1.PopupEditorElement.ClosePopup()
        CaricaGriglie()
    End Sub


    Private Sub RB_Sedi_SoloSede_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Sedi_SoloSede.CheckedChanged
        MostraComboSedi(RB_Sedi_SoloSede.Checked)
    End Sub

    Private Sub MostraComboSedi(ByVal bMostra As Boolean)
        ' The site combo only matters for filter value 3 (single site), so it is shown only when
        ' that radio button is checked.
        CB_Sede.Visible = bMostra
    End Sub

    ''' <summary>
    ''' Runs the three loaders in a fixed order under a wait cursor and sums their row counts into
    ''' one closing message.
    ''' </summary>
    Private Sub CaricaGriglie()
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Dim TotRighe As Long = 0
        Dim TotRighe1 As Long = 0
        Dim TotRighe2 As Long = 0
        Dim TotRighe3 As Long = 0

        ' Each count is passed ByRef and starts at 0; a loader whose query fails exits before
        ' assigning, so its page contributes 0 to the total.
        CaricaGriglia1(TotRighe1)
        CaricaGriglia2(TotRighe2)
        CaricaGriglia3(TotRighe3)

        TotRighe = TotRighe1 + TotRighe2 + TotRighe3

        ' Counts are never negative, so the three cases cover every outcome; for example, 2 + 5 +
        ' 0 gives "Ci sono 7 avvisi".
        Select Case TotRighe
            Case 0
                MsgBox("Elaborazione terminata" & vbNewLine & vbNewLine & "Non ci sono righe di avvisi", MsgBoxStyle.Information)
            Case 1
                MsgBox("Elaborazione terminata" & vbNewLine & vbNewLine & "C'è un solo avviso", MsgBoxStyle.Information)
            Case Is > 1
                MsgBox("Elaborazione terminata" & vbNewLine & vbNewLine & "Ci sono " & TotRighe & " avvisi", MsgBoxStyle.Information)
        End Select
        Me.Cursor = System.Windows.Forms.Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Runs the chart-of-accounts check procedure and binds its first result set to RGV_PdC_1,
    ''' returning the row count through TotRighe1.
    ''' </summary>
    Private Sub CaricaGriglia1(ByRef TotRighe1 As Long)
        Dim sSql As String

        sSql = "EXEC sp_NPS_Ctrl_Analitica_PdC [Esercizio],[TP_Comm],[TP_Istit],[TP_Prev],[TP_ExtraC],[Escludi_Ap_Ch],[Sedi_Flag],'[Sedi_Sede]',[Includi_PRG],[Includi_CDC],[Includi_COMM],[Includi_Att],[Includi_Pas],[Includi_Cos],[Includi_Ric],[Includi_Ord],[Includi_Righe_NoProblemi]"
        ' The template's bracketed placeholders are replaced with values from the current UI state
        ' before execution.
        sSql = SostituisciValori(sSql)
        Dim DS As DataSet = Nothing
        Try
            DS = GetDataSet(sSql, New SqlDataAdapter, False)
        Catch ex As Exception
            ' On a query error the grid keeps its previous data and the page caption is not
            ' updated.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Estrazione dati")
            Exit Sub
        End Try

        With RGV_PdC_1
            ' Layout and updates are suspended while the data source and columns change, and
            ' resumed after the columns are best-fitted.
            .SuspendUpdate()
            .SuspendLayout()
            ' DataView.ToTable copies the table, so the grid is bound to its own DataTable instead
            ' of the DataSet's.
            .DataSource = New System.Data.DataView(DS.Tables(0)).ToTable()

            For Each column As Telerik.WinControls.UI.GridViewDataColumn In .Columns
                With column
                    Select Case column.FieldName.ToUpper
                        Case "pippo"
                            .HeaderText = "Tot. CdC"
                            .FormatString = "{0:###,###,###}"
                    End Select
                End With
            Next

            ' Sizes every column to its content once all data is bound.
            .MasterTemplate.BestFitColumns()
            .ResumeUpdate()
            .ResumeLayout()
        End With

        TotRighe1 = DS.Tables(0).Rows.Count
        RadPageViewPage_PdC.Text = SalvaTextRadPageViewPage_PdC & " (" & TotRighe1 & ")"
    End Sub

    ''' <summary>
    ''' Runs the cost-allocation check procedure and binds three result sets to RGV_Rip_1, RGV_Rip_2
    ''' and RGV_Rip_3.
    ''' </summary>
    Private Sub CaricaGriglia2(ByRef TotRighe2 As Long)
        Dim sSql As String
        sSql = "EXEC sp_NPS_Ctrl_Analitica_Rip [Esercizio],[TP_Comm],[TP_Istit],[TP_Prev],[TP_ExtraC],[Escludi_Ap_Ch],[Sedi_Flag],'[Sedi_Sede]',[Includi_PRG],[Includi_CDC],[Includi_COMM],[Includi_Att],[Includi_Pas],[Includi_Cos],[Includi_Ric],[Includi_Ord],[Includi_Righe_NoProblemi]"
        sSql = SostituisciValori(sSql)
        Dim DS As DataSet = Nothing
        Try
            DS = GetDataSet(sSql, New SqlDataAdapter, False)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Estrazione dati")
            Exit Sub
        End Try

        With RGV_Rip_1
            .SuspendUpdate()
            .SuspendLayout()
            ' The procedure must return at least three result sets; Tables(1) and Tables(2) are
            ' read outside the Try, so fewer would raise an unhandled exception here or below.
            .DataSource = New System.Data.DataView(DS.Tables(0)).ToTable()

            For Each column As Telerik.WinControls.UI.GridViewDataColumn In .Columns
                With column
                    Select Case column.FieldName.ToUpper
                        Case "pippo"
                            .HeaderText = "Tot. CdC"
                            .FormatString = "{0:###,###,###}"
                    End Select
                End With
            Next

            .MasterTemplate.BestFitColumns()
            .ResumeUpdate()
            .ResumeLayout()
        End With

        With RGV_Rip_2
            .SuspendUpdate()
            .SuspendLayout()
            .DataSource = New System.Data.DataView(DS.Tables(1)).ToTable()

            For Each column As Telerik.WinControls.UI.GridViewDataColumn In .Columns
                With column
                    Select Case column.FieldName.ToUpper
                        Case "pippo"
                            .HeaderText = "Tot. CdC"
                            .FormatString = "{0:###,###,###}"
                    End Select
                End With
            Next

            .MasterTemplate.BestFitColumns()
            .ResumeUpdate()
            .ResumeLayout()
        End With

        With RGV_Rip_3
            .SuspendUpdate()
            .SuspendLayout()
            .DataSource = New System.Data.DataView(DS.Tables(2)).ToTable()

            For Each column As Telerik.WinControls.UI.GridViewDataColumn In .Columns
                With column
                    Select Case column.FieldName.ToUpper
                        Case "pippo"
                            .HeaderText = "Tot. CdC"
                            .FormatString = "{0:###,###,###}"
                    End Select
                End With
            Next

            .MasterTemplate.BestFitColumns()
            .ResumeUpdate()
            .ResumeLayout()
        End With
        ' The page caption shows the sum of all three tables, and each grid's own caption shows
        ' its share; for example, 2, 0 and 3 rows give "(5)" on the page.
        TotRighe2 = DS.Tables(0).Rows.Count + DS.Tables(1).Rows.Count + DS.Tables(2).Rows.Count
        RadPageViewPage_Rip.Text = SalvaTextRadPageViewPage_Rip & " (" & TotRighe2 & ")"
        RGV_Rip_1.Text = SalvaTextRGV_Rip_1 & " (" & DS.Tables(0).Rows.Count & ")"
        RGV_Rip_2.Text = SalvaTextRGV_Rip_2 & " (" & DS.Tables(1).Rows.Count & ")"
        RGV_Rip_3.Text = SalvaTextRGV_Rip_3 & " (" & DS.Tables(2).Rows.Count & ")"
    End Sub

    ''' <summary>
    ''' Runs the general-ledger journal check procedure, whose template has no project, cost-centre
    ''' or job placeholders, and binds two result sets to the COGE grids.
    ''' </summary>
    Private Sub CaricaGriglia3(ByRef TotRighe3 As Long)
        Dim sSql As String

        sSql = "EXEC sp_NPS_Ctrl_CoGe_PNota [Esercizio],[TP_Comm],[TP_Istit],[TP_Prev],[TP_ExtraC],[Escludi_Ap_Ch],[Sedi_Flag],'[Sedi_Sede]',[Includi_Att],[Includi_Pas],[Includi_Cos],[Includi_Ric],[Includi_Ord],[Includi_Righe_NoProblemi]"
        sSql = SostituisciValori(sSql)
        Dim DS As DataSet = Nothing
        Try
            DS = GetDataSet(sSql, New SqlDataAdapter, False)

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Estrazione dati")
            Exit Sub
        End Try

        With RGV_Coge_1
            .SuspendUpdate()
            .SuspendLayout()
            ' Two result sets are required; Tables(1) is read outside the Try.
            .DataSource = New System.Data.DataView(DS.Tables(0)).ToTable()

            For Each column As Telerik.WinControls.UI.GridViewDataColumn In .Columns
                With column
                    Select Case column.FieldName.ToUpper
                        Case "pippo"
                            .HeaderText = "Tot. CdC"
                            .FormatString = "{0:###,###,###}"
                    End Select
                End With
            Next

            .MasterTemplate.BestFitColumns()
            .ResumeUpdate()
            .ResumeLayout()
        End With

        With RGV_Coge_2
            .SuspendUpdate()
            .SuspendLayout()
            .DataSource = New System.Data.DataView(DS.Tables(1)).ToTable()

            For Each column As Telerik.WinControls.UI.GridViewDataColumn In .Columns
                With column
                    Select Case column.FieldName.ToUpper
                        Case "pippo"
                            .HeaderText = "Tot. CdC"
                            .FormatString = "{0:###,###,###}"
                    End Select
                End With
            Next

            .MasterTemplate.BestFitColumns()
            .ResumeUpdate()
            .ResumeLayout()
        End With
        ' Same caption scheme as the allocation page, over two tables instead of three.
        TotRighe3 = DS.Tables(0).Rows.Count + DS.Tables(1).Rows.Count
        RadPageViewPage_COGE.Text = SalvaTextRadPageViewPage_COGE & " (" & TotRighe3 & ")"
        RGV_Coge_1.Text = SalvaTextRGV_Coge_1 & " (" & DS.Tables(0).Rows.Count & ")"
        RGV_Coge_2.Text = SalvaTextRGV_Coge_2 & " (" & DS.Tables(1).Rows.Count & ")"
    End Sub

    ''' <summary>
    ''' Turns a template into an executable statement by textual replacement of each bracketed
    ''' placeholder with a value read from the controls. Placeholders missing from a template are
    ''' ignored.
    ''' </summary>
    Private Function SostituisciValori(ByVal sSql As String) As String

        ' 1900 is used when no year is selected or the selected item cannot be read; the exception
        ' is swallowed.
        Dim Esercizio As Integer = 1900
        Try
            Dim sValore As String = CType(CB_AnnoEsercizio.SelectedItem, ObjElementi.Elementi2).Valore
            ' Valore holds the yyyyMMdd key from CaricaCombo_AnnoEsercizio, so its first four
            ' characters are the year; for example, 12340506 gives 1234.
            Esercizio = CInt(Mid(sValore, 1, 4))
        Catch ex As Exception

        End Try
        sSql = sSql.Replace("[Esercizio]", Esercizio)
        ' IIf maps each check box to 1 or 0, the form in which these flags are written into the
        ' EXEC text.
        sSql = sSql.Replace("[TP_Comm]", IIf(Ck_Tipo_Commerciale.Checked, 1, 0))
        sSql = sSql.Replace("[TP_Istit]", IIf(Ck_Tipo_Istituzionale.Checked, 1, 0))
        sSql = sSql.Replace("[TP_Prev]", IIf(Ck_Tipo_Previsionale.Checked, 1, 0))
        sSql = sSql.Replace("[TP_ExtraC]", IIf(Ck_Tipo_ExtraC.Checked, 1, 0))
        sSql = sSql.Replace("[Escludi_Ap_Ch]", IIf(Ck_Escludi_AperturaChiusura.Checked, 1, 0))
        ' Site filter code: 0 all sites, 1 SoloPR, 2 decentralised sites, 3 one site, whose code
        ' comes from CB_Sede; the code stays "" if nothing is selected.
        Dim Sedi_Flag As Integer = 0
        Dim Sedi_Sede As String = ""
        If RB_Sedi_Tutte.Checked Then
            Sedi_Flag = 0
        ElseIf RB_Sedi_SoloPR.Checked Then
            Sedi_Flag = 1
        ElseIf RB_Sedi_SoloDecentrate.Checked Then
            Sedi_Flag = 2
        ElseIf RB_Sedi_SoloSede.Checked Then
            Sedi_Flag = 3
            Try
                Sedi_Sede = CType(CB_Sede.SelectedItem, ObjElementi.Elementi2).Valore
            Catch ex As Exception

            End Try
        End If
        sSql = sSql.Replace("[Sedi_Flag]", Sedi_Flag)
        ' The template wraps this placeholder in single quotes, so any quote in the code is
        ' doubled to keep the string literal intact: a code like A'B becomes A''B.
        sSql = sSql.Replace("[Sedi_Sede]", Replace(Sedi_Sede, "'", "''"))
        sSql = sSql.Replace("[Includi_PRG]", IIf(Ck_AnalisiSu_Progetti.Checked, 1, 0))
        sSql = sSql.Replace("[Includi_CDC]", IIf(Ck_AnalisiSu_CdC.Checked, 1, 0))
        sSql = sSql.Replace("[Includi_COMM]", IIf(Ck_AnalisiSu_Commesse.Checked, 1, 0))
        sSql = sSql.Replace("[Includi_Att]", IIf(Ck_TipoConto_Attivita.Checked, 1, 0))
        sSql = sSql.Replace("[Includi_Pas]", IIf(Ck_TipoConto_Passivita.Checked, 1, 0))
        sSql = sSql.Replace("[Includi_Cos]", IIf(Ck_TipoConto_Costi.Checked, 1, 0))
        sSql = sSql.Replace("[Includi_Ric]", IIf(Ck_TipoConto_Ricavi.Checked, 1, 0))
        sSql = sSql.Replace("[Includi_Ord]", IIf(Ck_TipoConto_ContiOrdine.Checked, 1, 0))
        ' Inverted on purpose: checking "exclude rows without problems" sends 0 to the procedure's
        ' include parameter.
        sSql = sSql.Replace("[Includi_Righe_NoProblemi]", IIf(Not Ck_Escludi_RigheNoProblemi.Checked, 1, 0))
        Return sSql
    End Function

    ''' <summary>
    ''' Shared handler for all six grids; header, filter and other non-data rows are ignored.
    ''' </summary>
    Private Sub RGVCellDoubleClick(ByVal sender As Object, ByVal e As Telerik.WinControls.UI.GridViewCellEventArgs)
        If TypeOf e.Row Is Telerik.WinControls.UI.GridViewDataRowInfo Then
            Dim row As Telerik.WinControls.UI.GridViewDataRowInfo = CType(e.Row, Telerik.WinControls.UI.GridViewDataRowInfo)
            ' Reads the cells by column name, so the bound result set must contain IDPNota (an
            ' integer-convertible value) and CodiceSede.
            Dim IDPNota As Integer = CInt(row.Cells("IDPNota").Value)
            Dim Sede As String = CStr(row.Cells("CodiceSede").Value)
            Dim Messaggio As String
            ' Builds "PNOTA_<id>_<site>"; for example, IDPNota 42 at site code 01 gives
            ' "PNOTA_42_01", which is passed to Class1.OnMessageEvent.
            Messaggio = "PNOTA_" & IDPNota.ToString & "_" & Sede
            Class1.OnMessageEvent(Messaggio)
        End If
    End Sub

End Class
