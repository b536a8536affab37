<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmControlliAnalitici
    Inherits Telerik.WinControls.UI.RadForm

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla nell'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TableViewDefinition1 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim TableViewDefinition2 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim TableViewDefinition3 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim TableViewDefinition4 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim TableViewDefinition5 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Dim TableViewDefinition6 As Telerik.WinControls.UI.TableViewDefinition = New Telerik.WinControls.UI.TableViewDefinition()
        Me.RadPopupContainer1 = New Telerik.WinControls.UI.RadPopupContainer()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Ck_Escludi_AperturaChiusura = New System.Windows.Forms.CheckBox()
        Me.Ck_Escludi_RigheNoProblemi = New System.Windows.Forms.CheckBox()
        Me.Lbl_Escludi_AperturaChiusura = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Ck_TipoConto_ContiOrdine = New System.Windows.Forms.CheckBox()
        Me.Ck_TipoConto_Ricavi = New System.Windows.Forms.CheckBox()
        Me.Ck_TipoConto_Costi = New System.Windows.Forms.CheckBox()
        Me.Ck_TipoConto_Passivita = New System.Windows.Forms.CheckBox()
        Me.Ck_TipoConto_Attivita = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Ck_AnalisiSu_CdC = New System.Windows.Forms.CheckBox()
        Me.Ck_AnalisiSu_Commesse = New System.Windows.Forms.CheckBox()
        Me.Ck_AnalisiSu_Progetti = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RB_Sedi_SoloSede = New System.Windows.Forms.RadioButton()
        Me.CB_Sede = New System.Windows.Forms.ComboBox()
        Me.RB_Sedi_SoloDecentrate = New System.Windows.Forms.RadioButton()
        Me.RB_Sedi_SoloPR = New System.Windows.Forms.RadioButton()
        Me.RB_Sedi_Tutte = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Ck_Tipo_Previsionale = New System.Windows.Forms.CheckBox()
        Me.Ck_Tipo_ExtraC = New System.Windows.Forms.CheckBox()
        Me.Ck_Tipo_Commerciale = New System.Windows.Forms.CheckBox()
        Me.Ck_Tipo_Istituzionale = New System.Windows.Forms.CheckBox()
        Me.CB_AnnoEsercizio = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RadButton_AnnullaScelte = New Telerik.WinControls.UI.RadButton()
        Me.RadButton_Aggiorna = New Telerik.WinControls.UI.RadButton()
        Me.RadPopupEditor1 = New Telerik.WinControls.UI.RadPopupEditor()
        Me.TimerLoad = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.RadPageView_Tutti = New Telerik.WinControls.UI.RadPageView()
        Me.RadPageViewPage_PdC = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RGV_PdC_1 = New Telerik.WinControls.UI.RadGridView()
        Me.RadPageViewPage_Rip = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadPageView_Rip = New Telerik.WinControls.UI.RadPageView()
        Me.RadPageView_Rip_1 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RGV_Rip_1 = New Telerik.WinControls.UI.RadGridView()
        Me.RadPageView_Rip_2 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RGV_Rip_2 = New Telerik.WinControls.UI.RadGridView()
        Me.RadPageView_Rip_3 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RGV_Rip_3 = New Telerik.WinControls.UI.RadGridView()
        Me.RadPageViewPage_COGE = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RadPageView_COGE = New Telerik.WinControls.UI.RadPageView()
        Me.RadPageView_COGE_1 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RGV_Coge_1 = New Telerik.WinControls.UI.RadGridView()
        Me.RadPageView_COGE_2 = New Telerik.WinControls.UI.RadPageViewPage()
        Me.RGV_Coge_2 = New Telerik.WinControls.UI.RadGridView()
        CType(Me.RadPopupContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPopupContainer1.PanelContainer.SuspendLayout()
        Me.RadPopupContainer1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.RadButton_AnnullaScelte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadButton_Aggiorna, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPopupEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RadPageView_Tutti, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView_Tutti.SuspendLayout()
        Me.RadPageViewPage_PdC.SuspendLayout()
        CType(Me.RGV_PdC_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGV_PdC_1.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageViewPage_Rip.SuspendLayout()
        CType(Me.RadPageView_Rip, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView_Rip.SuspendLayout()
        Me.RadPageView_Rip_1.SuspendLayout()
        CType(Me.RGV_Rip_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGV_Rip_1.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView_Rip_2.SuspendLayout()
        CType(Me.RGV_Rip_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGV_Rip_2.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView_Rip_3.SuspendLayout()
        CType(Me.RGV_Rip_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGV_Rip_3.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageViewPage_COGE.SuspendLayout()
        CType(Me.RadPageView_COGE, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView_COGE.SuspendLayout()
        Me.RadPageView_COGE_1.SuspendLayout()
        CType(Me.RGV_Coge_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGV_Coge_1.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.RadPageView_COGE_2.SuspendLayout()
        CType(Me.RGV_Coge_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RGV_Coge_2.MasterTemplate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RadPopupContainer1
        '
        Me.RadPopupContainer1.Location = New System.Drawing.Point(23, 41)
        Me.RadPopupContainer1.Name = "RadPopupContainer1"
        '
        'RadPopupContainer1.PanelContainer
        '
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.GroupBox5)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.GroupBox4)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.GroupBox3)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.GroupBox2)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.GroupBox1)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.CB_AnnoEsercizio)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.Label1)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.RadButton_AnnullaScelte)
        Me.RadPopupContainer1.PanelContainer.Controls.Add(Me.RadButton_Aggiorna)
        Me.RadPopupContainer1.PanelContainer.Size = New System.Drawing.Size(757, 331)
        Me.RadPopupContainer1.Size = New System.Drawing.Size(759, 333)
        Me.RadPopupContainer1.TabIndex = 1
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Ck_Escludi_AperturaChiusura)
        Me.GroupBox5.Controls.Add(Me.Ck_Escludi_RigheNoProblemi)
        Me.GroupBox5.Controls.Add(Me.Lbl_Escludi_AperturaChiusura)
        Me.GroupBox5.Location = New System.Drawing.Point(551, 39)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(194, 94)
        Me.GroupBox5.TabIndex = 5
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Esclusioni"
        '
        'Ck_Escludi_AperturaChiusura
        '
        Me.Ck_Escludi_AperturaChiusura.AutoSize = True
        Me.Ck_Escludi_AperturaChiusura.Checked = True
        Me.Ck_Escludi_AperturaChiusura.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ck_Escludi_AperturaChiusura.Location = New System.Drawing.Point(14, 28)
        Me.Ck_Escludi_AperturaChiusura.Name = "Ck_Escludi_AperturaChiusura"
        Me.Ck_Escludi_AperturaChiusura.Size = New System.Drawing.Size(15, 14)
        Me.Ck_Escludi_AperturaChiusura.TabIndex = 0
        Me.Ck_Escludi_AperturaChiusura.UseVisualStyleBackColor = True
        '
        'Ck_Escludi_RigheNoProblemi
        '
        Me.Ck_Escludi_RigheNoProblemi.AutoSize = True
        Me.Ck_Escludi_RigheNoProblemi.Checked = True
        Me.Ck_Escludi_RigheNoProblemi.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ck_Escludi_RigheNoProblemi.Location = New System.Drawing.Point(14, 60)
        Me.Ck_Escludi_RigheNoProblemi.Name = "Ck_Escludi_RigheNoProblemi"
        Me.Ck_Escludi_RigheNoProblemi.Size = New System.Drawing.Size(173, 17)
        Me.Ck_Escludi_RigheNoProblemi.TabIndex = 1
        Me.Ck_Escludi_RigheNoProblemi.Text = "Escludi righe senza problemi"
        Me.Ck_Escludi_RigheNoProblemi.UseVisualStyleBackColor = True
        '
        'Lbl_Escludi_AperturaChiusura
        '
        Me.Lbl_Escludi_AperturaChiusura.Location = New System.Drawing.Point(30, 21)
        Me.Lbl_Escludi_AperturaChiusura.Name = "Lbl_Escludi_AperturaChiusura"
        Me.Lbl_Escludi_AperturaChiusura.Size = New System.Drawing.Size(131, 29)
        Me.Lbl_Escludi_AperturaChiusura.TabIndex = 22
        Me.Lbl_Escludi_AperturaChiusura.Text = "Escludi movimenti di Apertura/Chiusura"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Ck_TipoConto_ContiOrdine)
        Me.GroupBox4.Controls.Add(Me.Ck_TipoConto_Ricavi)
        Me.GroupBox4.Controls.Add(Me.Ck_TipoConto_Costi)
        Me.GroupBox4.Controls.Add(Me.Ck_TipoConto_Passivita)
        Me.GroupBox4.Controls.Add(Me.Ck_TipoConto_Attivita)
        Me.GroupBox4.Location = New System.Drawing.Point(14, 257)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(516, 53)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Tipi di Conti"
        '
        'Ck_TipoConto_ContiOrdine
        '
        Me.Ck_TipoConto_ContiOrdine.AutoSize = True
        Me.Ck_TipoConto_ContiOrdine.Location = New System.Drawing.Point(407, 21)
        Me.Ck_TipoConto_ContiOrdine.Name = "Ck_TipoConto_ContiOrdine"
        Me.Ck_TipoConto_ContiOrdine.Size = New System.Drawing.Size(62, 17)
        Me.Ck_TipoConto_ContiOrdine.TabIndex = 4
        Me.Ck_TipoConto_ContiOrdine.Text = "Ordine"
        Me.Ck_TipoConto_ContiOrdine.UseVisualStyleBackColor = True
        '
        'Ck_TipoConto_Ricavi
        '
        Me.Ck_TipoConto_Ricavi.AutoSize = True
        Me.Ck_TipoConto_Ricavi.Location = New System.Drawing.Point(325, 21)
        Me.Ck_TipoConto_Ricavi.Name = "Ck_TipoConto_Ricavi"
        Me.Ck_TipoConto_Ricavi.Size = New System.Drawing.Size(55, 17)
        Me.Ck_TipoConto_Ricavi.TabIndex = 3
        Me.Ck_TipoConto_Ricavi.Text = "Ricavi"
        Me.Ck_TipoConto_Ricavi.UseVisualStyleBackColor = True
        '
        'Ck_TipoConto_Costi
        '
        Me.Ck_TipoConto_Costi.AutoSize = True
        Me.Ck_TipoConto_Costi.Location = New System.Drawing.Point(233, 21)
        Me.Ck_TipoConto_Costi.Name = "Ck_TipoConto_Costi"
        Me.Ck_TipoConto_Costi.Size = New System.Drawing.Size(52, 17)
        Me.Ck_TipoConto_Costi.TabIndex = 2
        Me.Ck_TipoConto_Costi.Text = "Costi"
        Me.Ck_TipoConto_Costi.UseVisualStyleBackColor = True
        '
        'Ck_TipoConto_Passivita
        '
        Me.Ck_TipoConto_Passivita.AutoSize = True
        Me.Ck_TipoConto_Passivita.Checked = True
        Me.Ck_TipoConto_Passivita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ck_TipoConto_Passivita.Location = New System.Drawing.Point(123, 21)
        Me.Ck_TipoConto_Passivita.Name = "Ck_TipoConto_Passivita"
        Me.Ck_TipoConto_Passivita.Size = New System.Drawing.Size(69, 17)
        Me.Ck_TipoConto_Passivita.TabIndex = 1
        Me.Ck_TipoConto_Passivita.Text = "Passività"
        Me.Ck_TipoConto_Passivita.UseVisualStyleBackColor = True
        '
        'Ck_TipoConto_Attivita
        '
        Me.Ck_TipoConto_Attivita.AutoSize = True
        Me.Ck_TipoConto_Attivita.Checked = True
        Me.Ck_TipoConto_Attivita.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ck_TipoConto_Attivita.Location = New System.Drawing.Point(20, 21)
        Me.Ck_TipoConto_Attivita.Name = "Ck_TipoConto_Attivita"
        Me.Ck_TipoConto_Attivita.Size = New System.Drawing.Size(62, 17)
        Me.Ck_TipoConto_Attivita.TabIndex = 0
        Me.Ck_TipoConto_Attivita.Text = "Attività"
        Me.Ck_TipoConto_Attivita.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Ck_AnalisiSu_CdC)
        Me.GroupBox3.Controls.Add(Me.Ck_AnalisiSu_Commesse)
        Me.GroupBox3.Controls.Add(Me.Ck_AnalisiSu_Progetti)
        Me.GroupBox3.Location = New System.Drawing.Point(304, 39)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(226, 71)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Analisi su"
        '
        'Ck_AnalisiSu_CdC
        '
        Me.Ck_AnalisiSu_CdC.AutoSize = True
        Me.Ck_AnalisiSu_CdC.Location = New System.Drawing.Point(144, 21)
        Me.Ck_AnalisiSu_CdC.Name = "Ck_AnalisiSu_CdC"
        Me.Ck_AnalisiSu_CdC.Size = New System.Drawing.Size(54, 17)
        Me.Ck_AnalisiSu_CdC.TabIndex = 20
        Me.Ck_AnalisiSu_CdC.Text = "CdCR"
        Me.Ck_AnalisiSu_CdC.UseVisualStyleBackColor = True
        '
        'Ck_AnalisiSu_Commesse
        '
        Me.Ck_AnalisiSu_Commesse.AutoSize = True
        Me.Ck_AnalisiSu_Commesse.Location = New System.Drawing.Point(19, 44)
        Me.Ck_AnalisiSu_Commesse.Name = "Ck_AnalisiSu_Commesse"
        Me.Ck_AnalisiSu_Commesse.Size = New System.Drawing.Size(80, 17)
        Me.Ck_AnalisiSu_Commesse.TabIndex = 19
        Me.Ck_AnalisiSu_Commesse.Text = "Commesse"
        Me.Ck_AnalisiSu_Commesse.UseVisualStyleBackColor = True
        '
        'Ck_AnalisiSu_Progetti
        '
        Me.Ck_AnalisiSu_Progetti.AutoSize = True
        Me.Ck_AnalisiSu_Progetti.Checked = True
        Me.Ck_AnalisiSu_Progetti.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ck_AnalisiSu_Progetti.Location = New System.Drawing.Point(19, 20)
        Me.Ck_AnalisiSu_Progetti.Name = "Ck_AnalisiSu_Progetti"
        Me.Ck_AnalisiSu_Progetti.Size = New System.Drawing.Size(67, 17)
        Me.Ck_AnalisiSu_Progetti.TabIndex = 18
        Me.Ck_AnalisiSu_Progetti.Text = "Progetti"
        Me.Ck_AnalisiSu_Progetti.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.RB_Sedi_SoloSede)
        Me.GroupBox2.Controls.Add(Me.CB_Sede)
        Me.GroupBox2.Controls.Add(Me.RB_Sedi_SoloDecentrate)
        Me.GroupBox2.Controls.Add(Me.RB_Sedi_SoloPR)
        Me.GroupBox2.Controls.Add(Me.RB_Sedi_Tutte)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(516, 124)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Sedi"
        '
        'RB_Sedi_SoloSede
        '
        Me.RB_Sedi_SoloSede.AutoSize = True
        Me.RB_Sedi_SoloSede.Location = New System.Drawing.Point(20, 91)
        Me.RB_Sedi_SoloSede.Name = "RB_Sedi_SoloSede"
        Me.RB_Sedi_SoloSede.Size = New System.Drawing.Size(79, 17)
        Me.RB_Sedi_SoloSede.TabIndex = 3
        Me.RB_Sedi_SoloSede.TabStop = True
        Me.RB_Sedi_SoloSede.Text = "Solo Sede:"
        Me.RB_Sedi_SoloSede.UseVisualStyleBackColor = True
        '
        'CB_Sede
        '
        Me.CB_Sede.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Sede.FormattingEnabled = True
        Me.CB_Sede.Location = New System.Drawing.Point(130, 90)
        Me.CB_Sede.Name = "CB_Sede"
        Me.CB_Sede.Size = New System.Drawing.Size(368, 21)
        Me.CB_Sede.TabIndex = 4
        '
        'RB_Sedi_SoloDecentrate
        '
        Me.RB_Sedi_SoloDecentrate.AutoSize = True
        Me.RB_Sedi_SoloDecentrate.Location = New System.Drawing.Point(20, 69)
        Me.RB_Sedi_SoloDecentrate.Name = "RB_Sedi_SoloDecentrate"
        Me.RB_Sedi_SoloDecentrate.Size = New System.Drawing.Size(107, 17)
        Me.RB_Sedi_SoloDecentrate.TabIndex = 2
        Me.RB_Sedi_SoloDecentrate.TabStop = True
        Me.RB_Sedi_SoloDecentrate.Text = "Solo Decentrate"
        Me.RB_Sedi_SoloDecentrate.UseVisualStyleBackColor = True
        '
        'RB_Sedi_SoloPR
        '
        Me.RB_Sedi_SoloPR.AutoSize = True
        Me.RB_Sedi_SoloPR.Checked = True
        Me.RB_Sedi_SoloPR.Location = New System.Drawing.Point(20, 46)
        Me.RB_Sedi_SoloPR.Name = "RB_Sedi_SoloPR"
        Me.RB_Sedi_SoloPR.Size = New System.Drawing.Size(101, 17)
        Me.RB_Sedi_SoloPR.TabIndex = 1
        Me.RB_Sedi_SoloPR.TabStop = True
        Me.RB_Sedi_SoloPR.Text = "Solo Principale"
        Me.RB_Sedi_SoloPR.UseVisualStyleBackColor = True
        '
        'RB_Sedi_Tutte
        '
        Me.RB_Sedi_Tutte.AutoSize = True
        Me.RB_Sedi_Tutte.Location = New System.Drawing.Point(20, 23)
        Me.RB_Sedi_Tutte.Name = "RB_Sedi_Tutte"
        Me.RB_Sedi_Tutte.Size = New System.Drawing.Size(51, 17)
        Me.RB_Sedi_Tutte.TabIndex = 0
        Me.RB_Sedi_Tutte.TabStop = True
        Me.RB_Sedi_Tutte.Text = "Tutte"
        Me.RB_Sedi_Tutte.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Ck_Tipo_Previsionale)
        Me.GroupBox1.Controls.Add(Me.Ck_Tipo_ExtraC)
        Me.GroupBox1.Controls.Add(Me.Ck_Tipo_Commerciale)
        Me.GroupBox1.Controls.Add(Me.Ck_Tipo_Istituzionale)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 39)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(266, 71)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tipo movimento"
        '
        'Ck_Tipo_Previsionale
        '
        Me.Ck_Tipo_Previsionale.AutoSize = True
        Me.Ck_Tipo_Previsionale.Location = New System.Drawing.Point(149, 21)
        Me.Ck_Tipo_Previsionale.Name = "Ck_Tipo_Previsionale"
        Me.Ck_Tipo_Previsionale.Size = New System.Drawing.Size(87, 17)
        Me.Ck_Tipo_Previsionale.TabIndex = 2
        Me.Ck_Tipo_Previsionale.Text = "Previsionale"
        Me.Ck_Tipo_Previsionale.UseVisualStyleBackColor = True
        '
        'Ck_Tipo_ExtraC
        '
        Me.Ck_Tipo_ExtraC.AutoSize = True
        Me.Ck_Tipo_ExtraC.Location = New System.Drawing.Point(149, 44)
        Me.Ck_Tipo_ExtraC.Name = "Ck_Tipo_ExtraC"
        Me.Ck_Tipo_ExtraC.Size = New System.Drawing.Size(104, 17)
        Me.Ck_Tipo_ExtraC.TabIndex = 3
        Me.Ck_Tipo_ExtraC.Text = "Extra Contabile"
        Me.Ck_Tipo_ExtraC.UseVisualStyleBackColor = True
        '
        'Ck_Tipo_Commerciale
        '
        Me.Ck_Tipo_Commerciale.AutoSize = True
        Me.Ck_Tipo_Commerciale.Location = New System.Drawing.Point(20, 44)
        Me.Ck_Tipo_Commerciale.Name = "Ck_Tipo_Commerciale"
        Me.Ck_Tipo_Commerciale.Size = New System.Drawing.Size(91, 17)
        Me.Ck_Tipo_Commerciale.TabIndex = 1
        Me.Ck_Tipo_Commerciale.Text = "Commerciale"
        Me.Ck_Tipo_Commerciale.UseVisualStyleBackColor = True
        '
        'Ck_Tipo_Istituzionale
        '
        Me.Ck_Tipo_Istituzionale.AutoSize = True
        Me.Ck_Tipo_Istituzionale.Location = New System.Drawing.Point(20, 20)
        Me.Ck_Tipo_Istituzionale.Name = "Ck_Tipo_Istituzionale"
        Me.Ck_Tipo_Istituzionale.Size = New System.Drawing.Size(89, 17)
        Me.Ck_Tipo_Istituzionale.TabIndex = 0
        Me.Ck_Tipo_Istituzionale.Text = "Istituzionale"
        Me.Ck_Tipo_Istituzionale.UseVisualStyleBackColor = True
        '
        'CB_AnnoEsercizio
        '
        Me.CB_AnnoEsercizio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AnnoEsercizio.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Bold)
        Me.CB_AnnoEsercizio.FormattingEnabled = True
        Me.CB_AnnoEsercizio.Location = New System.Drawing.Point(115, 11)
        Me.CB_AnnoEsercizio.Name = "CB_AnnoEsercizio"
        Me.CB_AnnoEsercizio.Size = New System.Drawing.Size(397, 22)
        Me.CB_AnnoEsercizio.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(11, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(82, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Anno Esercizio"
        '
        'RadButton_AnnullaScelte
        '
        Me.RadButton_AnnullaScelte.Location = New System.Drawing.Point(602, 216)
        Me.RadButton_AnnullaScelte.Name = "RadButton_AnnullaScelte"
        Me.RadButton_AnnullaScelte.Size = New System.Drawing.Size(82, 25)
        Me.RadButton_AnnullaScelte.TabIndex = 7
        Me.RadButton_AnnullaScelte.Text = "Annulla"
        '
        'RadButton_Aggiorna
        '
        Me.RadButton_Aggiorna.Location = New System.Drawing.Point(602, 185)
        Me.RadButton_Aggiorna.Name = "RadButton_Aggiorna"
        Me.RadButton_Aggiorna.Size = New System.Drawing.Size(82, 25)
        Me.RadButton_Aggiorna.TabIndex = 6
        Me.RadButton_Aggiorna.Text = "OK"
        '
        'RadPopupEditor1
        '
        Me.RadPopupEditor1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadPopupEditor1.AssociatedControl = Me.RadPopupContainer1
        Me.RadPopupEditor1.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadPopupEditor1.Location = New System.Drawing.Point(12, 12)
        Me.RadPopupEditor1.Name = "RadPopupEditor1"
        Me.RadPopupEditor1.ShowTextBox = False
        Me.RadPopupEditor1.Size = New System.Drawing.Size(753, 23)
        Me.RadPopupEditor1.TabIndex = 0
        Me.RadPopupEditor1.Text = "Scegliere le condizioni di analisi"
        '
        'TimerLoad
        '
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'RadPageView_Tutti
        '
        Me.RadPageView_Tutti.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RadPageView_Tutti.Controls.Add(Me.RadPageViewPage_PdC)
        Me.RadPageView_Tutti.Controls.Add(Me.RadPageViewPage_Rip)
        Me.RadPageView_Tutti.Controls.Add(Me.RadPageViewPage_COGE)
        Me.RadPageView_Tutti.Location = New System.Drawing.Point(6, 41)
        Me.RadPageView_Tutti.Name = "RadPageView_Tutti"
        Me.RadPageView_Tutti.SelectedPage = Me.RadPageViewPage_PdC
        Me.RadPageView_Tutti.Size = New System.Drawing.Size(990, 386)
        Me.RadPageView_Tutti.TabIndex = 3
        '
        'RadPageViewPage_PdC
        '
        Me.RadPageViewPage_PdC.Controls.Add(Me.RGV_PdC_1)
        Me.RadPageViewPage_PdC.ItemSize = New System.Drawing.SizeF(36.0!, 28.0!)
        Me.RadPageViewPage_PdC.Location = New System.Drawing.Point(10, 37)
        Me.RadPageViewPage_PdC.Name = "RadPageViewPage_PdC"
        Me.RadPageViewPage_PdC.Size = New System.Drawing.Size(969, 338)
        Me.RadPageViewPage_PdC.Text = "PdC"
        '
        'RGV_PdC_1
        '
        Me.RGV_PdC_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RGV_PdC_1.Location = New System.Drawing.Point(0, 0)
        '
        'RGV_PdC_1
        '
        Me.RGV_PdC_1.MasterTemplate.AllowAddNewRow = False
        Me.RGV_PdC_1.MasterTemplate.AllowDeleteRow = False
        Me.RGV_PdC_1.MasterTemplate.AllowEditRow = False
        Me.RGV_PdC_1.MasterTemplate.EnableAlternatingRowColor = True
        Me.RGV_PdC_1.MasterTemplate.EnableFiltering = True
        Me.RGV_PdC_1.MasterTemplate.EnableGrouping = False
        Me.RGV_PdC_1.MasterTemplate.ShowGroupedColumns = True
        Me.RGV_PdC_1.MasterTemplate.ViewDefinition = TableViewDefinition1
        Me.RGV_PdC_1.Name = "RGV_PdC_1"
        Me.RGV_PdC_1.Size = New System.Drawing.Size(969, 338)
        Me.RGV_PdC_1.TabIndex = 1
        '
        'RadPageViewPage_Rip
        '
        Me.RadPageViewPage_Rip.Controls.Add(Me.RadPageView_Rip)
        Me.RadPageViewPage_Rip.ItemSize = New System.Drawing.SizeF(32.0!, 28.0!)
        Me.RadPageViewPage_Rip.Location = New System.Drawing.Point(10, 37)
        Me.RadPageViewPage_Rip.Name = "RadPageViewPage_Rip"
        Me.RadPageViewPage_Rip.Size = New System.Drawing.Size(969, 338)
        Me.RadPageViewPage_Rip.Text = "Rip"
        '
        'RadPageView_Rip
        '
        Me.RadPageView_Rip.Controls.Add(Me.RadPageView_Rip_1)
        Me.RadPageView_Rip.Controls.Add(Me.RadPageView_Rip_2)
        Me.RadPageView_Rip.Controls.Add(Me.RadPageView_Rip_3)
        Me.RadPageView_Rip.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadPageView_Rip.Location = New System.Drawing.Point(0, 0)
        Me.RadPageView_Rip.Name = "RadPageView_Rip"
        Me.RadPageView_Rip.SelectedPage = Me.RadPageView_Rip_1
        Me.RadPageView_Rip.Size = New System.Drawing.Size(969, 338)
        Me.RadPageView_Rip.TabIndex = 0
        '
        'RadPageView_Rip_1
        '
        Me.RadPageView_Rip_1.Controls.Add(Me.RGV_Rip_1)
        Me.RadPageView_Rip_1.ItemSize = New System.Drawing.SizeF(77.0!, 28.0!)
        Me.RadPageView_Rip_1.Location = New System.Drawing.Point(10, 37)
        Me.RadPageView_Rip_1.Name = "RadPageView_Rip_1"
        Me.RadPageView_Rip_1.Size = New System.Drawing.Size(948, 290)
        Me.RadPageView_Rip_1.Text = "Analisi Rip 1"
        '
        'RGV_Rip_1
        '
        Me.RGV_Rip_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RGV_Rip_1.Location = New System.Drawing.Point(0, 0)
        '
        'RGV_Rip_1
        '
        Me.RGV_Rip_1.MasterTemplate.AllowAddNewRow = False
        Me.RGV_Rip_1.MasterTemplate.AllowDeleteRow = False
        Me.RGV_Rip_1.MasterTemplate.AllowEditRow = False
        Me.RGV_Rip_1.MasterTemplate.EnableAlternatingRowColor = True
        Me.RGV_Rip_1.MasterTemplate.EnableFiltering = True
        Me.RGV_Rip_1.MasterTemplate.EnableGrouping = False
        Me.RGV_Rip_1.MasterTemplate.ShowGroupedColumns = True
        Me.RGV_Rip_1.MasterTemplate.ViewDefinition = TableViewDefinition2
        Me.RGV_Rip_1.Name = "RGV_Rip_1"
        Me.RGV_Rip_1.Size = New System.Drawing.Size(948, 290)
        Me.RGV_Rip_1.TabIndex = 2
        '
        'RadPageView_Rip_2
        '
        Me.RadPageView_Rip_2.Controls.Add(Me.RGV_Rip_2)
        Me.RadPageView_Rip_2.ItemSize = New System.Drawing.SizeF(77.0!, 28.0!)
        Me.RadPageView_Rip_2.Location = New System.Drawing.Point(10, 37)
        Me.RadPageView_Rip_2.Name = "RadPageView_Rip_2"
        Me.RadPageView_Rip_2.Size = New System.Drawing.Size(948, 290)
        Me.RadPageView_Rip_2.Text = "Analisi Rip 2"
        '
        'RGV_Rip_2
        '
        Me.RGV_Rip_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RGV_Rip_2.Location = New System.Drawing.Point(0, 0)
        '
        'RGV_Rip_2
        '
        Me.RGV_Rip_2.MasterTemplate.AllowAddNewRow = False
        Me.RGV_Rip_2.MasterTemplate.AllowDeleteRow = False
        Me.RGV_Rip_2.MasterTemplate.AllowEditRow = False
        Me.RGV_Rip_2.MasterTemplate.EnableAlternatingRowColor = True
        Me.RGV_Rip_2.MasterTemplate.EnableFiltering = True
        Me.RGV_Rip_2.MasterTemplate.EnableGrouping = False
        Me.RGV_Rip_2.MasterTemplate.ShowGroupedColumns = True
        Me.RGV_Rip_2.MasterTemplate.ViewDefinition = TableViewDefinition3
        Me.RGV_Rip_2.Name = "RGV_Rip_2"
        Me.RGV_Rip_2.Size = New System.Drawing.Size(948, 290)
        Me.RGV_Rip_2.TabIndex = 3
        '
        'RadPageView_Rip_3
        '
        Me.RadPageView_Rip_3.Controls.Add(Me.RGV_Rip_3)
        Me.RadPageView_Rip_3.ItemSize = New System.Drawing.SizeF(77.0!, 28.0!)
        Me.RadPageView_Rip_3.Location = New System.Drawing.Point(10, 37)
        Me.RadPageView_Rip_3.Name = "RadPageView_Rip_3"
        Me.RadPageView_Rip_3.Size = New System.Drawing.Size(948, 290)
        Me.RadPageView_Rip_3.Text = "Analisi Rip 3"
        '
        'RGV_Rip_3
        '
        Me.RGV_Rip_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RGV_Rip_3.Location = New System.Drawing.Point(0, 0)
        '
        'RGV_Rip_3
        '
        Me.RGV_Rip_3.MasterTemplate.AllowAddNewRow = False
        Me.RGV_Rip_3.MasterTemplate.AllowDeleteRow = False
        Me.RGV_Rip_3.MasterTemplate.AllowEditRow = False
        Me.RGV_Rip_3.MasterTemplate.EnableAlternatingRowColor = True
        Me.RGV_Rip_3.MasterTemplate.EnableFiltering = True
        Me.RGV_Rip_3.MasterTemplate.EnableGrouping = False
        Me.RGV_Rip_3.MasterTemplate.ShowGroupedColumns = True
        Me.RGV_Rip_3.MasterTemplate.ViewDefinition = TableViewDefinition4
        Me.RGV_Rip_3.Name = "RGV_Rip_3"
        Me.RGV_Rip_3.Size = New System.Drawing.Size(948, 290)
        Me.RGV_Rip_3.TabIndex = 4
        '
        'RadPageViewPage_COGE
        '
        Me.RadPageViewPage_COGE.Controls.Add(Me.RadPageView_COGE)
        Me.RadPageViewPage_COGE.ItemSize = New System.Drawing.SizeF(45.0!, 28.0!)
        Me.RadPageViewPage_COGE.Location = New System.Drawing.Point(10, 37)
        Me.RadPageViewPage_COGE.Name = "RadPageViewPage_COGE"
        Me.RadPageViewPage_COGE.Size = New System.Drawing.Size(969, 338)
        Me.RadPageViewPage_COGE.Text = "COGE"
        '
        'RadPageView_COGE
        '
        Me.RadPageView_COGE.Controls.Add(Me.RadPageView_COGE_1)
        Me.RadPageView_COGE.Controls.Add(Me.RadPageView_COGE_2)
        Me.RadPageView_COGE.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RadPageView_COGE.Location = New System.Drawing.Point(0, 0)
        Me.RadPageView_COGE.Name = "RadPageView_COGE"
        Me.RadPageView_COGE.SelectedPage = Me.RadPageView_COGE_1
        Me.RadPageView_COGE.Size = New System.Drawing.Size(969, 338)
        Me.RadPageView_COGE.TabIndex = 0
        '
        'RadPageView_COGE_1
        '
        Me.RadPageView_COGE_1.Controls.Add(Me.RGV_Coge_1)
        Me.RadPageView_COGE_1.ItemSize = New System.Drawing.SizeF(90.0!, 28.0!)
        Me.RadPageView_COGE_1.Location = New System.Drawing.Point(10, 37)
        Me.RadPageView_COGE_1.Name = "RadPageView_COGE_1"
        Me.RadPageView_COGE_1.Size = New System.Drawing.Size(948, 290)
        Me.RadPageView_COGE_1.Text = "Analisi COGE 1"
        '
        'RGV_Coge_1
        '
        Me.RGV_Coge_1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RGV_Coge_1.Location = New System.Drawing.Point(0, 0)
        '
        'RGV_Coge_1
        '
        Me.RGV_Coge_1.MasterTemplate.AllowAddNewRow = False
        Me.RGV_Coge_1.MasterTemplate.AllowDeleteRow = False
        Me.RGV_Coge_1.MasterTemplate.AllowEditRow = False
        Me.RGV_Coge_1.MasterTemplate.EnableAlternatingRowColor = True
        Me.RGV_Coge_1.MasterTemplate.EnableFiltering = True
        Me.RGV_Coge_1.MasterTemplate.EnableGrouping = False
        Me.RGV_Coge_1.MasterTemplate.ShowGroupedColumns = True
        Me.RGV_Coge_1.MasterTemplate.ViewDefinition = TableViewDefinition5
        Me.RGV_Coge_1.Name = "RGV_Coge_1"
        Me.RGV_Coge_1.Size = New System.Drawing.Size(948, 290)
        Me.RGV_Coge_1.TabIndex = 5
        '
        'RadPageView_COGE_2
        '
        Me.RadPageView_COGE_2.Controls.Add(Me.RGV_Coge_2)
        Me.RadPageView_COGE_2.ItemSize = New System.Drawing.SizeF(90.0!, 28.0!)
        Me.RadPageView_COGE_2.Location = New System.Drawing.Point(10, 37)
        Me.RadPageView_COGE_2.Name = "RadPageView_COGE_2"
        Me.RadPageView_COGE_2.Size = New System.Drawing.Size(773, 200)
        Me.RadPageView_COGE_2.Text = "Analisi COGE 2"
        '
        'RGV_Coge_2
        '
        Me.RGV_Coge_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.RGV_Coge_2.Location = New System.Drawing.Point(0, 0)
        '
        'RGV_Coge_2
        '
        Me.RGV_Coge_2.MasterTemplate.AllowAddNewRow = False
        Me.RGV_Coge_2.MasterTemplate.AllowDeleteRow = False
        Me.RGV_Coge_2.MasterTemplate.AllowEditRow = False
        Me.RGV_Coge_2.MasterTemplate.EnableAlternatingRowColor = True
        Me.RGV_Coge_2.MasterTemplate.EnableFiltering = True
        Me.RGV_Coge_2.MasterTemplate.EnableGrouping = False
        Me.RGV_Coge_2.MasterTemplate.ShowGroupedColumns = True
        Me.RGV_Coge_2.MasterTemplate.ViewDefinition = TableViewDefinition6
        Me.RGV_Coge_2.Name = "RGV_Coge_2"
        Me.RGV_Coge_2.Size = New System.Drawing.Size(773, 200)
        Me.RGV_Coge_2.TabIndex = 6
        '
        'frmControlliAnalitici
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(996, 426)
        Me.Controls.Add(Me.RadPageView_Tutti)
        Me.Controls.Add(Me.RadPopupEditor1)
        Me.Controls.Add(Me.RadPopupContainer1)
        Me.Name = "RB_Sedi_SoloPrincipale"
        '
        '
        '
        Me.RootElement.ApplyShapeToControl = True
        Me.Text = "Controlli Analitici"
        Me.RadPopupContainer1.PanelContainer.ResumeLayout(False)
        Me.RadPopupContainer1.PanelContainer.PerformLayout()
        CType(Me.RadPopupContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPopupContainer1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.RadButton_AnnullaScelte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadButton_Aggiorna, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPopupEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RadPageView_Tutti, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView_Tutti.ResumeLayout(False)
        Me.RadPageViewPage_PdC.ResumeLayout(False)
        CType(Me.RGV_PdC_1.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGV_PdC_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageViewPage_Rip.ResumeLayout(False)
        CType(Me.RadPageView_Rip, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView_Rip.ResumeLayout(False)
        Me.RadPageView_Rip_1.ResumeLayout(False)
        CType(Me.RGV_Rip_1.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGV_Rip_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView_Rip_2.ResumeLayout(False)
        CType(Me.RGV_Rip_2.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGV_Rip_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView_Rip_3.ResumeLayout(False)
        CType(Me.RGV_Rip_3.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGV_Rip_3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageViewPage_COGE.ResumeLayout(False)
        CType(Me.RadPageView_COGE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView_COGE.ResumeLayout(False)
        Me.RadPageView_COGE_1.ResumeLayout(False)
        CType(Me.RGV_Coge_1.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGV_Coge_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.RadPageView_COGE_2.ResumeLayout(False)
        CType(Me.RGV_Coge_2.MasterTemplate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RGV_Coge_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents RadPopupContainer1 As Telerik.WinControls.UI.RadPopupContainer
    Friend WithEvents CB_Sede As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_AnnoEsercizio As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents RadButton_AnnullaScelte As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadButton_Aggiorna As Telerik.WinControls.UI.RadButton
    Friend WithEvents RadPopupEditor1 As Telerik.WinControls.UI.RadPopupEditor
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Sedi_SoloSede As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Sedi_SoloDecentrate As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Sedi_SoloPR As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Sedi_Tutte As System.Windows.Forms.RadioButton
    Friend WithEvents Ck_Escludi_RigheNoProblemi As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Ck_TipoConto_ContiOrdine As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_TipoConto_Ricavi As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_TipoConto_Costi As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_TipoConto_Passivita As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_TipoConto_Attivita As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TimerLoad As System.Windows.Forms.Timer
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Lbl_Escludi_AperturaChiusura As System.Windows.Forms.Label
    Friend WithEvents Ck_Escludi_AperturaChiusura As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_AnalisiSu_CdC As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_AnalisiSu_Commesse As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_AnalisiSu_Progetti As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_Tipo_Previsionale As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_Tipo_ExtraC As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_Tipo_Commerciale As System.Windows.Forms.CheckBox
    Friend WithEvents Ck_Tipo_Istituzionale As System.Windows.Forms.CheckBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents RadPageView_Tutti As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageViewPage_PdC As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPage_Rip As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageView_Rip As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageView_Rip_1 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageView_Rip_2 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageView_Rip_3 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageViewPage_COGE As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageView_COGE As Telerik.WinControls.UI.RadPageView
    Friend WithEvents RadPageView_COGE_1 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RadPageView_COGE_2 As Telerik.WinControls.UI.RadPageViewPage
    Friend WithEvents RGV_PdC_1 As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RGV_Rip_1 As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RGV_Rip_2 As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RGV_Rip_3 As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RGV_Coge_1 As Telerik.WinControls.UI.RadGridView
    Friend WithEvents RGV_Coge_2 As Telerik.WinControls.UI.RadGridView
End Class
